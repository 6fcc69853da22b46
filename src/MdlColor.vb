''' <summary>
''' Holds one shared light and dark color scheme for Windows Forms as public palette fields, and
''' applies it to forms and controls. ColorModus picks the palette. SetMyFormColors paints a form
''' and its direct child controls by exact type, and SetControlColors paints a single label, group
''' box or check box with a mode the caller passes in. The focus helpers switch a text box or rich
''' text box to the highlight colors and back to the plain text colors, so they work as pairs.
''' Palette fields and ColorModus are read on each call, so changing them affects only later calls,
''' not controls already painted.
''' </summary>
Public Module MdlColor

    ''' <summary>
    ''' A value of 0 selects the light scheme. Every other value selects the dark scheme everywhere
    ''' except SetControlColors, which recognises only 0 and 1.
    ''' </summary>
    Public ColorModus As Integer

    ''' <summary>
    ''' Dark palette. The Text pair goes to text boxes, rich text boxes and combo boxes; the
    ''' ListView1 pair goes to list views and list boxes; the Controls pair goes to labels, check
    ''' boxes and group boxes; the Button trio goes to buttons, including the flat border color.
    ''' </summary>
    Public DarkFormColor As Color = Color.DimGray
    Public DarkIconColor As Color = Color.DarkSalmon
    Public DarkListView1BackColor As Color = Color.Gray
    Public DarkListView1ForeColor As Color = Color.White
    Public DarkControlsBackColor As Color = Color.DimGray
    Public DarkControlsForeColor As Color = Color.White
    Public DarkTextBackColor As Color = Color.Gray
    Public DarkTextForeColor As Color = Color.White
    ''' <summary>
    ''' Only the set-focus helpers apply the highlight pair. The lost-focus helpers and
    ''' SetMyFormColors use the plain Text pair instead.
    ''' </summary>
    Public DarkHighLightTextBackColor As Color = Color.AntiqueWhite
    Public DarkHighLightTextForeColor As Color = Color.DimGray
    Public DarkButtonBackcolor As Color = Color.SteelBlue
    Public DarkButtonBorderColor As Color = Color.White
    Public DarkButtonForeColor As Color = Color.White

    ''' <summary>
    ''' Light palette. Its text and list back colors come from SystemColors, so they follow the
    ''' operating system's window colors rather than fixed values.
    ''' </summary>
    Public LightFormColor As Color = Color.Silver
    Public LightIconColor As Color = Color.DimGray
    Public LightListView1BackColor As Color = SystemColors.Window
    Public LightListView1ForeColor As Color = Color.DimGray
    Public LightControlsBackColor As Color = Color.Silver
    Public LightControlsForeColor As Color = Color.Black
    Public LightTextBackColor As Color = SystemColors.Window
    Public LightTextForeColor As Color = SystemColors.WindowText
    Public LightHighLightTextBackColor As Color = Color.AntiqueWhite
    Public LightHighLightTextForeColor As Color = Color.DimGray
    ''' <summary>
    ''' The button values match the dark palette's, so switching modes leaves buttons looking the
    ''' same.
    ''' </summary>
    Public LightButtonBackcolor As Color = Color.SteelBlue
    Public LightButtonBorderColor As Color = Color.White
    Public LightButtonForeColor As Color = Color.White

    ''' <summary>
    ''' Paints Frm itself, then each control in Frm.Controls. Only direct children are visited, so
    ''' controls inside a panel or group box keep their colors unless painted separately.
    ''' MyExcludeControls is a free-form string of names, for example "btnOk,lblInfo". Because of
    ''' the word boundaries, any separator that is not a letter, digit or underscore works.
    ''' </summary>
    Public Sub SetMyFormColors(Frm As Form, Optional MyExcludeControls As String = "")
        Dim bCtrl As Control
        Dim bSkip As Boolean

        If ColorModus = 0 Then
            Frm.BackColor = LightFormColor
        Else
            Frm.BackColor = DarkFormColor
        End If

        For Each bCtrl In Frm.Controls
            ' A control is skipped only if its whole name stands in the exclude list, so "Label1"
            ' is not skipped when the list holds only "Label10". A control without a name is never
            ' skipped.
            If Len(MyExcludeControls) > 0 Then
                ' Regex.Escape keeps characters in a name, such as a dot, from acting as pattern
                ' syntax.
                If bCtrl.Name <> "" AndAlso System.Text.RegularExpressions.Regex.IsMatch(MyExcludeControls, "\b" & System.Text.RegularExpressions.Regex.Escape(bCtrl.Name) & "\b") Then
                    bSkip = True
                Else
                    bSkip = False
                End If
            Else
                bSkip = False
            End If

            ' Each type test compares the exact runtime type with Is. A control whose class
            ' derives from TextBox, Button and so on therefore matches no branch and keeps its
            ' colors. ListViewExtended is given its own branch.
            If bSkip = False Then
                ' This test stands outside the chain below. A RichTextBox matches none of the
                ' later exact types, so the chain adds nothing for it.
                If bCtrl.GetType Is GetType(System.Windows.Forms.RichTextBox) Then
                    If ColorModus = 0 Then
                        CType(bCtrl, RichTextBox).ForeColor = LightTextForeColor
                        CType(bCtrl, RichTextBox).BackColor = LightTextBackColor
                    Else
                        CType(bCtrl, RichTextBox).ForeColor = DarkTextForeColor
                        CType(bCtrl, RichTextBox).BackColor = DarkTextBackColor
                    End If
                End If
                If bCtrl.GetType Is GetType(System.Windows.Forms.TextBox) Then
                    If ColorModus = 0 Then
                        CType(bCtrl, TextBox).ForeColor = LightTextForeColor
                        CType(bCtrl, TextBox).BackColor = LightTextBackColor
                    Else
                        CType(bCtrl, TextBox).ForeColor = DarkTextForeColor
                        CType(bCtrl, TextBox).BackColor = DarkTextBackColor
                    End If
                ElseIf bCtrl.GetType Is GetType(System.Windows.Forms.ComboBox) Then
                    If ColorModus = 0 Then
                        CType(bCtrl, ComboBox).ForeColor = LightTextForeColor
                        CType(bCtrl, ComboBox).BackColor = LightTextBackColor
                    Else
                        CType(bCtrl, ComboBox).ForeColor = DarkTextForeColor
                        CType(bCtrl, ComboBox).BackColor = DarkTextBackColor
                    End If
                ElseIf bCtrl.GetType Is GetType(System.Windows.Forms.ListView) Then
                    If ColorModus = 0 Then
                        CType(bCtrl, ListView).ForeColor = LightListView1ForeColor
                        CType(bCtrl, ListView).BackColor = LightListView1BackColor
                        ' Light list views get a thin single border, while dark ones get none.
                        CType(bCtrl, ListView).BorderStyle = BorderStyle.FixedSingle
                    Else
                        CType(bCtrl, ListView).ForeColor = DarkListView1ForeColor
                        CType(bCtrl, ListView).BackColor = DarkListView1BackColor
                        CType(bCtrl, ListView).BorderStyle = BorderStyle.None
                    End If
                ElseIf bCtrl.GetType Is GetType(ListViewExtended) Then
                    If ColorModus = 0 Then
                        CType(bCtrl, ListViewExtended).ForeColor = LightListView1ForeColor
                        CType(bCtrl, ListViewExtended).BackColor = LightListView1BackColor
                        CType(bCtrl, ListViewExtended).BorderStyle = BorderStyle.FixedSingle
                    Else
                        CType(bCtrl, ListViewExtended).ForeColor = DarkListView1ForeColor
                        CType(bCtrl, ListViewExtended).BackColor = DarkListView1BackColor
                        CType(bCtrl, ListViewExtended).BorderStyle = BorderStyle.None
                    End If
                ElseIf bCtrl.GetType Is GetType(System.Windows.Forms.ListBox) Then
                    If ColorModus = 0 Then
                        CType(bCtrl, ListBox).ForeColor = LightListView1ForeColor
                        CType(bCtrl, ListBox).BackColor = LightListView1BackColor
                        ' List boxes use a 3D border in light mode instead of the single border
                        ' that list views get.
                        CType(bCtrl, ListBox).BorderStyle = BorderStyle.Fixed3D
                    Else
                        CType(bCtrl, ListBox).ForeColor = DarkListView1ForeColor
                        CType(bCtrl, ListBox).BackColor = DarkListView1BackColor
                        CType(bCtrl, ListBox).BorderStyle = BorderStyle.None
                    End If
                ElseIf bCtrl.GetType Is GetType(System.Windows.Forms.Label) Then
                    If ColorModus = 0 Then
                        CType(bCtrl, Label).ForeColor = LightControlsForeColor
                        CType(bCtrl, Label).BackColor = LightControlsBackColor
                    Else
                        CType(bCtrl, Label).ForeColor = DarkControlsForeColor
                        CType(bCtrl, Label).BackColor = DarkControlsBackColor
                    End If
                ElseIf bCtrl.GetType Is GetType(System.Windows.Forms.CheckBox) Then
                    ' Both branches set the same colors, so a check box's Enabled state does not
                    ' change the result.
                    If CType(bCtrl, CheckBox).Enabled = True Then
                        If ColorModus = 0 Then
                            CType(bCtrl, CheckBox).ForeColor = LightControlsForeColor
                            CType(bCtrl, CheckBox).BackColor = LightControlsBackColor
                        Else
                            CType(bCtrl, CheckBox).ForeColor = DarkControlsForeColor
                            CType(bCtrl, CheckBox).BackColor = DarkControlsBackColor
                        End If
                    Else
                        If ColorModus = 0 Then
                            CType(bCtrl, CheckBox).ForeColor = LightControlsForeColor
                            CType(bCtrl, CheckBox).BackColor = LightControlsBackColor
                        Else
                            CType(bCtrl, CheckBox).ForeColor = DarkControlsForeColor
                            CType(bCtrl, CheckBox).BackColor = DarkControlsBackColor
                        End If
                    End If
                ElseIf bCtrl.GetType Is GetType(System.Windows.Forms.Button) Then
                    If ColorModus = 0 Then
                        CType(bCtrl, Button).ForeColor = LightButtonForeColor
                        CType(bCtrl, Button).BackColor = LightButtonBackcolor
                        ' FlatAppearance border settings show only when the button's FlatStyle is
                        ' Flat, and this method does not set FlatStyle.
                        CType(bCtrl, Button).FlatAppearance.BorderColor = LightButtonBorderColor
                        CType(bCtrl, Button).FlatAppearance.BorderSize = 1
                    Else
                        CType(bCtrl, Button).ForeColor = DarkButtonForeColor
                        CType(bCtrl, Button).BackColor = DarkButtonBackcolor
                        CType(bCtrl, Button).FlatAppearance.BorderColor = DarkButtonBorderColor
                        CType(bCtrl, Button).FlatAppearance.BorderSize = 1
                    End If
                End If
            End If
        Next bCtrl
    End Sub

    ''' <summary>
    ''' Paints one control by exact type, using myColorMode instead of ColorModus, so the caller
    ''' decides the palette. Unlike SetMyFormColors, it handles GroupBox but not text, list or
    ''' button controls; other types are left unchanged.
    ''' </summary>
    Public Sub SetControlColors(cControl As Control, myColorMode As Integer)

        Select Case myColorMode
            Case 0 '**** Weiß
                If cControl.GetType Is GetType(System.Windows.Forms.Label) Then
                    CType(cControl, Label).ForeColor = LightControlsForeColor
                    CType(cControl, Label).BackColor = LightControlsBackColor
                ElseIf cControl.GetType Is GetType(GroupBox) Then
                    CType(cControl, GroupBox).ForeColor = LightControlsForeColor
                    CType(cControl, GroupBox).BackColor = LightControlsBackColor
                ElseIf cControl.GetType Is GetType(System.Windows.Forms.CheckBox) Then
                    CType(cControl, CheckBox).ForeColor = LightControlsForeColor
                    CType(cControl, CheckBox).BackColor = LightControlsBackColor
                End If
            Case 1 '*** Black
                If cControl.GetType Is GetType(System.Windows.Forms.Label) Then
                    CType(cControl, Label).ForeColor = DarkControlsForeColor
                    CType(cControl, Label).BackColor = DarkControlsBackColor
                ElseIf cControl.GetType Is GetType(GroupBox) Then
                    CType(cControl, GroupBox).ForeColor = DarkControlsForeColor
                    CType(cControl, GroupBox).BackColor = DarkControlsBackColor
                ElseIf cControl.GetType Is GetType(System.Windows.Forms.CheckBox) Then
                    CType(cControl, CheckBox).ForeColor = DarkControlsForeColor
                    CType(cControl, CheckBox).BackColor = DarkControlsBackColor
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Called after ControlSetFocusRTF, this restores the same colors that SetMyFormColors gives a
    ''' rich text box under the current ColorModus.
    ''' </summary>
    Public Sub ControlLostFocusRTF(ctl As RichTextBox)
        If ColorModus = 0 Then
            ctl.ForeColor = LightTextForeColor
            ctl.BackColor = LightTextBackColor
        Else
            ctl.ForeColor = DarkTextForeColor
            ctl.BackColor = DarkTextBackColor
        End If
    End Sub


    ''' <summary>
    ''' Unlike ControlSetFocus, this leaves the selection as it is.
    ''' </summary>
    Public Sub ControlSetFocusRTF(ctl As RichTextBox)
        If ColorModus = 0 Then
            ctl.ForeColor = LightHighLightTextForeColor
            ctl.BackColor = LightHighLightTextBackColor
        Else
            ctl.ForeColor = DarkHighLightTextForeColor
            ctl.BackColor = DarkHighLightTextBackColor
        End If
    End Sub

    ''' <summary>
    ''' Undoes ControlSetFocus. It gives the box the colors SetMyFormColors assigns, so the box
    ''' looks as it did before focus if it was painted under the same ColorModus.
    ''' </summary>
    Public Sub ControlLostFocus(ctl As TextBox)
        If ColorModus = 0 Then
            ctl.ForeColor = LightTextForeColor
            ctl.BackColor = LightTextBackColor
        Else
            ctl.ForeColor = DarkTextForeColor
            ctl.BackColor = DarkTextBackColor
        End If
    End Sub

    Public Sub ControlSetFocus(ctl As TextBox)
        If ColorModus = 0 Then
            ctl.ForeColor = LightHighLightTextForeColor
            ctl.BackColor = LightHighLightTextBackColor
        Else
            ctl.ForeColor = DarkHighLightTextForeColor
            ctl.BackColor = DarkHighLightTextBackColor
        End If
        ' Selecting from 0 over the full length marks all the text, for example 5 characters for
        ' "Hello", so typing replaces it. An empty box gives length 0 and no selection.
        ctl.SelectionStart = 0
        ctl.SelectionLength = ctl.Text.Length
    End Sub

End Module
