''' <summary>
''' The program is portable: its settings database and music data stay beside its exe.
''' </summary>
Public Module AppHelper

    Sub New()
        ' Microsoft.Data.Sqlite.Core finds no bundle here, so the e_sqlite3 provider is set once,
        ' before the first connection (every caller builds its database path from AppDir first).
        SQLitePCL.raw.SetProvider(New SQLitePCL.SQLite3Provider_e_sqlite3())
    End Sub

    ''' <summary>
    ''' The folder of the program's exe, without a trailing separator.
    ''' </summary>
    Public ReadOnly Property AppDir As String
        Get
            Return IO.Path.GetDirectoryName(GetType(AppHelper).Assembly.Location)
        End Get
    End Property

End Module
