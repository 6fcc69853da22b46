' Loads M3U playlists into ListView1, one row per #EXTINF entry (hidden counter, channel name,
' group, stream line), and collects the distinct group names into ListView2. From there the user
' can delete entries or groups, keep only the selected groups, jump to a group's first entry, and
' write the whole list or one group back out as .m3u. Each row's Tag holds the raw #EXTINF line
' and its stream line joined by ";", and both writers split it again. ImportRunning acts as a busy
' flag that long operations check and that blocks closing, while Button1 sets CancelRunning, which
' the import loop sees because of the Application.DoEvents calls inside it. The key check in
' FrmMain_Load sets Trial, which caps saves and exports at 100 entries.
Imports System.IO
Imports System.ComponentModel

Public Class FrmMain
    ''' <summary>
    ''' Set only by Button1_Click. The import loops test it after adding an entry and stop early.
    ''' Open_File and FrmMain_Shown reset it once reading ends, so the next import is not cancelled
    ''' at once.
    ''' </summary>
    Public CancelRunning As Boolean = False
    ''' <summary>
    ''' Entry counter for the current import, reset to 0 at each read; its value before the
    ''' increment becomes the hidden ID column text. VB names ignore case, so inside event handlers
    ''' the parameter named sender hides this field.
    ''' </summary>
    Public Sender As Integer = 0
    ''' <summary>
    ''' Counts the group rows GroupAdd adds during an import and is passed to it as the SID. It is
    ''' reset at each read even when the existing rows are kept.
    ''' </summary>
    Public Gruppen As Integer = 0

    ''' <summary>
    ''' Filled either from the command line (CommandLineParameter, before the form is shown) or by
    ''' Open_File; FrmMain_Shown imports it only when it is non-empty.
    ''' </summary>
    Public LoadedFileName As String = ""
    ''' <summary>
    ''' Busy flag. It is set during imports, group deletes, group exports and "keep selected"; while
    ''' it is True, FrmMain_FormClosing refuses to close and the menu actions return at once.
    ''' </summary>
    Public ImportRunning As Boolean = False


    ''' <summary>
    ''' Reads the whole file into memory with ReadAllLines and walks it by index, treating the line
    ''' after each #EXTINF line as its stream line. Unlike Read_File, it neither asks about nor
    ''' clears the existing lists.
    ''' </summary>
    Private Sub Read_File2(ByVal MyFileName As String)
        Dim ChannelName As String = ""
        Dim GroupName As String = ""
        Dim StreamLine As String = ""

        Dim PosTvgName As Long = 0
        Dim PosTvgLogo As Long = 0
        Dim PosGroupTitle As Long = 0
        Dim s As String
        Dim strCmdline As String = ""
        Dim l As Long = 0


        ImportRunning = True
        ToolStripStatusLabel1.Text = 0
        Gruppen = 0
        Sender = 0
        Dim linesm3u As String() = IO.File.ReadAllLines(MyFileName)
        For l = 0 To UBound(linesm3u)
            Button1.Select()
            If InStr(linesm3u(l), "#EXTINF:") > 0 Then
                ' Only the text before the first comma is searched for attributes; the display
                ' title after the comma is never read.
                s = Split(linesm3u(l), ",")(0)
                If InStr(s, "tvg-name=") > 0 Then
                    PosTvgName = InStr(s, "tvg-name=")
                End If
                If InStr(s, "tvg-logo=") > 0 Then
                    PosTvgLogo = InStr(s, "tvg-logo=")
                End If
                If InStr(s, "group-title=") > 0 Then
                    PosGroupTitle = InStr(s, "group-title=")
                End If

                If PosTvgLogo >= PosTvgName And PosTvgLogo > 0 And PosTvgName > 0 Then
                    ' The name is cut from "tvg-name=" up to "tvg-logo=", so it is found only when
                    ' tvg-logo comes after it. Example: tvg-name="ARD" tvg-logo=... gives the
                    ' piece tvg-name="ARD" plus a space, and dropping the key, trimming and
                    ' removing quotes leaves ARD.
                    ChannelName = Replace(Trim$(Replace(Mid(s, PosTvgName, PosTvgLogo - PosTvgName), "tvg-name=", "")), ControlChars.Quote, "")
                End If
                If PosGroupTitle > 0 Then
                    ' Takes everything from "group-title=" up to, but not including, the last
                    ' character of s. Example: s ending group-title="News" gives
                    ' group-title="News, and after the key and the quotes are removed this leaves
                    ' News. Any attribute that follows group-title stays inside the name.
                    GroupName = Replace(Replace(Mid(s, PosGroupTitle, Len(s) - PosGroupTitle), "group-title=", ""), ControlChars.Quote, "")
                End If
                ' The line after #EXTINF is taken as the stream line, whatever it contains.
                StreamLine = linesm3u(l + 1)

                ListView1.SuspendLayout()
                Dim lvi = ListView1.Items.Add(Sender)
                lvi.SubItems.Add(ChannelName)
                lvi.SubItems.Add(GroupName)
                lvi.SubItems.Add(StreamLine)
                lvi.Tag = strCmdline + ";" + StreamLine
                Sender += 1
                ' Besides moving the bar, this refreshes the count label and runs DoEvents every
                ' fourth row, which is how a Button1 click gets through to CancelRunning.
                ProgressBarValue()
                ListView1.ResumeLayout()
                ' Entries without a group-title add no row to ListView2.
                If GroupName <> "" Then
                    GroupAdd(GroupName, Gruppen)
                End If
            End If
            If CancelRunning = True Then
                Exit For
            End If
        Next


        ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum

        ImportRunning = False

        MsgBox("Senderliste eingelesen", MsgBoxStyle.OkOnly, Application.ProductName)
    End Sub

    ''' <summary>
    ''' Streams the file with a StreamReader, one entry per #EXTINF line plus the following line. It
    ''' is the reader used by both Open_File and FrmMain_Shown.
    ''' </summary>
    Private Sub Read_File(ByVal MyFileName As String)

        Dim objReader As New IO.StreamReader(MyFileName)


        Dim ChannelName As String = ""
        Dim GroupName As String = ""
        Dim StreamLine As String = ""

        Dim PosTvgName As Long = 0
        Dim PosTvgLogo As Long = 0
        Dim PosGroupTitle As Long = 0
        Dim s As String
        Dim strCmdline As String = ""

        ImportRunning = True
        If ListView1.Items.Count > 0 Then
            ' Only Yes clears both lists. Otherwise the new entries are appended after the old
            ' ones, and since Sender restarts at 0 their IDs repeat.
            Select Case MessageBox.Show(Me, "akuelle Liste gelöscht werden", PKtName, MessageBoxButtons.YesNo)
                Case DialogResult.Yes
                    ListView1.Items.Clear()
                    ListView2.Items.Clear()
            End Select
        End If
        ToolStripStatusLabel1.Text = ListView1.Items.Count

        ' Lets the dialog close and the form repaint before the blocking read starts.
        Application.DoEvents()
        Gruppen = 0
        Sender = 0

        ' Lines that are not #EXTINF (the header, comments) are read and skipped. Stream lines
        ' never reach this test, because they are taken by the extra ReadLine below.
        Do

            Button1.Select()
            strCmdline = objReader.ReadLine

            If strCmdline IsNot Nothing Then
                ' Reset per line, so an entry that lacks an attribute gets an empty name or group
                ' instead of the previous entry's value.
                PosTvgName = 0
                PosTvgLogo = 0
                PosGroupTitle = 0
                ChannelName = ""
                GroupName = ""

                If InStr(strCmdline, "#EXTINF:") > 0 Then
                    s = Split(strCmdline, ",")(0)
                    If InStr(s, "tvg-name=") > 0 Then
                        PosTvgName = InStr(s, "tvg-name=")
                    End If
                    If InStr(s, "tvg-logo=") > 0 Then
                        PosTvgLogo = InStr(s, "tvg-logo=")
                    End If
                    If InStr(s, "group-title=") > 0 Then
                        PosGroupTitle = InStr(s, "group-title=")
                    End If


                    If PosTvgLogo >= PosTvgName And PosTvgLogo > 0 And PosTvgName > 0 Then
                        ChannelName = Replace(Trim$(Replace(Mid(s, PosTvgName, PosTvgLogo - PosTvgName), "tvg-name=", "")), ControlChars.Quote, "")
                    End If
                    If PosGroupTitle > 0 Then
                        GroupName = Replace(Replace(Mid(s, PosGroupTitle, Len(s) - PosGroupTitle), "group-title=", ""), ControlChars.Quote, "")
                    End If
                    ' Consumes the stream line so the next loop pass starts at the following
                    ' entry. At end of file ReadLine returns Nothing, which concatenates as empty
                    ' text in the Tag.
                    StreamLine = objReader.ReadLine
                    ListView1.SuspendLayout()
                    Dim lvi = ListView1.Items.Add(Sender)
                    lvi.SubItems.Add(ChannelName)
                    lvi.SubItems.Add(GroupName)
                    lvi.SubItems.Add(StreamLine)
                    ' Save_File and ExportGroup split this on ";" and write only parts 0 and 1
                    ' back out.
                    lvi.Tag = strCmdline + ";" + StreamLine
                    Sender += 1
                    ProgressBarValue()

                    ListView1.ResumeLayout()
                    If GroupName <> "" Then
                        GroupAdd(GroupName, Gruppen)
                    End If
                    ' Cancel is tested only after an entry has been added, never on skipped lines.
                    If CancelRunning = True Then
                        Exit Do
                    End If
                End If
            End If
        Loop While strCmdline IsNot Nothing
        objReader.Close()


        ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum

        ImportRunning = False
        MsgBox("Senderliste eingelesen", MsgBoxStyle.OkOnly, Application.ProductName)


    End Sub


    ''' <summary>
    ''' Writes the rows whose group column equals MyValue exactly to a file named after the group,
    ''' with spaces replaced by "_", in the user's Documents folder. The writer uses UTF-8.
    ''' </summary>
    Private Sub ExportGroup(ByVal MyValue As String)

        ' The file name is concatenated straight onto MyBaseDir, so the group name decides the
        ' final path.
        Dim MyBaseDir As String = AddBackslash(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "\"c)
        Dim MyFileName As String = MyBaseDir + Replace(MyValue, " ", "_") + ".m3u"
        Dim Result As Boolean
        Dim Lines As Long

        ' Rejects group names that would resolve outside Documents. Example: a group named ..\x
        ' gives Documents\..\x.m3u, which GetFullPath turns into the parent folder, so no file is
        ' written.
        If Not IsInsideFolder(MyBaseDir, MyFileName) Then
            MsgBox("Es ist ein Fehler aufgetreten", MsgBoxStyle.OkOnly, Application.ProductName)
            Exit Sub
        End If

        ' The writer below opens in append mode, so an existing file must be deleted first or its
        ' old entries would stay in front of the new ones.
        If File_Exist(MyFileName) Then
            Result = File_Delete(MyFileName)
        Else
            Result = True
        End If
        If Result = False Then
            MsgBox("Es ist ein Fehler aufgetreten", MsgBoxStyle.OkOnly, Application.ProductName)
            Exit Sub
        End If
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
        Dim lineMyFile() As String
        Dim objWriter As New System.IO.StreamWriter(MyFileName, True, System.Text.Encoding.UTF8)
        For Each lvi As ListViewItem In ListView1.Items
            If lvi.SubItems(2).Text = MyValue Then
                lineMyFile = Split(lvi.Tag, ";")

                objWriter.WriteLine(lineMyFile(0))
                ' UBound is 0 when the Tag held no ";", and then only the #EXTINF line is written.
                If UBound(lineMyFile) > 0 Then
                    objWriter.WriteLine(lineMyFile(1))
                End If

                Lines = Lines + 1
                ' Lines counts entries, not written text lines; in trial mode the 100th entry is
                ' the last one written.
                If Trial = True Then
                    If Lines >= 100 Then Exit For

                End If
                ProgressBarValueExport()
            End If
        Next
        objWriter.Close()
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Maximum
        MsgBox("Fertig, " & Lines & " Sender exportiert in " & vbNewLine & MyFileName, MsgBoxStyle.OkOnly, Application.ProductName)
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
    End Sub


    ''' <summary>
    ''' Resolves both paths with GetFullPath, which removes "." and ".." parts, then tests whether
    ''' the file path starts with the folder path, ignoring case.
    ''' </summary>
    Private Function IsInsideFolder(ByVal BaseDir As String, ByVal FileName As String) As Boolean
        Dim FullBase As String = Path.GetFullPath(BaseDir)
        ' The trailing separator stops a sibling folder from matching. Without it, C:\Docs2\a.m3u
        ' would pass for base C:\Docs, but with base C:\Docs\ it fails.
        If Not FullBase.EndsWith(Path.DirectorySeparatorChar) Then
            FullBase = FullBase + Path.DirectorySeparatorChar
        End If
        Dim FullFile As String = Path.GetFullPath(FileName)
        Return FullFile.StartsWith(FullBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Removes every row in ListView1 whose group column equals one of the names in MyValue. The
    ''' names are separated by ";", and empty or blank input does nothing.
    ''' </summary>
    Private Sub RemoveItems(ByVal MyValue As String)
        If Trim$(MyValue) = "" Then Exit Sub
        Dim lvi As ListViewItem
        Dim a() As String


        a = Split(MyValue, ";")

        ' A copy is walked: under Mono, removing from the list while walking it skips the next item.
        For Each lvi In New ArrayList(ListView1.Items)
            Dim s2 As String = lvi.SubItems(2).Text

            For i = 0 To UBound(a)
                If s2 = a(i) Then
                    lvi.Remove()
                    Exit For
                End If
            Next

            ' Runs after every row visited, removed or not; the label and DoEvents fire whenever
            ' the remaining count is a multiple of 4.
            If ListView1.Items.Count Mod 4 = 0 Then
                ToolStripStatusLabel1.Text = ListView1.Items.Count
                Application.DoEvents()
            End If

        Next
        ToolStripStatusLabel1.Text = ListView1.Items.Count
    End Sub

    ''' <summary>
    ''' The inverse of RemoveItems: rows whose group is in the ";" list are kept and all others,
    ''' including rows with an empty group, are removed. Blank input returns before anything is
    ''' removed.
    ''' </summary>
    Private Sub RemoveItemsInVers(ByVal MyValue As String)
        If Trim$(MyValue) = "" Then Exit Sub
        Dim lvi As ListViewItem
        Dim a() As String


        a = Split(MyValue, ";")

        ' A copy is walked: under Mono, removing from the list while walking it skips the next item.
        For Each lvi In New ArrayList(ListView1.Items)
            Dim s2 As String = lvi.SubItems(2).Text
            Dim Found As Boolean = False
            For i = 0 To UBound(a)
                If s2 = a(i) Then
                    Found = True
                    Exit For
                End If
            Next
            If Found = False Then
                lvi.Remove()
            End If
            If ListView1.Items.Count Mod 4 = 0 Then
                ToolStripStatusLabel1.Text = ListView1.Items.Count
                Application.DoEvents()
            End If
            ' Called per row visited, so the bar cycles once per row; it also updates the count
            ' label.
            ProgressBarValue()

        Next

        ToolStripStatusLabel1.Text = ListView1.Items.Count
    End Sub

    ''' <summary>
    ''' Removes the group's channel rows from ListView1 first, then the group's own row from
    ''' ListView2. A name containing ";" is split by RemoveItems into several names.
    ''' </summary>
    Private Sub RemoveGroup(ByVal MyValue As String)

        If Trim$(MyValue) = "" Then Exit Sub
        RemoveItems(MyValue)
        Application.DoEvents()
        Try
            ' Any exception in this pass over ListView2 is caught and discarded, and the method
            ' goes on to refresh the label.
            For Each lvi1 As ListViewItem In ListView2.Items
                Dim s2 As String = lvi1.SubItems(1).Text
                If s2 = MyValue Then
                    lvi1.Remove()

                    ' The status label shows the ListView1 count even though rows are removed from
                    ' ListView2 here.
                    If ListView1.Items.Count Mod 4 = 0 Then
                        ToolStripStatusLabel1.Text = ListView1.Items.Count
                        Application.DoEvents()
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Application.DoEvents()

        ToolStripStatusLabel1.Text = ListView1.Items.Count

    End Sub

    ''' <summary>
    ''' Adds MyValue as a row in ListView2 unless a row with that exact name exists. The scan always
    ''' visits every row, so an import costs entries times groups comparisons.
    ''' </summary>
    Private Sub GroupAdd(ByVal MyValue As String, ByVal SID As Integer)
        Dim Found As Boolean = False
        ListView2.SuspendLayout()

        ' The whole name is compared, as RemoveItems and JumpTo compare it, so "Sport" is not
        ' taken for "Sport HD".
        For Each lvi1 As ListViewItem In ListView2.Items
            If lvi1.SubItems(1).Text = MyValue Then Found = True
        Next
        If Found = False Then
            ' SID goes in the hidden column and the group name in column 1. Gruppen counts
            ' the rows added.
            Dim lvi = ListView2.Items.Add(SID)
            lvi.SubItems.Add(MyValue)
            Application.DoEvents()
            Gruppen = Gruppen + 1
        End If
        ListView2.ResumeLayout()
    End Sub


    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        ' While a long operation runs, closing is refused without a prompt.
        If ImportRunning = True Then

            e.Cancel = True
            Exit Sub
        End If
        ' The geometry below is written whether the user answers Yes or No.
        If MsgBox("Soll Programm beendet werden?", MsgBoxStyle.YesNo, Application.ProductName) = MsgBoxResult.No Then
            e.Cancel = True
        End If

        ' Read back in FrmMain_Load; an empty Left there means the form starts centred.
        Write_INI(Me.Name, "Left", Location.X)
        Write_INI(Me.Name, "Top", Location.Y)
        Write_INI(Me.Name, "Width", Width)
        Write_INI(Me.Name, "Height", Height)
    End Sub

    Private Sub FrmMain_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested

    End Sub


    Private Sub FrmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only plain Ctrl+F9 matches, because Modifiers must equal Control exactly. It copies the
        ' drive serial shown in lblSerial. KeyPreview, set in FrmMain_Load, lets the form see the
        ' key before the focused control does.
        If e.KeyCode = Keys.F9 AndAlso e.Modifiers = Keys.Control Then
            My.Computer.Clipboard.SetText(lblSerial.Text)
            e.Handled = True

        End If
    End Sub


    ''' <summary>
    ''' Keeps the ID column hidden and splits the rest of the width 30/15/55 among Name, Group and
    ''' Channel. The guard skips calls made before FrmMain_Load has created the columns.
    ''' </summary>
    Public Sub ResizeListview()
        If ListView1.Columns.Count > 0 Then
            Dim Rest1 As Integer
            ' Example: a width of 1025 gives Rest1 1000 and columns of 300, 150 and 550 pixels.
            Rest1 = ListView1.Width - 25
            ListView1.Columns(0).Width = 0
            ListView1.Columns(1).Width = (Rest1 / 100) * 30
            ListView1.Columns(2).Width = (Rest1 / 100) * 15
            ListView1.Columns(3).Width = (Rest1 / 100) * 55

        End If
    End Sub


    ''' <summary>
    ''' The order matters. CommandLineParameter must run before FrmMain_Shown, the INI file names
    ''' must be set before the first Get_InI, and secretPhase needs HDDSerial before the key check.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Rest1 As Integer = 0
        Dim RestPro As Integer = 0


        PKtName = "M3U-Editor"
        Me.Text = PKtName
        CommandLineParameter()
        ' The serial read from drive C: becomes part of the validation phrase below and is shown
        ' in lblSerial.
        HDDSerial = GetDriveSerialNumber("c:")
        lblSerial.Text = HDDSerial
        secretPhase = "SECRET-PHASE-PLACEHOLDER-" + HDDSerial
        ' All three INI names point to the same system.ini next to the executable.
        IniFileNameUser = Application.StartupPath + "\system.ini"
        IniFileName = Application.StartupPath + "\system.ini"
        MasterIniFileName = Application.StartupPath + "\system.ini"


        ' Key stored by SeriennummerEingebenToolStripMenuItem_Click. A key that passes SKGL
        ' validation clears Trial and disables both registration menu items.
        Dim pKeyR As String = ReadRegistryValue("ProductKey")

        If TypeOf ToolStrip1.Renderer Is ToolStripProfessionalRenderer Then
            DirectCast(ToolStrip1.Renderer, ToolStripProfessionalRenderer).RoundedEdges = False
        End If


        Dim T As New SKGL.Validate
        T.secretPhase = secretPhase
        T.Key = pKeyR

        If T.IsValid Then
            Trial = False

            Me.Text = PKtName
            ToolStripProgressBar1.Minimum = 1
            ToolStripProgressBar1.Maximum = 100
            ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
            ToolStripStatusLabel2.Text = pKeyR
            RegistrierenToolStripMenuItem.Enabled = False
            SeriennummerEingebenToolStripMenuItem.Enabled = False
        Else
            Me.Text = Me.Text + " (Trial)"
            Trial = True
            ToolStripProgressBar1.Minimum = 1
            ToolStripProgressBar1.Maximum = 20
            ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
            ToolStripStatusLabel2.Text = "Unregistriert"
        End If

        ' A missing setting yields "1", which checks DunkelToolStripMenuItem; 0 checks
        ' HellToolStripMenuItem.
        ColorModus = Val(Get_InI("Settings", "ColorMode", "1"))

        HellToolStripMenuItem.Checked = (ColorModus = 0)
        DunkelToolStripMenuItem.Checked = (ColorModus = 1)

        SetMyFormColors(Me, "")
        ToolStripStatusLabel1.Text = "0"
        Rest1 = ListView1.Width - 25
        ' Clear removes columns as well as items, so the columns exist only after these lines.
        ' ResizeListview later rescales them.
        ListView1.Clear()
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        With ListView1.Columns
            .Add("ID", 0)
            .Add("Name", CInt(Rest1 / 100 * 30))
            .Add("Gruppe", CInt(Rest1 / 100 * 15))
            .Add("Channel", CInt(Rest1 / 100 * 55))
        End With

        Rest1 = ListView2.Width - 25
        ListView2.Clear()
        ListView2.View = View.Details
        ListView2.FullRowSelect = True
        RestPro = Rest1

        With ListView2.Columns
            ' The SID column is hidden at width 0, and the group column takes the whole remaining
            ' width.
            .Add("SID", 0)
            .Add("Gruppe", RestPro)

        End With
        ' The saved strings are converted implicitly to integers for the Point.
        If Get_InI(Me.Name, "Left", "") = "" Then
            StartPosition = FormStartPosition.CenterScreen
        Else
            StartPosition = FormStartPosition.Manual
            Location = New System.Drawing.Point(Get_InI(Me.Name, "Left", ""), Get_InI(Me.Name, "Top", ""))
        End If
        ' 1142 by 467 is used when nothing is saved yet.
        Width = Get_InI(Me.Name, "Width", 1142)
        Height = Get_InI(Me.Name, "Height", 467)


        ' The progress bar gets a third of the strip and label 1 gets 100 pixels. Example: a
        ' 900-pixel strip gives the bar 300 and label 2 900 - 300 - 120 = 480.
        RestPro = StatusStrip1.Width
        ToolStripProgressBar1.Width = RestPro / 3
        ToolStripStatusLabel1.Width = 100
        ToolStripStatusLabel2.Width = RestPro - (RestPro / 3) - 120

        ToolStripStatusLabel1.Text = "0"
        ' These lines set the range to 1..100 in both license states, replacing the values chosen
        ' above.
        ToolStripProgressBar1.Minimum = 1
        ToolStripProgressBar1.Maximum = 100
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
        KeyPreview = True
        ' Only ListView1 accepts drops, so ListView2 never raises DragEnter, DragOver or DragDrop.
        ListView1.AllowDrop = True
        ListView2.AllowDrop = False


    End Sub

    ''' <summary>
    ''' Takes the first selected group row and selects and scrolls to its first entry in ListView1.
    ''' It returns early when ListView1 is empty.
    ''' </summary>
    Private Sub ListView2_Click1(sender As Object, e As EventArgs)
        Dim MyValue1 As String
        If ListView1.Items.Count = 0 Then Exit Sub
        Dim i1 As Integer = ListView2.SelectedIndices(0)

        MyValue1 = ListView2.Items(i1).SubItems(1).Text

        JumpTo(MyValue1)
    End Sub

    Private Sub ListView2_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If ListView2.Items.Count > 0 Then
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip1.Show(MousePosition)
            End If
        End If


    End Sub


    ''' <summary>
    ''' Wraps rather than fills: in a 1..100 range, a value of 100 goes back to 1, so the bar shows
    ''' activity, not a fraction done. DoEvents runs only when the ListView1 count is a multiple of
    ''' 4.
    ''' </summary>
    Public Sub ProgressBarValue()

        If ToolStripProgressBar1.Value + 1 > ToolStripProgressBar1.Maximum Then
            ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
        Else
            ToolStripProgressBar1.Value = ToolStripProgressBar1.Value + 1
        End If
        ToolStripStatusLabel1.Text = ListView1.Items.Count
        If ListView1.Items.Count Mod 4 = 0 Then
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Same wrap as ProgressBarValue but without the label update or DoEvents, so the form is not
    ''' repainted during an export loop.
    ''' </summary>
    Public Sub ProgressBarValueExport()

        If ToolStripProgressBar1.Value + 1 > ToolStripProgressBar1.Maximum Then
            ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
        Else
            ToolStripProgressBar1.Value = ToolStripProgressBar1.Value + 1
        End If

    End Sub

    Private Sub ListView2_MouseLeave1(sender As Object, e As EventArgs)

    End Sub


    Private Sub ListView2_SelectedIndexChanged1(sender As Object, e As EventArgs)

    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub GruppeLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GruppeLöschenToolStripMenuItem.Click
        If ImportRunning = True Then Exit Sub
        Dim s As String
        ' Set around the loop so the form cannot close and other actions return while groups are
        ' removed.
        ImportRunning = True

        Cursor = Cursors.WaitCursor

        For Each lvi As ListViewItem In ListView2.SelectedItems
            s = lvi.SubItems(1).Text
            RemoveGroup(s)
            Application.DoEvents()
        Next
        Cursor = Cursors.Default
        ImportRunning = False
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
    Private Sub Open_File()
        If ImportRunning = True Then Exit Sub
        OpenFileDialog1.Filter = "gültige Dateien (*.m3u)|*.m3u"
        OpenFileDialog1.FilterIndex = 1
        ' Clearing FileName first makes a cancelled dialog leave it empty, so nothing is read.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()


        Dim MyFileName As String

        MyFileName = OpenFileDialog1.FileName

        ' Button1 is enabled only while Read_File runs, which makes it the cancel button for the
        ' import.
        If MyFileName <> "" Then
            LoadedFileName = MyFileName
            Button1.Enabled = True
            Read_File(MyFileName)
            Button1.Enabled = False
        End If
        CancelRunning = False
    End Sub

    ''' <summary>
    ''' Keeps an argument that names an existing .m3u file in LoadedFileName; FrmMain_Shown reads it.
    ''' </summary>
    Private Sub CommandLineParameter()
        For Each Arg As String In My.Application.CommandLineArgs
            If LCase(Path.GetExtension(Arg)) = ".m3u" AndAlso File_Exist(Arg) Then LoadedFileName = Arg
        Next
    End Sub

    Private Sub FrmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If LoadedFileName = "" Then Exit Sub
        Button1.Enabled = True
        Read_File(LoadedFileName)
        Button1.Enabled = False
        CancelRunning = False
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Open_File()
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Save_File()
    End Sub

    ''' <summary>
    ''' Writes every row of ListView1 in display order, the #EXTINF line then the stream line. The
    ''' writer gets no encoding, so the StreamWriter default, UTF-8 without a byte order mark,
    ''' applies.
    ''' </summary>
    Public Sub Save_File()
        If ImportRunning = True Then Exit Sub
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        SaveFileDialog1.Filter = "m3u Datei (*.m3u*)|*.m3u"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True

        Dim MyFileName As String = ""
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            MyFileName = SaveFileDialog1.FileName
        End If

        ' A cancelled dialog leaves MyFileName empty.
        If MyFileName = "" Then Exit Sub


        Dim Lines As Integer
        Dim Result As Boolean

        ' Deleted first because the writer below opens the file in append mode.
        If File_Exist(MyFileName) Then
            Result = File_Delete(MyFileName)
        Else
            Result = True
        End If
        If Result = False Then
            MsgBox("Es ist ein Fehler aufgetreten", MsgBoxStyle.OkOnly, Application.ProductName)
            Exit Sub
        End If
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
        Dim lineMyFile() As String
        Dim i As Integer
        Dim objWriter As New System.IO.StreamWriter(MyFileName, True)
        For i = 0 To ListView1.Items.Count - 1
            lineMyFile = Split(ListView1.Items(i).Tag, ";")


            objWriter.WriteLine(lineMyFile(0))
            If UBound(lineMyFile) > 0 Then
                objWriter.WriteLine(lineMyFile(1))
            End If


            ' In trial mode the loop exits once 100 entries are written. Lines is the number
            ' shown below.
            Lines = Lines + 1
            If Trial = True Then
                If Lines >= 100 Then Exit For

            End If
            ProgressBarValueExport()
        Next
        objWriter.Close()
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Maximum
        MsgBox("Fertig, " & Lines & " Sender exportiert in " & vbNewLine & MyFileName, MsgBoxStyle.OkOnly, Application.ProductName)
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
    End Sub

    ''' <summary>
    ''' Exports each selected group to its own file in Documents. An exception for one group shows a
    ''' message, and the loop continues with the next.
    ''' </summary>
    Private Sub GruppeExportierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GruppeExportierenToolStripMenuItem.Click
        If ImportRunning = True Then Exit Sub
        Dim s As String
        ImportRunning = True
        For Each lvi As ListViewItem In ListView2.SelectedItems
            s = lvi.SubItems(1).Text
            ' A group name that gives no valid file name ends in the same error message.
            Try
                ExportGroup(s)
            Catch ex As Exception
                MsgBox("Es ist ein Fehler aufgetreten", MsgBoxStyle.OkOnly, Application.ProductName)
            End Try
        Next
        ImportRunning = False
    End Sub
    ''' <summary>
    ''' Only raises the flag. The import loop sees it on the next entry after DoEvents has
    ''' dispatched this click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CancelRunning = True
    End Sub

    Private Sub ToolStripStatusLabel1_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel1.Click

    End Sub


    Private Sub ListView1_DragDrop1(sender As Object, e As DragEventArgs)
        LV_DragDrop(sender, e)
    End Sub

    Private Sub ListView1_DragEnter(sender As Object, e As DragEventArgs)
        LV_DragEnter(e)
    End Sub

    Private Sub ListView1_DragLeave1(sender As Object, e As EventArgs)
        LV_DragLeave(sender)
    End Sub

    Private Sub ListView1_DragOver1(sender As Object, e As DragEventArgs)
        LV_DragOver(sender, e)
    End Sub

    Private Sub ListView1_ItemDrag1(sender As Object, e As ItemDragEventArgs)
        LV_ItemDrag(sender)
    End Sub

    Private Sub ListView1_MouseClick1(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub ListView1_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If ListView1.Items.Count > 0 Then
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip2.Show(MousePosition)
            End If
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged1(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Removes the selected rows of ListView1, except rows whose name contains "###". ListView2 is
    ''' not updated, so a group row stays even after all its entries are gone.
    ''' </summary>
    Private Sub EintragLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EintragLöschenToolStripMenuItem.Click
        If ImportRunning = True Then Exit Sub

        If MsgBox("markierte Einträge löschen?", MsgBoxStyle.YesNo, Application.ProductName) = MsgBoxResult.No Then Exit Sub
        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        For Each lvi As ListViewItem In ListView1.SelectedItems
            If InStr(lvi.SubItems.Item(1).Text, "###") <= 0 Then
                lvi.Remove()
            End If

        Next
        ToolStripStatusLabel1.Text = ListView1.Items.Count
        Cursor = Cursors.Default
    End Sub

    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click

    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpeichernToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Save_File()
        Cursor = Cursors.Default
    End Sub

    Private Sub ÖffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ÖffnenToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Open_File()
        Cursor = Cursors.Default
    End Sub

    Private Sub BeendenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem1.Click
        Me.Close()
    End Sub

    Private Sub RegistrierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegistrierenToolStripMenuItem.Click
        Application.DoEvents()
        FrmSerienNummerAnfordern.Show()
    End Sub

    Private Sub SeriennummerEingebenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeriennummerEingebenToolStripMenuItem.Click
        ' Cancelling the box returns an empty string.
        Dim SerialNumber As String = InputBox("", PKtName)
        Dim T As New SKGL.Validate
        T.secretPhase = secretPhase
        T.Key = SerialNumber
        If T.IsValid Then

            ' A key that validates is stored under ProductKey, which FrmMain_Load reads at the next
            ' start. Cancelling the InputBox returns "", which ends up in the invalid-key message.
            CreateRegistryString("ProductKey", SerialNumber)
            Trial = False
            Me.Text = PKtName
            MsgBox("Vielen Dank für Ihren Kauf", MsgBoxStyle.Information, PKtName)
            ToolStripStatusLabel2.Text = SerialNumber
            RegistrierenToolStripMenuItem.Enabled = False
            SeriennummerEingebenToolStripMenuItem.Enabled = False
        Else
            MsgBox("Das ist kein gültiger Produktkey", MsgBoxStyle.Information, PKtName)
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the selected groups: unselected group rows are removed from ListView2, and
    ''' RemoveItemsInVers then drops every channel whose group is not among the selected ones.
    ''' Example: with groups A, B and C and only B selected, both lists keep B alone. With no group
    ''' selected, the name list stays empty and ListView1 is left unchanged.
    ''' </summary>
    Private Sub NichtMarkierteLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NichtMarkierteLöschenToolStripMenuItem.Click
        If ImportRunning = True Then Exit Sub
        ImportRunning = True
        Dim i As Integer
        Dim S As String

        Dim MyStringValue As String = ""
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' Walking backwards means removing row i does not shift the rows still to be visited.
        For i = ListView2.Items.Count - 1 To 0 Step -1
            If ListView2.Items(i).Selected = True Then
                S = ListView2.Items(i).SubItems(1).Text

                If MyStringValue = "" Then
                    MyStringValue = S
                Else
                    MyStringValue = MyStringValue & ";" & S

                End If

            Else
                ListView2.Items.Item(i).Remove()
            End If


        Next
        Application.DoEvents()
        RemoveItemsInVers(MyStringValue)

        Application.DoEvents()
        Cursor = Cursors.Default
        Application.DoEvents()
        ToolStripProgressBar1.Value = ToolStripProgressBar1.Minimum
        ImportRunning = False
    End Sub

    ''' <summary>
    ''' i counts the rows before the first match. Example: a match at index 3 leaves i = 3, and that
    ''' row is selected and scrolled into view. With no match, i equals Count and nothing is
    ''' scrolled. Earlier selections are not cleared.
    ''' </summary>
    Private Sub JumpTo(ByVal MyValue As String)
        Dim i As Integer = 0
        Dim lvi As ListViewItem
        For Each lvi In ListView1.Items
            If lvi.SubItems(2).Text = MyValue Then
                lvi.Selected = True

                Exit For

            Else
                i = i + 1
            End If
        Next

        If i < ListView1.Items.Count Then
            ListView1.Items(i).Selected = True
            ListView1.Items(i).EnsureVisible()
        End If

    End Sub

    Private Sub DateiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DateiToolStripMenuItem.Click

    End Sub

    Private Sub FrmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeListview()
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' ListView1 and ListView2 forward their drag events to the shared LV_ routines.
    ''' </summary>
    Private Sub ListView1_DragDrop(sender As Object, e As DragEventArgs) Handles ListView1.DragDrop
        LV_DragDrop(sender, e)
    End Sub

    Private Sub ListView1_DragEnter1(sender As Object, e As DragEventArgs) Handles ListView1.DragEnter
        LV_DragEnter(e)
    End Sub

    Private Sub ListView1_DragLeave(sender As Object, e As EventArgs) Handles ListView1.DragLeave
        LV_DragLeave(sender)
    End Sub

    Private Sub ListView1_DragOver(sender As Object, e As DragEventArgs) Handles ListView1.DragOver
        LV_DragOver(sender, e)
    End Sub

    Private Sub ListView1_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListView1.ItemDrag
        LV_ItemDrag(sender)
    End Sub

    Private Sub ListView1_MouseClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseClick

    End Sub

    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        If ListView1.Items.Count > 0 Then
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip2.Show(MousePosition)
            End If
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub ListView2_DragDrop(sender As Object, e As DragEventArgs) Handles ListView2.DragDrop
        LV_DragDrop(sender, e)
    End Sub
    Private Sub ListView2_DragEnter(sender As Object, e As DragEventArgs) Handles ListView2.DragEnter
        LV_DragEnter(e)
    End Sub

    Private Sub ListView2_DragLeave(sender As Object, e As EventArgs) Handles ListView2.DragLeave
        LV_DragLeave(sender)
    End Sub

    Private Sub ListView2_DragOver(sender As Object, e As DragEventArgs) Handles ListView2.DragOver
        LV_DragOver(sender, e)
    End Sub

    Private Sub ListView2_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListView2.ItemDrag
        LV_ItemDrag(sender)
    End Sub

    Private Sub ListView2_MouseClick(sender As Object, e As MouseEventArgs) Handles ListView2.MouseClick
        Dim MyValue1 As String
        If ListView1.Items.Count = 0 Then Exit Sub
        Dim i1 As Integer = ListView2.SelectedIndices(0)

        MyValue1 = ListView2.Items(i1).SubItems(1).Text

        JumpTo(MyValue1)
    End Sub

    Private Sub ListView2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView2.MouseDown
        If ListView2.Items.Count > 0 Then
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip1.Show(MousePosition)
            End If
        End If
    End Sub

    Private Sub ListView2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Stores the mode under Settings/ColorMode, which FrmMain_Load reads at the next start, and
    ''' recolors the form at once.
    ''' </summary>
    Private Sub HellToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HellToolStripMenuItem.Click
        Application.DoEvents()
        ColorModus = 0
        HellToolStripMenuItem.Checked = (ColorModus = 0)
        DunkelToolStripMenuItem.Checked = (ColorModus = 1)
        Write_INI("Settings", "ColorMode", ColorModus)
        SetMyFormColors(Me, "")
    End Sub

    Private Sub DunkelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DunkelToolStripMenuItem.Click
        Application.DoEvents()
        ColorModus = 1
        HellToolStripMenuItem.Checked = (ColorModus = 0)
        DunkelToolStripMenuItem.Checked = (ColorModus = 1)
        Write_INI("Settings", "ColorMode", ColorModus)
        SetMyFormColors(Me, "")
    End Sub

    ''' <summary>
    ''' Shows the version of the running assembly.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim MyVer As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        MessageBox.Show(Me, "Version: " + MyVer, PKtName)
    End Sub
End Class
