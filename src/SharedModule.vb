Imports Microsoft.Data.Sqlite

Public Module SharedModule

    ''' <summary>
    ''' Runs the command and loads every row it returns into dt.
    ''' </summary>
    Public Sub FillDataTable(cmd As SqliteCommand, dt As DataTable)
        Using reader As SqliteDataReader = cmd.ExecuteReader()
            dt.Load(reader)
        End Using
    End Sub

End Module
