Imports M3U

''' <summary>
''' Trial mode: the machine code for requesting a serial number, and entering a key.
''' </summary>
Public Class SerialTests

    <Fact>
    Public Sub RequestFormShowsTheMachineCode()
        Using f = ShowMain()
            f.RegistrierenToolStripMenuItem.PerformClick()
            ' The menu shows the form's default instance, so the test reaches it through My.Forms.
            Dim Request = Global.M3U.My.MyProject.Forms.FrmSerienNummerAnfordern
            Assert.True(Request.Visible)
            Assert.NotEqual("", HDDSerial)
            Assert.Equal(HDDSerial, Request.TextBox1.Text)
            Assert.True(Request.TextBox1.ReadOnly)
            Request.Button1.PerformClick()
            Assert.False(Request.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CtrlF9CopiesTheMachineCode()
        Using f = ShowMain()
            ' Filling the clipboard first shows that Ctrl+F9 replaced its text.
            Clipboard.SetText("leer")
            ' OnKeyDown is called directly, with F9 and Control combined into one key value.
            CallPrivate(f, "OnKeyDown", New KeyEventArgs(Keys.F9 Or Keys.Control))
            Assert.NotEqual("", HDDSerial)
            Assert.Equal(HDDSerial, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub AnEnteredKeyIsRefusedAndTrialModeStays()
        Using f = ShowMain()
            ' The key is typed into the input dialog, then the refusal is confirmed; SKGL's
            ' Validate reports every key invalid, so trial mode stays and no ProductKey is stored.
            Answer("ABCDE-FGHIJ-KLMNO-PQRST", "OK")
            f.SeriennummerEingebenToolStripMenuItem.PerformClick()
            Assert.Equal({"Das ist kein gültiger Produktkey"}, Messages)
            Assert.Equal("M3U-Editor (Trial)", f.Text)
            Assert.True(Trial)
            Assert.Equal("", ReadRegistryValue("ProductKey"))
        End Using
    End Sub

    <Fact>
    Public Sub RegistryValuesAreWrittenAndReadBack()
        PKtName = "M3U-Editor-Test"
        Assert.Equal("Wert", CreateRegistryString("Name", "Wert"))
        Assert.Equal("Wert", ReadRegistryValue("Name"))
        ' A value that was never written reads back as an empty string.
        Assert.Equal("", ReadRegistryValue("Fehlt"))
    End Sub
End Class
