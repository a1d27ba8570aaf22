Imports Microsoft.Data.Sqlite

''' <summary>
''' Every class in this collection shares one MainFixture, so one window, one settings database and
''' one set of tiles; xUnit runs the collection's tests one after another, so each test sees what
''' earlier ones left and restores what later ones rely on.
''' </summary>
<Collection("Main")>
Public Class MainWindowTests

    ''' <summary>
    ''' Every step that touches controls goes through F.Run, so it runs on the fixture's UI thread.
    ''' </summary>
    Private ReadOnly F As MainFixture

    Public Sub New(fixture As MainFixture)
        F = fixture
    End Sub

    ''' <summary>
    ''' Calls a control's protected On… method, as Windows Forms does for a user's input.
    ''' </summary>
    Private Shared Sub Raise(target As Object, method As String, e As EventArgs)
        ' The lookup uses the name plus e's type to pick the overload; protected On… methods
        ' declared on a base class such as Control are found too, since GetMethod returns
        ' inherited protected members.
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                                   Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    Private Function Tile(name As String) As MusicButton
        ' Searches the FlowLayoutPanels of every tab page; First throws when no tile has the name,
        ' so a mistyped name fails the test at once.
        Return F.Main.PageTab.TabPages.Cast(Of TabPage).SelectMany(Function(p) p.Controls.OfType(Of FlowLayoutPanel)).
            SelectMany(Function(p) p.Controls.OfType(Of MusicButton)).First(Function(b) b.Name = name)
    End Function

    Private Function DropFile(name As String, path As String) As MusicButton
        Dim mb = Tile(name)
        ' A FileDrop data object holding one path, as a drop from the file manager delivers; the
        ' tile object looked up before the drop is returned.
        Raise(mb, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {path}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Return mb
    End Function

    ''' <summary>
    ''' Rebuilds the tiles from the settings database, as the next start does.
    ''' </summary>
    Private Sub Reload()
        ' Calls the private parameterless setMB; tiles may be rebuilt by it, so tests look them up
        ' again with Tile afterwards.
        F.Main.GetType().GetMethod("setMB", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F.Main, Nothing)
    End Sub

    <Fact>
    Public Sub StartShowsTilesClockAndLogWithTheSettingsDatabase()
        F.Run(Sub()
                  ' The tile count on the first page follows the NudNumOfButton value.
                  Assert.Equal(CInt(F.Main.NudNumOfButton.Value), F.Main.FLPA.Controls.OfType(Of MusicButton).Count())
                  ' A fixed first entry, then the enumerator's single device by its FriendlyName
                  ' through ToString.
                  Assert.Equal({"規定のデバイス", "Stand-in output (silent)"}, F.Main.cmbAudioDevice.Items.Cast(Of Object).Select(Function(d) d.ToString()))
                  Assert.Equal(3, F.Main.DgvLog.Columns.Count)
                  Assert.Equal("yyyy/MM/dd HH:mm:ss", F.Main.DgvLog.Columns(0).DefaultCellStyle.Format)
              End Sub)
        Dim first = F.Run(Function() F.Main.LblNow.Text)
        ' The clock shows hh:mm:ss; WaitFor then reads the text on the UI thread every 20 ms until
        ' it differs from the first reading, within 3 s.
        Assert.Matches("^\d\d:\d\d:\d\d$", first)
        Assert.True(F.WaitFor(Function() F.Main.LblNow.Text <> first, 3), "the clock does not tick")

        Dim tables As New List(Of String)
        Using conn As New SqliteConnection("Data Source=" & AppHelper.AppDir & "\Setting.sqlite3")
            conn.Open()
            ' Lists the tables straight from sqlite_master, bypassing the program.
            Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table'", conn), r = cmd.ExecuteReader()
                While r.Read()
                    tables.Add(r.GetString(0))
                End While
            End Using
        End Using
        ' Subset lets the database hold further tables besides these three.
        Assert.Subset(New HashSet(Of String)(tables), New HashSet(Of String) From {"MbData", "TabName", "Log"})
    End Sub

    <Fact>
    Public Sub InquiryButtonOpensAttention()
        Dim seen As String = Nothing
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.HowToUse
                  ' Registered before the click because PerformClick opens a modal dialog and
                  ' returns only after it closes; the timer ticks inside the modal loop, reads the
                  ' caption and label, then presses OK.
                  MainFixture.WhenShown(Function(x) TypeOf x Is Attention,
                                        Sub(x)
                                            ' Caption and label joined by | so one string serves
                                            ' the three checks below.
                                            seen = x.Text & "|" & CType(x, Attention).lblInfo.Text
                                            CType(x, Attention).OK_Button.PerformClick()
                                        End Sub)
                  F.Main.Button2.PerformClick()
              End Sub)
        Assert.StartsWith("お問い合わせ|", seen)
        Assert.Contains("架空スポーツ協会", seen)
        ' The version is taken from the assembly at run time, so the check holds across builds.
        Assert.Contains(My.Application.Info.Version.ToString(), seen)
    End Sub

    <Fact>
    Public Sub SetteiRegistersAWavThatSurvivesARestartAndClearsIt()
        ' The wav gets a folder of its own, so the file dialog has one entry to list.
        Dim folder = MakeWavFolder(0.5, "fanfare.wav")
        Dim wav = IO.Path.Combine(folder, "fanfare.wav")
        Dim shortName = "fanfare"
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.PageB
                  Dim mb = Tile("FLPB01")
                  ' Presets the file dialog's folder and name so it opens on the one wav.
                  F.Main.OpenFileDialog1.InitialDirectory = folder
                  F.Main.OpenFileDialog1.FileName = wav
                  ' Two handlers wait at once: this one picks the file from Erabu, the next one
                  ' presses Open in the file dialog that BtnFile brings up.
                  MainFixture.WhenShown(Function(x) TypeOf x Is Erabu, Sub(x) CType(x, Erabu).BtnFile.PerformClick())
                  ' The file dialog opens with the preset name; its Open button takes it once the
                  ' dialog has listed the folder (Mono's dialog can hang if Open comes sooner).
                  Dim openButton = Function(x As Form) x.Controls.Cast(Of Control).Flatten().OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open")
                  Dim listed = Function(x As Form) x.Controls.Cast(Of Control).Flatten().OfType(Of ListView).Any(Function(l) l.Items.Count > 0)
                  ' The main window is excluded; the dialog matches only once it has an Open
                  ' button and a ListView with at least one item.
                  MainFixture.WhenShown(Function(x) x IsNot F.Main AndAlso openButton(x) IsNot Nothing AndAlso listed(x), Sub(x) openButton(x).PerformClick())
                  ' Returns only after Erabu and the file dialog have both closed, so the asserts
                  ' below see the registered file.
                  mb.Settei.PerformClick()
                  ' The tile shows the name without its extension and the kind as WAV.
                  Assert.Equal(shortName, mb.StartButton.Text)
                  Assert.Equal("WAV", mb.lblKind.Text)

                  Reload()
                  mb = Tile("FLPB01")
                  Assert.Equal(shortName, mb.StartButton.Text)
                  ' AliceBlue is the resting colour of a file tile here and in later tests; folder
                  ' tiles rest in SkyBlue and empty ones in Red.
                  Assert.Equal(Color.AliceBlue, mb.StartButton.BackColor)

                  MainFixture.WhenShown(Function(x) TypeOf x Is Erabu, Sub(x) CType(x, Erabu).BtnClear.PerformClick())
                  mb.Settei.PerformClick()

                  ' The program's own folder can't be copied into its MusicData: the failure is
                  ' shown, the tile stays empty, and its folder, made again, is no folder cue.
                  Dim shown = False
                  ' The error message box has an empty caption; closing it lets the drop return.
                  MainFixture.WhenShown(Function(x) x IsNot F.Main AndAlso x.Text = "",
                                        Sub(x)
                                            shown = True
                                            x.Close()
                                        End Sub)
                  mb = DropFile("FLPB01", AppHelper.AppDir)
                  Assert.True(shown, "no message")
                  ' PathOf turns separators into /, so the stored path ends in / as a folder path
                  ' and the folder exists on disk.
                  Assert.EndsWith("/", PathOf(mb))
                  Assert.True(IO.Directory.Exists(PathOf(mb)))
                  mb.ResetColor()
                  ' ResetColor recolours from the tile's stored state; Red is the colour an empty
                  ' tile shows.
                  Assert.Equal(Color.Red, mb.StartButton.BackColor)
                  Reload()
                  ' After a rebuild the tile shows the same text as a cleared tile.
                  Assert.Equal("(未設定)", Tile("FLPB01").StartButton.Text)
              End Sub)
    End Sub

    ''' <summary>
    ''' Types the text into the next InputBox with that caption and presses OK.
    ''' </summary>
    Private Shared Sub AnswerInput(caption As String, text As String)
        ' Matches the InputBox by caption, fills the first TextBox in its control tree and presses
        ' the first button whose text contains OK.
        MainFixture.WhenShown(Function(x) x.Text = caption,
                              Sub(x)
                                  Dim all = x.Controls.Cast(Of Control).Flatten()
                                  all.OfType(Of TextBox).First().Text = text
                                  all.OfType(Of Button).First(Function(b) b.Text.Contains("OK")).PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickRenamesTheTabAndKeepsTheName()
        ' A fresh suffix each run, since the database keeps the name; a name left from an earlier
        ' run would let the check at the end pass without anything being stored.
        Dim newName = "決勝 " & Guid.NewGuid().ToString("N").Substring(0, 6)
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.Page3
                  AnswerInput("New Page Title", newName)
                  ' A double-click on the tab strip renames the selected tab, here Page3.
                  Raise(F.Main.PageTab, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0))
                  Assert.Equal(newName, F.Main.Page3.Text)
                  F.Main.Page3.Text = "Page3"
                  ' SetTabName reloads names from storage, so seeing the new name again proves it
                  ' was saved.
                  F.Main.GetType().GetMethod("SetTabName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F.Main, Nothing)
                  Assert.Equal(newName, F.Main.Page3.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub DraggingATabMovesIt()
        F.Run(Sub()
                  Dim tabs = F.Main.PageTab
                  tabs.SelectedIndex = 0
                  Dim dragged = tabs.TabPages(0)
                  Dim target = tabs.TabPages(2)
                  ' A point 5 px in from the tab's top-left corner lies inside the tab whatever
                  ' its width.
                  Dim center = Function(i As Integer) New Point(tabs.GetTabRect(i).X + 5, tabs.GetTabRect(i).Y + 5)
                  Raise(tabs, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, center(0).X, center(0).Y, 0))
                  Raise(tabs, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, center(2).X, center(2).Y, 0))
                  Raise(tabs, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, center(2).X, center(2).Y, 0))
                  ' The dragged page is taken out and put in at the target index, so the page at
                  ' index 2 shifts to 1.
                  Assert.Same(dragged, tabs.TabPages(2))
                  Assert.Same(target, tabs.TabPages(1))
                  ' Moving over a tab with the button released does nothing.
                  Raise(tabs, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, center(0).X, center(0).Y, 0))
                  Assert.Same(dragged, tabs.TabPages(2))
                  ' The original order is restored for the tests that follow on the shared window.
                  tabs.TabPages.Remove(dragged)
                  tabs.TabPages.Insert(0, dragged)
              End Sub)
    End Sub

    Private Sub Confirm()
        ' Must be called before the click that opens the confirmation, which blocks until it
        ' closes.
        MainFixture.WhenShown(Function(x) TypeOf x Is Kakunin, Sub(x) CType(x, Kakunin).OK_Button.PerformClick())
    End Sub

    Private Function StopAll() As Boolean
        F.Run(Sub() F.Main.FadeOut.PerformClick())
        ' FadeOut stops both players; WaitFor allows its default 10 s for the fade.
        Return F.WaitFor(Function() Not F.Main.MusicPlayer.IsPlaying AndAlso Not F.Main.MusicPlayerSub.IsPlaying)
    End Function

    <Fact>
    Public Sub TilePlaysAfterConfirmCountsDownIsLoggedAndEndsByItself()
        Dim mb As MusicButton = Nothing
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.PageC
                  mb = DropFile("FLPC01", MakeWav(2.5))
                  mb.Vol = 60
                  Confirm()
                  mb.StartButton.PerformClick()
                  Assert.True(F.Main.MusicPlayer.IsPlaying)
                  Assert.Equal(Color.GreenYellow, mb.StartButton.BackColor)
                  ' The volume slider takes the tile's level of 60 on start.
                  Assert.Equal(60, F.Main.tbVolume.Value)
                  ' DateTimePicker raises ValueChanged only on a change, so going to yesterday and
                  ' back forces today's log to reload even when today is already shown.
                  F.Main.DtpLog.Value = Today.AddDays(-1)
                  F.Main.DtpLog.Value = Today
                  Dim last = F.Main.DgvLog.Rows(F.Main.DgvLog.Rows.Count - 1)
                  ' The newest row holds the tile's title and the stored file's name.
                  Assert.Equal(mb.Title, last.Cells(1).Value)
                  Assert.Equal(IO.Path.GetFileName(PathOf(mb)), last.Cells(2).Value)
              End Sub)
        ' The time-left label must show 00:01 at some moment within 3 s of starting the 2.5 s
        ' track.
        Assert.True(F.WaitFor(Function() mb.LblRest.Visible AndAlso mb.LblRest.Text = "00:01", 3))
        ' The track ends by itself: the player stops and the tile returns to its resting colour.
        Assert.True(F.WaitFor(Function() Not F.Main.MusicPlayer.IsPlaying AndAlso mb.StartButton.BackColor = Color.AliceBlue, 5))
    End Sub

    <Fact>
    Public Sub SecondTileCrossfadesAndFadeOutResetsTheTiles()
        Dim first As MusicButton = Nothing
        Dim second As MusicButton = Nothing
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.PageC
                  first = DropFile("FLPC02", MakeWav(20))
                  ' 20 s tracks, long enough that neither ends during the test.
                  second = DropFile("FLPC03", MakeWav(20))
                  ' The slowest fade steps by 1 from an even volume too, on either player.
                  F.Main.tbFade.Value = 1
                  first.Vol = 10
                  second.Vol = 10
                  Confirm()
                  first.StartButton.PerformClick()
                  Confirm()
                  ' A second start while the first plays goes to MusicPlayerSub, and the first
                  ' player fades out.
                  second.StartButton.PerformClick()
                  Assert.True(F.Main.MusicPlayerSub.IsPlaying)
              End Sub)
        Assert.True(F.WaitFor(Function() Not F.Main.MusicPlayer.IsPlaying AndAlso first.StartButton.BackColor = Color.AliceBlue))
        Assert.Equal(Color.GreenYellow, F.Run(Function() second.StartButton.BackColor))
        Assert.True(StopAll())
        ' The tests use the device list's Enabled as the sign that playback is over.
        Assert.True(F.WaitFor(Function() second.StartButton.BackColor = Color.AliceBlue AndAlso F.Main.cmbAudioDevice.Enabled))
        ' Restores the fade speed for later tests.
        F.Run(Sub() F.Main.tbFade.Value = 5)
    End Sub

    <Fact>
    Public Sub VolumeStepsByFiveAndAnnouncementDucksWhileHeld()
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.PageC
                  Dim mb = DropFile("FLPC04", MakeWav(20))
                  mb.Vol = 50
                  Confirm()
                  mb.StartButton.PerformClick()
                  F.Main.btnVUp.PerformClick()
                  ' Each up or down step moves the volume by 5: 50 → 55, then 55 − 5 − 5 = 45
                  ' after the button and the Down key.
                  Assert.Equal(55, F.Main.MusicPlayer.Volume)
                  F.Main.btnVDown.PerformClick()
                  Raise(F.Main, "OnKeyUp", New KeyEventArgs(Keys.Down))
                  Assert.Equal(45, F.Main.MusicPlayer.Volume)
                  Assert.Equal(45, F.Main.tbVolume.Value)
                  ' Pressing starts the duck; it lasts until the MouseUp below. Ducking starts
                  ' from the tile's level 50, not the current 45, and releasing returns to 50.
                  Raise(F.Main.btnVolCut, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
              End Sub)
        ' % Down 50 of the tile's level 50.
        Assert.True(F.WaitFor(Function() F.Main.MusicPlayer.Volume = 25))
        F.Run(Sub() Raise(F.Main.btnVolCut, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        Assert.True(F.WaitFor(Function() F.Main.MusicPlayer.Volume = 50))
        ' Space does the same while it is held.
        F.Run(Sub() Raise(F.Main, "OnKeyDown", New KeyEventArgs(Keys.Space)))
        Assert.True(F.WaitFor(Function() F.Main.MusicPlayer.Volume = 25))
        F.Run(Sub() Raise(F.Main, "OnKeyUp", New KeyEventArgs(Keys.Space)))
        Assert.True(F.WaitFor(Function() F.Main.MusicPlayer.Volume = 50))
        ' A cut of 0 changes nothing, and the next cut still ducks.
        F.Run(Sub()
                  ' Press and release run in one UI step, so no duck can be seen between them.
                  F.Main.nudCut.Value = 0
                  Raise(F.Main.btnVolCut, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                  Raise(F.Main.btnVolCut, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
              End Sub)
        F.Run(Sub()
                  F.Main.nudCut.Value = 50
                  ' Ducking to 25 again shows the zero-cut press left no state behind.
                  Raise(F.Main.btnVolCut, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
              End Sub)
        Assert.True(F.WaitFor(Function() F.Main.MusicPlayer.Volume = 25))
        F.Run(Sub() Raise(F.Main.btnVolCut, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
        Assert.True(StopAll())
    End Sub

    <Fact>
    Public Sub FolderTilePlaysItsFilesAndListsThem()
        ' Two tracks of 1.5 s each in a new folder.
        Dim folder = MakeWavFolder(1.5, "a.wav", "b.wav")
        Dim mb As MusicButton = Nothing
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.PageC
                  mb = DropFile("FLPC05", folder)
                  mb.Vol = 30
                  ' Folder tiles ask through KakuninFolder rather than Kakunin.
                  MainFixture.WhenShown(Function(x) TypeOf x Is KakuninFolder, Sub(x) CType(x, KakuninFolder).OK_Button.PerformClick())
                  mb.StartButton.PerformClick()
                  Assert.True(F.Main.lbxMList.Visible)
                  ' The list shows the short names; sorting makes the check independent of the
                  ' list's order.
                  Assert.Equal({"a", "b"}, F.Main.lbxMList.Items.Cast(Of Main.cList).Select(Function(c) c.SName).OrderBy(Function(n) n))
                  ' Xor: exactly one of the two players carries the folder's track.
                  Assert.True(F.Main.MusicPlayer.IsPlaying Xor F.Main.MusicPlayerSub.IsPlaying)
                  Assert.Equal(Color.GreenYellow, mb.StartButton.BackColor)
              End Sub)
        ' A track under 60 s ends by itself without the list moving on; the tile rests again.
        Assert.True(F.WaitFor(Function() F.Main.cmbAudioDevice.Enabled, 5))
        ' After the end the tile rests in SkyBlue, the folder-tile colour.
        Assert.Equal(Color.SkyBlue, F.Run(Function() mb.StartButton.BackColor))
    End Sub

    Private Sub ClearTile(name As String)
        ' Clearing goes through Erabu's BtnClear, answered before Settei blocks on it.
        MainFixture.WhenShown(Function(x) TypeOf x Is Erabu, Sub(x) CType(x, Erabu).BtnClear.PerformClick())
        Tile(name).Settei.PerformClick()
    End Sub

    ''' <summary>
    ''' The tile's stored path with the separators of this machine.
    ''' </summary>
    Private Shared Function PathOf(mb As MusicButton) As String
        ' Turns stored backslashes into /, e.g. MusicData\x.wav becomes MusicData/x.wav, so file
        ' and folder checks work on this machine.
        Return mb.FileNameFull.Replace("\", "/")
    End Function

    Private Shared Sub DropTile(source As MusicButton, target As MusicButton)
        ' The data object wraps the source tile itself rather than a file list.
        Raise(target, "OnDragDrop", New DragEventArgs(New DataObject(source), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    <Fact>
    Public Sub DroppingATileOnAnotherSwapsThemAndTheSwapHolds()
        Dim folder = MakeWavFolder(0.5, "a.wav")
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.PageD
                  For Each name In {"FLPD01", "FLPD02", "FLPD03"}
                      ' Empties the three tiles first, since the database keeps what earlier runs
                      ' put there.
                      ClearTile(name)
                  Next
                  Dim fileTile = DropFile("FLPD01", MakeWav(0.5))
                  ' The name of the file as the tile stores it, compared after the swap.
                  Dim wav = IO.Path.GetFileName(PathOf(fileTile))
                  fileTile.Title = "入場"
                  fileTile.Vol = 70
                  ' Writes title and volume to the database, so a rebuild sees them.
                  F.Main.MBDataUpdate(fileTile)
                  Dim folderTile = DropFile("FLPD02", folder)
                  folderTile.Title = "表彰"
                  folderTile.Vol = 40
                  F.Main.MBDataUpdate(folderTile)

                  DropTile(fileTile, folderTile)
                  ' Pass 1 checks the swap in memory; after the Reload at its end, pass 2 checks
                  ' the same from the database. Title, volume, colour and path all move together.
                  For pass = 1 To 2
                      Dim d1 = Tile("FLPD01"), d2 = Tile("FLPD02")
                      Assert.Equal(("表彰", 40, Color.SkyBlue), (d1.Title, d1.Vol, d1.StartButton.BackColor))
                      Assert.True(IO.File.Exists(IO.Path.Combine(PathOf(d1), "a.wav")))
                      Assert.Equal(("入場", 70, Color.AliceBlue), (d2.Title, d2.Vol, d2.StartButton.BackColor))
                      Assert.Equal(wav, IO.Path.GetFileName(PathOf(d2)))
                      Assert.True(IO.File.Exists(PathOf(d2)))
                      Reload()
                  Next

                  ' Dropping onto an empty tile leaves the source empty and the target with its
                  ' content.
                  DropTile(Tile("FLPD02"), Tile("FLPD03"))
                  Reload()
                  Assert.Equal("(未設定)", Tile("FLPD02").StartButton.Text)
                  Assert.Equal(Color.Red, Tile("FLPD02").StartButton.BackColor)
                  Assert.Equal(("入場", wav), (Tile("FLPD03").Title, IO.Path.GetFileName(PathOf(Tile("FLPD03")))))
              End Sub)
    End Sub

    <Fact>
    Public Sub AlarmButtonsMoveTheStartTimeAndTheTimeLeftTakesItsColour()
        F.Run(Sub()
                  F.Main.LblT1S.Text = "12:00:00"
                  ' From 12:00:00: +10 min, +1 min, +5 s, −5 s, −1 min, −10 min brings it back to
                  ' 12:00:00.
                  For Each pair In {(F.Main.BtnT1PPP, "12:10:00"), (F.Main.BtnT1PP, "12:11:00"), (F.Main.BtnT1P, "12:11:05"),
                                    (F.Main.BtnT1M, "12:11:00"), (F.Main.BtnT1MM, "12:10:00"), (F.Main.BtnT1MMM, "12:00:00")}
                      pair.Item1.PerformClick()
                      Assert.Equal(pair.Item2, F.Main.LblT1S.Text)
                  Next

                  ' A start 5 s past, moved back 5 s more, shows the time left in white on red.
                  F.Main.LblT1S.Text = Now.AddSeconds(-5).ToString("HH:mm:ss")
                  F.Main.BtnT1M.PerformClick()
                  Assert.Equal((Color.White, Color.Red), (F.Main.LblDiff1.ForeColor, F.Main.LblDiff1.BackColor))
                  ' 85 s ahead plus 5 s is 90 s; the pattern accepts 00:01:30 or 00:01:31 because
                  ' the label is cut to whole seconds while Now keeps its fraction.
                  F.Main.LblT1S.Text = Now.AddSeconds(85).ToString("HH:mm:ss")
                  F.Main.BtnT1P.PerformClick()
                  Assert.Matches("^00:01:3[01]$", F.Main.LblDiff1.Text)
                  Assert.Equal((Color.Orange, Color.Transparent), (F.Main.LblDiff1.ForeColor, F.Main.LblDiff1.BackColor))
              End Sub)
    End Sub

    <Fact>
    Public Sub ColourPatternAndTimerAreaAreSetOnTheSettingsTab()
        Dim settings = Global.MusicSelector.My.MySettings.Default
        F.Run(Sub()
                  Dim tabs = F.Main.PageTab
                  tabs.SelectedTab = F.Main.HowToUse
                  ' The checked colour option is remembered and restored after the check.
                  Dim before = F.Main.Controls.Cast(Of Control).Flatten().OfType(Of RadioButton).First(Function(r) r.Checked)
                  F.Main.RdColorPaternC.Checked = True
                  ' The choice is stored in settings at once and recolours the first two tabs.
                  Assert.Equal("C", settings.ColorPattern)
                  Assert.Equal(ColorTranslator.FromHtml("#01CBFE"), tabs.TabPages(0).BackColor)
                  Assert.Equal(ColorTranslator.FromHtml("#66E1FE"), tabs.TabPages(1).BackColor)
                  before.Checked = True

                  F.Main.CbxTimer.Checked = True
                  Dim height = tabs.Height
                  F.Main.CbxTimer.Checked = False
                  Assert.False(settings.UseTimer)
                  ' Hiding the timer area moves the tabs up to 3 and makes them 126 px taller;
                  ' showing it puts them at 129, as 3 + 126, at their old height.
                  Assert.Equal((3, height + 126), (tabs.Top, tabs.Height))
                  F.Main.CbxTimer.Checked = True
                  Assert.True(settings.UseTimer)
                  Assert.Equal((129, height), (tabs.Top, tabs.Height))
              End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickOnATileTitleRenamesItAndAnEmptyAnswerKeepsIt()
        Dim title = "招集 " & Guid.NewGuid().ToString("N").Substring(0, 6)
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.PageD
                  ' The double-click on the title opens an InputBox captioned New Music Title.
                  AnswerInput("New Music Title", title)
                  Raise(Tile("FLPD04").lblTitle, "OnDoubleClick", EventArgs.Empty)
                  Assert.Equal(title, Tile("FLPD04").Title)
                  Reload()
                  Assert.Equal(title, Tile("FLPD04").lblTitle.Text)
                  ' An empty answer leaves the stored title as it was.
                  AnswerInput("New Music Title", "")
                  Raise(Tile("FLPD04").lblTitle, "OnDoubleClick", EventArgs.Empty)
                  Reload()
                  Assert.Equal(title, Tile("FLPD04").Title)
              End Sub)
    End Sub

    ''' <summary>
    ''' Holds Shift down for the program's My.Computer.Keyboard, as Mono's X11 keyboard state
    ''' records a pressed key.
    ''' </summary>
    Private Shared Sub HoldShift(down As Boolean)
        Dim x11 = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim keyboard = x11.GetField("Keyboard", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim table = CType(keyboard.GetType().GetField("key_state_table", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(keyboard), Byte())
        ' The table is indexed by key code, Keys.ShiftKey being 16; the 0x80 bit marks the key as
        ' down.
        table(Keys.ShiftKey) = If(down, CByte(&H80), CByte(0))
    End Sub

    Private Sub Tick(times As Integer)
        For i = 1 To times
            ' Each call is one tick of the countdown timer, so tests step it without waiting.
            Raise(F.Main.TmrCD, "OnTick", EventArgs.Empty)
        Next
    End Sub

    <Fact>
    Public Sub CountdownAddsStartsStopsAndResets()
        F.Run(Sub()
                  F.Main.BtnReset.PerformClick()
                  F.Main.BtnMin.PerformClick()
                  F.Main.BtnMin.PerformClick()
                  F.Main.BtnSec.PerformClick()
                  ' Min adds a minute and Sec five seconds: 2 × 60 + 5 = 125 s, shown as 02:05.
                  Assert.Equal("02:05", F.Main.LblTimer2.Text)
                  F.Main.BtnStartTimer.PerformClick()
                  Assert.True(F.Main.TmrCD.Enabled)
                  Tick(1)
                  Assert.Equal("02:04", F.Main.LblTimer2.Text)
                  ' The same button stops a running countdown.
                  F.Main.BtnStartTimer.PerformClick()
                  Assert.False(F.Main.TmrCD.Enabled)
                  F.Main.BtnReset.PerformClick()
                  Assert.Equal("00:00", F.Main.LblTimer2.Text)
                  Assert.False(F.Main.TmrCD.Enabled)
              End Sub)
    End Sub

    <Fact>
    Public Sub ShiftTakesTimeOffOnlyWhileEnoughIsLeft()
        F.Run(Sub()
                  F.Main.BtnReset.PerformClick()
                  F.Main.BtnSec.PerformClick()
                  F.Main.BtnSec.PerformClick()
                  HoldShift(True)
                  Try
                      ' With Shift held the buttons subtract: a minute off 10 s is refused,
                      ' leaving 00:10.
                      F.Main.BtnMin.PerformClick()
                      Assert.Equal("00:10", F.Main.LblTimer2.Text)
                      F.Main.BtnSec.PerformClick()
                      F.Main.BtnSec.PerformClick()
                      F.Main.BtnSec.PerformClick()
                      ' Three Sec presses go 10 → 5 → 0, and the third is refused as it would go
                      ' below zero.
                      Assert.Equal("00:00", F.Main.LblTimer2.Text)
                  Finally
                      ' Shift is released even on failure so later tests don't run with it held.
                      HoldShift(False)
                  End Try
              End Sub)
    End Sub

    <Fact>
    Public Sub CountdownStopsAtZeroInWhiteOnRed()
        F.Run(Sub()
                  F.Main.BtnReset.PerformClick()
                  F.Main.BtnSec.PerformClick()
                  F.Main.BtnStartTimer.PerformClick()
                  Tick(4)
                  ' 5 s minus four ticks leaves 00:01, still in black.
                  Assert.Equal("00:01", F.Main.LblTimer2.Text)
                  Assert.Equal(Color.Black, F.Main.LblTimer2.ForeColor)
                  Tick(1)
                  ' The fifth tick reaches zero: the timer stops and the label turns white on red.
                  Assert.Equal("00:00", F.Main.LblTimer2.Text)
                  Assert.False(F.Main.TmrCD.Enabled)
                  Assert.Equal(Color.White, F.Main.LblTimer2.ForeColor)
                  Assert.Equal(Color.Red, F.Main.LblTimer2.BackColor)
                  F.Main.BtnReset.PerformClick()
              End Sub)
    End Sub

    Private Shared Sub AddLogRow(title As String)
        Using conn As New SqliteConnection("Data Source=" & AppHelper.AppDir & "\Setting.sqlite3")
            conn.Open()
            ' Positional values for the three columns; the time is the current moment, so the row
            ' falls under today's date.
            Using cmd As New SqliteCommand("INSERT INTO Log VALUES (@PlayTime, @Title, 'x.wav')", conn)
                cmd.Parameters.AddWithValue("@PlayTime", Now.ToString("yyyy-MM-dd HH:mm:ss"))
                cmd.Parameters.AddWithValue("@Title", title)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function LogCount() As Long
        Using conn As New SqliteConnection("Data Source=" & AppHelper.AppDir & "\Setting.sqlite3")
            conn.Open()
            Using cmd As New SqliteCommand("SELECT COUNT(*) FROM Log", conn)
                ' SQLite returns COUNT(*) as a 64-bit integer.
                Return CLng(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Private Shared Sub AnswerMessage(button As String)
        MainFixture.WhenShown(Function(x) x.Text = "全消去",
                              Sub(x) x.Controls.Cast(Of Control).Flatten().OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick())
    End Sub

    <Fact>
    Public Sub LogTabShowsNewPlaysAndDeleteEmptiesItAfterTheQuestion()
        Dim title = "log " & Guid.NewGuid().ToString("N")
        F.Run(Sub()
                  F.Main.PageTab.SelectedTab = F.Main.PageA
                  F.Main.DtpLog.Value = Today
                  AddLogRow(title)
                  F.Main.PageTab.SelectedTab = F.Main.Log
                  ' OnEnter of the Log tab reloads the grid.
                  Raise(F.Main.Log, "OnEnter", EventArgs.Empty)
                  Assert.Contains(title, F.Main.DgvLog.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))

                  AnswerMessage("No")
                  ' The answer No keeps every row; Yes deletes them all, leaving only the grid's
                  ' new-row placeholder.
                  F.Main.BtnDelete.PerformClick()
                  Assert.NotEqual(0L, LogCount())
                  AnswerMessage("Yes")
                  F.Main.BtnDelete.PerformClick()
                  Assert.Equal(0L, LogCount())
                  Assert.Equal(0, F.Main.DgvLog.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
              End Sub)
    End Sub

    <Fact>
    Public Sub CsvHoldsTheHeaderAndOneLinePerShownRow()
        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Dim shown As New List(Of String)
        F.Run(Sub()
                  ' A title with a comma and quotes tests CSV quoting: the field is wrapped in
                  ' quotes and inner quotes doubled.
                  AddLogRow("Fanfare, ""A""")
                  AddLogRow("入場")
                  F.Main.PageTab.SelectedTab = F.Main.Log
                  F.Main.DtpLog.Value = Today.AddDays(-1)
                  F.Main.DtpLog.Value = Today
                  For Each r As DataGridViewRow In F.Main.DgvLog.Rows
                      ' FormattedValue gives the time as the grid's format shows it, which the
                      ' CSV's first field must start with.
                      If Not r.IsNewRow Then shown.Add(CStr(r.Cells(0).FormattedValue))
                  Next
                  Dim all = Function(x As Form) x.Controls.Cast(Of Control).Flatten()
                  MainFixture.WhenShown(Function(x) all(x).OfType(Of Button).Any(Function(b) b.Text = "Save"),
                                        Sub(x)
                                            ' The save dialog proposes Log_ plus today's date as
                                            ' yyyyMMdd; the name is replaced by the temp path
                                            ' before Save.
                                            Dim name = all(x).OfType(Of ComboBox).First(Function(c) c.Text.StartsWith("Log_"))
                                            Assert.Equal("Log_" & Today.ToString("yyyyMMdd") & ".csv", name.Text)
                                            name.Text = csv
                                            all(x).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                        End Sub)
                  F.Main.BtnCSV.PerformClick()
              End Sub)
        Dim lines = IO.File.ReadAllLines(csv, Text.Encoding.UTF8)
        ' One header line plus one line per row shown in the grid.
        Assert.Equal(shown.Count + 1, lines.Length)
        Assert.Equal("""PlayTime"",""Title"",""Filename""", lines(0))
        Assert.StartsWith("""" & shown(0) & """,", lines(1))
        Assert.Contains("""" & shown.Last() & """,""入場"",""x.wav""", lines.Last())
        ' The second-to-last line holds the quoted title with its doubled quotes.
        Assert.Contains(",""Fanfare, """"A"""""",", lines(lines.Length - 2))
    End Sub

    <Fact>
    Public Sub TileCountAndTabOrderAreStoredForTheNextStart()
        Dim settings = Global.MusicSelector.My.MySettings.Default
        F.Run(Sub()
                  Dim before = F.Main.NudNumOfButton.Value
                  F.Main.NudNumOfButton.Value = before + 1
                  ' A change of the tile count reaches the settings at once.
                  Assert.Equal(CInt(before + 1), settings.NumberOfButton)
                  F.Main.NudNumOfButton.Value = before

                  Dim tabs = F.Main.PageTab.TabPages
                  Dim moved = tabs(0)
                  tabs.Remove(moved)
                  tabs.Add(moved)
                  ' Raising FormClosing directly stores the tab order without closing the shared
                  ' window.
                  Raise(F.Main, "OnFormClosing", New FormClosingEventArgs(CloseReason.UserClosing, False))
                  Assert.Equal(tabs.Cast(Of TabPage).Select(Function(t) t.Name), settings.TabOrder.Cast(Of String))
                  ' The moved first tab is stored last, as it now stands.
                  Assert.Equal(moved.Name, settings.TabOrder(settings.TabOrder.Count - 1))
                  tabs.Remove(moved)
                  tabs.Insert(0, moved)
              End Sub)
    End Sub

End Class

Public Module ControlTree
    <Runtime.CompilerServices.Extension>
    Public Function Flatten(controls As IEnumerable(Of Control)) As IEnumerable(Of Control)
        ' Depth-first: each control comes before its descendants, so dialogs' nested buttons and
        ' text boxes are reached.
        Return controls.SelectMany(Function(c) {c}.Concat(c.Controls.Cast(Of Control).Flatten()))
    End Function
End Module
