Imports M3U

''' <summary>
''' MdlColor's routines that other forms call for single controls.
''' </summary>
Public Class MdlColorTests

    <Fact>
    Public Sub ControlColoursFollowTheModeAndFocus()
        Dim L As New Label
        ' Only mode 1 gives dark colours; 0 and any other value, such as 2, give the light ones.
        SetControlColors(L, 1)
        Assert.Equal(DarkControlsBackColor, L.BackColor)
        SetControlColors(L, 0)
        Assert.Equal(LightControlsBackColor, L.BackColor)
        Assert.Equal(LightControlsForeColor, L.ForeColor)
        SetControlColors(L, 2)
        Assert.Equal(LightControlsBackColor, L.BackColor)

        ' The focus routines take no mode and read ColorModus, so it is set before each pair of
        ' calls.
        ColorModus = 1
        Dim T As New TextBox With {.Text = "Sender"}
        ControlSetFocus(T)
        Assert.Equal(DarkHighLightTextBackColor, T.BackColor)
        ' Focus selects the whole text: Sender has 6 characters.
        Assert.Equal(6, T.SelectionLength)
        ControlLostFocus(T)
        Assert.Equal(DarkTextBackColor, T.BackColor)
        Assert.Equal(DarkTextForeColor, T.ForeColor)

        Dim R As New RichTextBox
        ColorModus = 0
        ControlSetFocusRTF(R)
        Assert.Equal(LightHighLightTextForeColor, R.ForeColor)
        ControlLostFocusRTF(R)
        Assert.Equal(LightTextBackColor, R.BackColor)
    End Sub
End Class
