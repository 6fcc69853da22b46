' Stand-in for the drive (a device) behind CreateObject("Scripting.FileSystemObject"), a Windows
' COM object that Mono does not have. Its serial number is taken from this machine's machine-id.
Namespace Scripting
    <Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Public Function GetDrive(DriveSpec As String) As Drive
            Return New Drive
        End Function
    End Class

    Public Class Drive
        ' The first 8 hex digits of /etc/machine-id, as the 32-bit number a volume serial is.
        Public ReadOnly Property SerialNumber As Integer
            Get
                Return Convert.ToInt32(Left(IO.File.ReadAllText("/etc/machine-id"), 8), 16)
            End Get
        End Property
    End Class
End Namespace
