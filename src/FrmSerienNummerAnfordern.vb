''' <summary>
''' Shows the machine code (HDDSerial) that the user sends to receive a serial number.
''' </summary>
Public Class FrmSerienNummerAnfordern

    Private Sub FrmSerienNummerAnfordern_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetMyFormColors(Me, "")
        TextBox1.Text = HDDSerial
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
