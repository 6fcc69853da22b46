''' <summary>
''' Reads and writes the plain INI file IniFileName: "[Section]" lines followed by "Key=Value" lines.
''' Section and key names are compared without regard to case.
''' </summary>
Public Module MdlIni

    ''' <summary>
    ''' Returns the value of Key in Section, or DefaultValue when the file, section or key is missing.
    ''' </summary>
    Public Function Get_InI(Section As String, Key As String, DefaultValue As String) As String
        Dim Lines As List(Of String) = ReadIni()
        Dim i As Integer = FindKey(Lines, Section, Key, 0)
        If i < 0 Then Return DefaultValue
        Return Trim(Mid(Lines(i), InStr(Lines(i), "=") + 1))
    End Function

    ''' <summary>
    ''' Sets Key in Section to Value, adding the section or key where they are missing.
    ''' </summary>
    Public Sub Write_INI(Section As String, Key As String, Value As String)
        Dim Lines As List(Of String) = ReadIni()
        Dim SectionEnd As Integer
        Dim i As Integer = FindKey(Lines, Section, Key, SectionEnd)
        If i >= 0 Then
            Lines(i) = Key & "=" & Value
        Else
            If SectionEnd < 0 Then
                Lines.Add("[" & Section & "]")
                SectionEnd = Lines.Count
            End If
            Lines.Insert(SectionEnd, Key & "=" & Value)
        End If
        IO.File.WriteAllLines(IniFileName, Lines)
    End Sub

    Private Function ReadIni() As List(Of String)
        If Not File_Exist(IniFileName) Then Return New List(Of String)
        Return New List(Of String)(IO.File.ReadAllLines(IniFileName))
    End Function

    ''' <summary>
    ''' Returns the index of Key's line in Section, or -1. SectionEnd is the index after the
    ''' section's last entry, or -1 when there is no such section.
    ''' </summary>
    Private Function FindKey(Lines As List(Of String), Section As String, Key As String, ByRef SectionEnd As Integer) As Integer
        Dim InSection As Boolean = False
        SectionEnd = -1
        For i = 0 To Lines.Count - 1
            Dim Line As String = Trim(Lines(i))
            If Left(Line, 1) = "[" Then
                InSection = StrComp(Line, "[" & Section & "]", CompareMethod.Text) = 0
                If InSection Then SectionEnd = i + 1
            ElseIf InSection AndAlso Line <> "" Then
                SectionEnd = i + 1
                If InStr(Line, "=") > 0 AndAlso StrComp(Trim(Left(Line, InStr(Line, "=") - 1)), Key, CompareMethod.Text) = 0 Then Return i
            End If
        Next
        Return -1
    End Function
End Module
