Imports Microsoft.Data.Sqlite

''' <summary>
''' Race start times from a Ver.6 result database, here the SQL Server stand-in's SQLite file
''' that each test writes.
''' </summary>
<Collection("Main")>
Public Class ResultTests

    ''' <summary>
    ''' Fixture shared by every test in the "Main" collection, so the Main form and its loaded
    ''' program list carry over from one test to the next.
    ''' </summary>
    Private ReadOnly F As MainFixture
    ''' <summary>
    ''' A new temporary folder for each test instance, since xUnit builds the class once per test;
    ''' each test therefore writes and reads its own SwimResult.sqlite3.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Runs before each test. It points the environment variable at this test's folder and resets
    ''' the saved Ver.6 server name, which some tests change to an unreachable host. It then creates
    ''' and fills the two tables.
    ''' </summary>
    Public Sub New(fixture As MainFixture)
        F = fixture
        IO.Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("SQLSERVER_STANDIN_DIR", Folder)
        Global.MusicSelector.My.MySettings.Default.V6Servername = "localhost\SQLEXPRESS"
        ' Meet 1's programs are inserted out of time order so that the sorting can be checked.
        ' Meet 1 has different start and end days, while meet 2 starts and ends on the same day.
        Exec("CREATE TABLE 大会設定 (大会番号 INTEGER, 大会名１ TEXT, 始期間 TEXT, 終期間 TEXT)",
             "CREATE TABLE プログラム (大会番号 INTEGER, 競技番号 INTEGER, 性別 INTEGER, 距離 INTEGER, 種目 INTEGER, 予決 INTEGER, 開始時刻 TEXT)",
             "INSERT INTO 大会設定 VALUES (1, '冬季記録会', '2026/12/19', '2026/12/20'), (2, '新春大会', '2027/01/10', '2027/01/10')",
             "INSERT INTO プログラム VALUES (1, 2, 1, 4, 2, 6, '10:15'), (1, 1, 2, 3, 1, 1, '09:30'), (1, 3, 3, 5, 7, 3, '11:00'), (2, 1, 1, 2, 3, 1, '13:00')")
    End Sub

    ''' <summary>
    ''' Each call opens a new connection to the file in Folder, which SQLite creates if it is
    ''' missing. Statements run in the given order, so a CREATE must come before its INSERTs.
    ''' </summary>
    Private Sub Exec(ParamArray sql As String())
        Using conn As New SqliteConnection("Data Source=" & IO.Path.Combine(Folder, "SwimResult.sqlite3"))
            conn.Open()
            For Each s In sql
                Using cmd As New SqliteCommand(s, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' リザルト → Ver.6 → the meet numbered no; returns the meet list as the dialog showed it.
    ''' </summary>
    Private Function LoadMeet(no As Integer) As List(Of String)
        ' Filled inside the dialog callback, so the list is complete only after F.Run returns.
        Dim meets As New List(Of String)
        F.Run(Sub()
                  ' Handlers are registered before the click that opens the dialogs. The version
                  ' dialog picks Ver.6, and then the meet dialog follows.
                  MainFixture.WhenShown(Function(x) TypeOf x Is SelectVer, Sub(x) CType(x, SelectVer).BtnSelect6.PerformClick())
                  MainFixture.WhenShown(Function(x) TypeOf x Is Main_SelectTaikai,
                                        Sub(x)
                                            Dim grid = CType(x, Main_SelectTaikai).dgvTaikai
                                            For Each r As DataGridViewRow In grid.Rows
                                                If r.IsNewRow Then Continue For
                                                ' Each row is recorded as its cell values joined by
                                                ' "|".
                                                meets.Add(String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString())))
                                                ' The row whose first cell equals no becomes current
                                                ' before Button3 confirms it. If no row matches, the
                                                ' current cell is left unchanged.
                                                If CInt(r.Cells(0).Value) = no Then grid.CurrentCell = r.Cells(0)
                                            Next
                                            CType(x, Main_SelectTaikai).Button3.PerformClick()
                                        End Sub)
                  F.Main.BtnResult.PerformClick()
              End Sub)
        Return meets
    End Function

    Private Function Programs() As String()
        ' Reads the items as the combo displays them, through GetItemText, on the form's thread
        ' via F.Run.
        Return F.Run(Function() F.Main.cmbStart.Items.Cast(Of Object).Select(Function(p) F.Main.cmbStart.GetItemText(p)).ToArray())
    End Function

    <Fact>
    Public Sub CheckServerConnectionReachesOnlyThisMachineWithItsDatabase()
        ' The local instance and the machine name both succeed while the file exists. Another host
        ' fails, and after the file is deleted even localhost fails.
        Assert.True(F.Main.CheckServerConnection("localhost\SQLEXPRESS"))
        Assert.True(F.Main.CheckServerConnection(Environment.MachineName))
        Assert.False(F.Main.CheckServerConnection("meet-pc\SQLEXPRESS"))
        IO.File.Delete(IO.Path.Combine(Folder, "SwimResult.sqlite3"))
        Assert.False(F.Main.CheckServerConnection("localhost\SQLEXPRESS"))
    End Sub

    <Fact>
    Public Sub Ver6LoadListsTheMeetsAndFillsTheProgramsInRaceOrder()
        Dim meets = LoadMeet(1)
        ' Meet 2 is listed first, and its single day appears once, while meet 1's two days are
        ' joined by ～.
        Assert.Equal({"2|新春大会|2027/01/10", "1|冬季記録会|2026/12/19～2026/12/20"}, meets)
        ' Rows inserted as 10:15, 09:30, 11:00 come out in time order. For example, the row
        ' (1,1,2,3,1,1,'09:30') is shown as "09:30 No.1 女子  100m 自由形 予選".
        Assert.Equal({"09:30 No.1 女子  100m 自由形 予選", "10:15 No.2 男子  200m 背泳ぎ 決勝", "11:00 No.3 混成  400m メドレーリレー タイム決勝"}, Programs())
        F.Run(Sub()
                  Assert.True(F.Main.cmbStart.Visible AndAlso F.Main.BtnPre.Visible AndAlso F.Main.BtnNext.Visible AndAlso F.Main.BtnReLoad.Visible)
                  Assert.Equal(0, F.Main.cmbStart.SelectedIndex)
                  Assert.Equal("09:30:00", F.Main.LblT1S.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub PickingAProgramSetsTheAlarmAndTheArrowsStopAtTheEnds()
        LoadMeet(1)
        F.Run(Sub()
                  F.Main.cmbStart.SelectedIndex = 1
                  Assert.Equal("10:15:00", F.Main.LblT1S.Text)
                  ' The expected countdown to 10:15 today adds one second while the time is still
                  ' ahead and is compared as hh:mm. For example, at 10:00:30 the remaining 14:30
                  ' plus one second gives "00:14".
                  Dim left = Date.Parse("10:15:00") - Now
                  Assert.Equal(If(left > TimeSpan.Zero, left + New TimeSpan(0, 0, 1), left).ToString("hh\:mm"), F.Main.LblDiff1.Text.Substring(0, 5))
                  ' From index 1 the first Next reaches the last item and the second Next leaves
                  ' it there. Three Pre clicks from index 2 stop at 0.
                  F.Main.BtnNext.PerformClick()
                  F.Main.BtnNext.PerformClick()
                  Assert.Equal(2, F.Main.cmbStart.SelectedIndex)
                  Assert.Equal("11:00:00", F.Main.LblT1S.Text)
                  F.Main.BtnPre.PerformClick()
                  F.Main.BtnPre.PerformClick()
                  F.Main.BtnPre.PerformClick()
                  Assert.Equal(0, F.Main.cmbStart.SelectedIndex)
              End Sub)
    End Sub

    <Fact>
    Public Sub ReloadReadsAddedProgramsKeepsThePlaceAndAFailedReadKeepsTheList()
        LoadMeet(1)
        F.Run(Sub() F.Main.cmbStart.SelectedIndex = 2)
        ' 11:40 is later than every program in meet 1, so after the reload it sorts last and index
        ' 2 still points at the same program.
        Exec("INSERT INTO プログラム VALUES (1, 4, 1, 6, 4, 3, '11:40')")
        F.Run(Sub() F.Main.BtnReLoad.PerformClick())
        Assert.Equal("11:40 No.4 男子  800m バタフライ タイム決勝", Programs().Last())
        Assert.Equal(2, F.Run(Function() F.Main.cmbStart.SelectedIndex))

        Dim before = Programs()
        Dim shown = False
        ' An unreachable server makes the reload fail. The handler closes the message titled リザルト,
        ' and the list must stay as before.
        Global.MusicSelector.My.MySettings.Default.V6Servername = "meet-pc\SQLEXPRESS"
        F.Run(Sub()
                  MainFixture.WhenShown(Function(x) x.Text = "リザルト",
                                        Sub(x)
                                            shown = True
                                            x.Close()
                                        End Sub)
                  F.Main.BtnReLoad.PerformClick()
              End Sub)
        Assert.True(shown, "no message")
        Assert.Equal(before, Programs())
    End Sub

    <Fact>
    Public Sub CancelAnywhereLeavesTheProgramList()
        LoadMeet(1)
        Dim before = Programs()
        Global.MusicSelector.My.MySettings.Default.V6Servername = "meet-pc\SQLEXPRESS"
        F.Run(Sub()
                  ' The first attempt is cancelled at the version dialog. The second attempt picks
                  ' Ver.6 and closes the server selection that appears.
                  MainFixture.WhenShown(Function(x) TypeOf x Is SelectVer, Sub(x) CType(x, SelectVer).BtnSelectCansel.PerformClick())
                  F.Main.BtnResult.PerformClick()
                  ' The saved server is not reached and no other is confirmed.
                  MainFixture.WhenShown(Function(x) TypeOf x Is SelectVer, Sub(x) CType(x, SelectVer).BtnSelect6.PerformClick())
                  MainFixture.WhenShown(Function(x) TypeOf x Is Main_ServerSelect, Sub(x) x.Close())
                  F.Main.BtnResult.PerformClick()
                  Assert.True(F.Main.Visible)
              End Sub)
        Assert.Equal(before, Programs())
    End Sub

End Class
