Imports M3U

''' <summary>
''' The jobs of the main window, done through its menus, buttons and handlers.
''' </summary>
Public Class FrmMainTests

    <Fact>
    Public Sub StartsInTrialModeWithDarkColours()
        Using f = ShowMain()
            ' With no system.ini, which ShowMain deletes first, the window starts unregistered and
            ' in the dark scheme, and the Dunkel menu item is checked to match.
            Assert.Equal("M3U-Editor (Trial)", f.Text)
            Assert.Equal("Unregistriert", f.ToolStripStatusLabel2.Text)
            Assert.Equal(DarkFormColor, f.BackColor)
            Assert.Equal(DarkListView1BackColor, f.ListView1.BackColor)
            Assert.True(f.DunkelToolStripMenuItem.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub OpenListsChannelsAndEachGroupOnce()
        Dim Name As String = IO.Path.GetTempFileName() & ".m3u"
        IO.File.WriteAllLines(Name, {"#EXTM3U",
            "#EXTINF:-1 tvg-id=""a"" tvg-name=""ARD"" tvg-logo=""a.png"" group-title=""News"",ARD HD", "http://s/ard",
            "#EXTINF:-1 tvg-id=""z"" tvg-name=""ZDF"" tvg-logo=""z.png"" group-title=""News"",ZDF", "http://s/zdf",
            "#EXTINF:-1 tvg-id=""x"" tvg-name=""Ohne"" tvg-logo=""x.png"",Ohne", "http://s/x",
            "#EXTINF:-1 tvg-id=""s"" tvg-name=""Sky"" tvg-logo=""s.png"" group-title=""Sport HD"",Sky", "http://s/sky",
            "#EXTINF:-1 tvg-id=""t"" tvg-name=""Sport1"" tvg-logo=""t.png"" group-title=""Sport"",Sport1", "http://s/sport1"})
        Using f = ShowMain()
            Open(f, Name)
            ' Column 1 holds the tvg-name value, not the display text after the comma: the first
            ' channel shows ARD although its line ends in ARD HD.
            Assert.Equal({"ARD", "ZDF", "Ohne", "Sky", "Sport1"}, Column(f.ListView1, 1))
            ' A channel without group-title gets an empty group cell.
            Assert.Equal({"News", "News", "", "Sport HD", "Sport"}, Column(f.ListView1, 2))
            Assert.Equal({"http://s/ard", "http://s/zdf", "http://s/x", "http://s/sky", "http://s/sport1"}, Column(f.ListView1, 3))
            ' The Tag keeps the whole EXTINF line and the URL joined by a semicolon, the same pair
            ' that saving writes back as two lines.
            Assert.Equal("#EXTINF:-1 tvg-id=""a"" tvg-name=""ARD"" tvg-logo=""a.png"" group-title=""News"",ARD HD;http://s/ard", f.ListView1.Items(0).Tag)
            ' The group list takes each non-empty group once, in order of first appearance: News
            ' twice gives one entry, the ungrouped channel gives none, and Sport HD and Sport stay
            ' apart.
            Assert.Equal({"News", "Sport HD", "Sport"}, Column(f.ListView2, 1))
            Assert.Equal({"Senderliste eingelesen"}, Messages)
        End Using
    End Sub

    <Fact>
    Public Sub OpenOnAFilledListReplacesOnYesAndAppendsOnNo()
        Using f = ShowMain()
            ' The first open on an empty list asks nothing; Playlist(2, ...) gives four channels
            ' in two groups.
            Open(f, Playlist(2, "News", "Sport"))
            ' On a filled list the open asks whether to clear it; Yes drops all four channels and
            ' both groups before Kids1 is loaded.
            Open(f, Playlist(1, "Kids"), "Yes")
            Assert.Equal({"Kids1"}, Column(f.ListView1, 1))
            Assert.Equal({"Kids"}, Column(f.ListView2, 1))
            Assert.Equal("akuelle Liste gelöscht werden", Messages(0))
            ' No appends: Kids1 is listed twice, while the group list adds only the new Film and
            ' keeps Kids once.
            Open(f, Playlist(1, "Kids", "Film"), "No")
            Assert.Equal({"Kids1", "Kids1", "Film1"}, Column(f.ListView1, 1))
            Assert.Equal({"Kids", "Film"}, Column(f.ListView2, 1))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheListInOrderAndOnly100InTrial()
        Dim Target As String = IO.Path.GetTempFileName() & ".m3u"
        Using f = ShowMain()
            ' 150 channels, of which the trial writes only the first 100.
            Open(f, Playlist(150, "News"))
            ' The first answer fills the save dialog with Target, the second confirms the closing
            ' message.
            Answer(Target, "OK")
            f.SpeichernToolStripMenuItem.PerformClick()
            Dim Lines = IO.File.ReadAllLines(Target)
            ' Two lines per channel and exactly 200 lines means the file starts with the first
            ' channel and holds no header line.
            Assert.Equal(200, Lines.Length)
            Assert.Equal(f.ListView1.Items(99).Tag, Lines(198) & ";" & Lines(199))
            Assert.StartsWith("Fertig, 100 Sender exportiert", Messages(0))
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnAGroupSelectsItsFirstChannel()
        Using f = ShowMain()
            ' Three channels each: ListView1 holds News1 to News3, then Sport1 to Sport3.
            Open(f, Playlist(3, "News", "Sport"))
            f.ListView2.Items(1).Selected = True
            ' The handler is private, so it is called by reflection with a left click; choosing
            ' the group Sport must select Sport1 alone, that group's first channel at index 3.
            CallPrivate(f, "ListView2_MouseClick", f.ListView2, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.Equal({"Sport1"}, f.ListView1.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteGroupsKeepSelectedGroupsAndDeleteChannels()
        Using f = ShowMain()
            ' Two channels in each of four groups, eight in all.
            Open(f, Playlist(2, "News", "Sport", "Kids", "Film"))
            f.ListView2.Items(0).Selected = True
            ' Deleting the selected group News also removes News1 and News2.
            f.GruppeLöschenToolStripMenuItem.PerformClick()
            Assert.Equal({"Sport", "Kids", "Film"}, Column(f.ListView2, 1))
            Assert.Equal({"Sport1", "Sport2", "Kids1", "Kids2", "Film1", "Film2"}, Column(f.ListView1, 1))

            f.ListView2.Items(0).Selected = True
            f.ListView2.Items(2).Selected = True
            ' Keeping Sport and Film deletes the unselected Kids and its two channels, leaving
            ' four.
            f.NichtMarkierteLöschenToolStripMenuItem.PerformClick()
            Assert.Equal({"Sport", "Film"}, Column(f.ListView2, 1))
            Assert.Equal({"Sport1", "Sport2", "Film1", "Film2"}, Column(f.ListView1, 1))

            ' A name starting with ### marks a channel that the delete keeps even when it is
            ' selected.
            f.ListView1.Items(0).SubItems(1).Text = "### Sport1"
            For Each lvi As ListViewItem In f.ListView1.Items
                ' Selects ### Sport1, Sport2 and Film1; after Yes only Sport2 and Film1 go, so ###
                ' Sport1 and Film2 remain.
                lvi.Selected = lvi.Index < 3
            Next
            Answer("Yes")
            f.EintragLöschenToolStripMenuItem.PerformClick()
            Assert.Equal({"### Sport1", "Film2"}, Column(f.ListView1, 1))
            Assert.Equal("markierte Einträge löschen?", Messages(0))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheGroupToDocumentsAndRefusesAPathOutside()
        ' The group Sport HD is written as Sport_HD.m3u in Documents; deleting it first keeps a
        ' file from an earlier run from passing the test.
        Dim Target As String = IO.Path.Combine(Documents, "Sport_HD.m3u")
        IO.File.Delete(Target)
        Using f = ShowMain()
            Open(f, Playlist(120, "Sport HD", "News", "../../Fremd", "Film/Serien"))
            f.ListView2.Items(0).Selected = True
            ' One answer is enough: the export asks for no path and only shows its closing
            ' message.
            Answer("OK")
            f.GruppeExportierenToolStripMenuItem.PerformClick()
            Dim Bytes = IO.File.ReadAllBytes(Target)
            Assert.Equal(New Byte() {&HEF, &HBB, &HBF}, Bytes.Take(3).ToArray())
            Dim Lines = IO.File.ReadAllLines(Target)
            ' 120 channels in the group, 100 exported in trial, two lines each.
            Assert.Equal(200, Lines.Length)
            Assert.Equal("http://stream/Sport HD100", Lines(199))
            Assert.StartsWith("Fertig, 100 Sender exportiert", Messages(0))

            f.ListView2.Items(0).Selected = False
            ' A group named ../../Fremd would lead the file out of Documents; the export must show
            ' the error and write nothing there.
            f.ListView2.Items(2).Selected = True
            Answer("OK")
            f.GruppeExportierenToolStripMenuItem.PerformClick()
            Assert.Equal({"Es ist ein Fehler aufgetreten"}, Messages)
            Assert.False(IO.File.Exists(IO.Path.Combine(Documents, "../../Fremd.m3u")))

            ' No folder Film in Documents: the writer fails, and the editor is not left blocked.
            f.ListView2.Items(2).Selected = False
            f.ListView2.Items(3).Selected = True
            Answer("OK")
            f.GruppeExportierenToolStripMenuItem.PerformClick()
            Assert.Equal({"Es ist ein Fehler aufgetreten"}, Messages)
            ' ImportRunning must be cleared after the failed write, because a set flag also stops
            ' the window from closing, as the close test shows.
            Assert.False(f.ImportRunning)
        End Using
    End Sub

    <Fact>
    Public Sub SchemeIsAppliedStoredAndUsedAtTheNextStart()
        Using f = ShowMain()
            ' Choosing Hell recolours at once and stores ColorMode=0 in system.ini.
            f.HellToolStripMenuItem.PerformClick()
            Assert.Equal(LightFormColor, f.BackColor)
            Assert.Equal(LightListView1BackColor, f.ListView1.BackColor)
            Assert.Contains("ColorMode=0", IO.File.ReadAllLines(IniPath))
        End Using
        ' A new FrmMain made without ShowMain keeps the stored system.ini, so it must start light
        ' with Hell checked; Dunkel then stores 1.
        Using f = New FrmMain
            f.Show()
            Assert.True(f.HellToolStripMenuItem.Checked)
            Assert.Equal(LightFormColor, f.BackColor)
            f.DunkelToolStripMenuItem.PerformClick()
            Assert.Equal(DarkFormColor, f.BackColor)
            Assert.Contains("ColorMode=1", IO.File.ReadAllLines(IniPath))
        End Using
    End Sub

    <Fact>
    Public Sub CloseAsksStoresTheBoundsAndIsRefusedDuringAnImport()
        ' The Settings section is given so that the file can be compared line for line at the end.
        Dim f = ShowMain("[Settings]" & vbCrLf & "ColorMode=1")
        f.ImportRunning = True
        ' No answers queued: any dialog would be recorded and closed, so an empty Messages shows
        ' that closing during an import asks nothing.
        Answer()
        f.BeendenToolStripMenuItem1.PerformClick()
        Assert.True(f.Visible)
        Assert.Empty(Messages)
        f.ImportRunning = False

        ' This location is never stored, because No keeps the window open.
        f.Location = New Point(40, 30)
        Answer("No")
        f.BeendenToolStripMenuItem1.PerformClick()
        Assert.True(f.Visible)
        Assert.Equal({"Soll Programm beendet werden?"}, Messages)
        f.Location = New Point(50, 60)
        f.Size = New Size(900, 400)
        Answer("Yes")
        ' The toolbar button closes the same way as the menu item; Yes stores the bounds of that
        ' moment, not the earlier 40, 30.
        f.ToolStripButton5.PerformClick()
        Assert.False(f.Visible)
        Dim Ini = IO.File.ReadAllLines(IniPath)
        ' The existing section stays first and [FrmMain] is added after it, with Left, Top, Width
        ' and Height in that order.
        Assert.Equal({"[Settings]", "ColorMode=1", "[FrmMain]", "Left=50", "Top=60", "Width=900", "Height=400"}, Ini)

        Using g = New FrmMain
            g.Show()
            ' A new window takes the stored bounds from system.ini.
            Assert.Equal(New Rectangle(50, 60, 900, 400), g.Bounds)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Using f = ShowMain()
            Answer("OK")
            f.ToolStripMenuItem1.PerformClick()
            Assert.Equal({"Version: " & GetType(FrmMain).Assembly.GetName.Version.ToString}, Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ResizeSharesTheListWidth()
        Using f = ShowMain()
            f.Width = 1000
            ' Column 0 is hidden and the list width less 25 is split 30, 15 and 55 percent: a list
            ' 1025 wide leaves 1000, giving 0, 300, 150 and 550.
            Dim Rest1 As Integer = f.ListView1.Width - 25
            Assert.Equal({0, CInt(Rest1 * 0.3), CInt(Rest1 * 0.15), CInt(Rest1 * 0.55)}, f.ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Width))
        End Using
    End Sub

    <Fact>
    Public Sub DragAndDropMovesChannelsAndSaveKeepsTheOrder()
        Dim Target As String = IO.Path.GetTempFileName() & ".m3u"
        Using f = ShowMain()
            Open(f, Playlist(2, "News", "Sport"))
            Dim lv = f.ListView1
            ' The list is News1, News2, Sport1, Sport2, so indexes 2 and 3 are the Sport channels.
            lv.Items(2).Selected = True
            lv.Items(3).Selected = True
            ' Each call builds fresh event data in screen coordinates, 5 and 2 pixels into item 0,
            ' which is its upper half, so the mark goes before item 0.
            Dim Drag = Function()
                           Dim r As Rectangle = lv.Items(0).Bounds
                           Dim p As Point = lv.PointToScreen(New Point(r.Left + 5, r.Top + 2))
                           Return New DragEventArgs(New DataObject(lv.SelectedItems), 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move)
                       End Function
            CallPrivate(f, "ListView1_DragOver", lv, Drag())
            Assert.Equal(0, lv.InsertionMark.Index)
            ' Dropping before item 0 moves both selected channels to the top, keeping their order.
            CallPrivate(f, "ListView1_DragDrop", lv, Drag())
            Assert.Equal({"Sport1", "Sport2", "News1", "News2"}, Column(lv, 1))
            Assert.Equal("http://stream/Sport1", lv.Items(0).SubItems(3).Text)
            Assert.Equal(-1, lv.InsertionMark.Index)

            CallPrivate(f, "ListView1_DragOver", lv, Drag())
            ' Leaving clears the mark, so the following drop finds none and changes nothing.
            CallPrivate(f, "ListView1_DragLeave", lv, EventArgs.Empty)
            CallPrivate(f, "ListView1_DragDrop", lv, Drag())
            Assert.Equal({"Sport1", "Sport2", "News1", "News2"}, Column(lv, 1))

            Answer(Target, "OK")
            ' Saving writes the URLs in the list's new order.
            f.Save_File()
            Assert.Equal({"http://stream/Sport1", "http://stream/Sport2", "http://stream/News1", "http://stream/News2"}, IO.File.ReadAllLines(Target).Where(Function(l) l.StartsWith("http")))
        End Using
    End Sub

    <Fact>
    Public Sub APlaylistGivenOnTheCommandLineIsOpenedOnceShown()
        Dim Name As String = Playlist(2, "News")
        Dim CommandLine = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The command line is a non-public property of the application object, set by reflection
        ' to a switch and the playlist path.
        CommandLine.SetValue(Global.M3U.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)({"-x", Name}))
        Try
            ' OK answers the message shown once the list has been read.
            Answer("OK")
            Using f = ShowMain()
                Assert.Equal(Name, f.LoadedFileName)
                Assert.Equal({"News1", "News2"}, Column(f.ListView1, 1))
                Assert.Equal({"News"}, Column(f.ListView2, 1))
                Assert.False(f.Button1.Enabled)
            End Using
        Finally
            ' Resetting it keeps later windows in other tests from opening the playlist again.
            CommandLine.SetValue(Global.M3U.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)({}))
        End Try
    End Sub
End Class
