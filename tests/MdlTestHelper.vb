Imports System.Reflection

''' <summary>
''' Shows the main window as the program does and answers its dialogs.
''' </summary>
Public Module MdlTestHelper
    ''' <summary>Texts of the message boxes answered since the last Answer call.</summary>
    Public Messages As New List(Of String)
    Private Pending As New Queue(Of String)
    Private WithEvents Answerer As New Timer With {.Interval = 50}

    Public ReadOnly Property IniPath As String = IO.Path.Combine(Application.StartupPath, "system.ini")
    Public ReadOnly Property Documents As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

    ''' <summary>
    ''' Answers the next dialogs in turn: a message box by the button of that text; another dialog
    ''' (file dialog, InputBox) by typing the answer and accepting. Dialogs beyond them are closed.
    ''' </summary>
    Public Sub Answer(ParamArray Answers() As String)
        Messages.Clear()
        Pending = New Queue(Of String)(Answers)
        Answerer.Start()
    End Sub

    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim IsMessage As Boolean = f.GetType.Name = "MessageBoxForm"
            If IsMessage Then Messages.Add(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            If Pending.Count = 0 Then
                f.Close()
            ElseIf IsMessage Then
                Dim Text As String = Pending.Dequeue()
                f.Controls.OfType(Of Button).First(Function(b) b.Text = Text).PerformClick()
            Else
                f.Controls.Cast(Of Control).First(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList)).Text = Pending.Dequeue()
                CType(f.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub

    ''' <summary>Shows a new main window; Ini is the content of system.ini, Nothing for none.</summary>
    Public Function ShowMain(Optional Ini As String = Nothing) As M3U.FrmMain
        If Ini Is Nothing Then IO.File.Delete(IniPath) Else IO.File.WriteAllText(IniPath, Ini)
        Dim f As New M3U.FrmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function CallPrivate(f As Object, Name As String, ParamArray Args() As Object) As Object
        Return f.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Args)
    End Function

    ''' <summary>Writes a playlist of Count channels per group and returns its path.</summary>
    Public Function Playlist(Count As Integer, ParamArray Groups() As String) As String
        Dim Lines As New List(Of String) From {"#EXTM3U"}
        For Each G In Groups
            For i = 1 To Count
                Lines.Add("#EXTINF:-1 tvg-id=""" & G & i & """ tvg-name=""" & G & i & """ tvg-logo=""l.png"" group-title=""" & G & """," & G & i)
                Lines.Add("http://stream/" & G & i)
            Next
        Next
        Dim Name As String = IO.Path.GetTempFileName() & ".m3u"
        IO.File.WriteAllLines(Name, Lines)
        Return Name
    End Function

    ''' <summary>Opens the playlist through Datei > öffnen, answering the question on a non-empty list.</summary>
    Public Sub Open(f As M3U.FrmMain, FileName As String, Optional Replace As String = Nothing)
        If Replace Is Nothing Then Answer(FileName, "OK") Else Answer(FileName, Replace, "OK")
        f.ÖffnenToolStripMenuItem.PerformClick()
    End Sub

    Public Function Column(lv As ListView, Index As Integer) As String()
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(Index).Text).ToArray()
    End Function
End Module
