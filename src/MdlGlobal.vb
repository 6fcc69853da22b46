''' <summary>
''' Values shared by the forms and modules, and the file helpers they call.
''' </summary>
Public Module MdlGlobal
    Public PKtName As String
    Public Trial As Boolean = True
    Public HDDSerial As String = ""
    Public secretPhase As String
    Public IniFileName As String
    Public IniFileNameUser As String
    Public MasterIniFileName As String

    ''' <summary>
    ''' Returns Path with Character at its end, adding it only if it is missing.
    ''' </summary>
    Public Function AddBackslash(Path As String, Character As Char) As String
        If Right(Path, 1) <> Character Then Path = Path & Character
        Return Path
    End Function

    Public Function File_Exist(Name As String) As Boolean
        Return IO.File.Exists(Name)
    End Function

    ''' <summary>
    ''' Returns False when the file could not be deleted.
    ''' </summary>
    Public Function File_Delete(Name As String) As Boolean
        Try
            IO.File.Delete(Name)
        Catch ex As Exception
            Return False
        End Try
        Return Not IO.File.Exists(Name)
    End Function

    ''' <summary>
    ''' The volume serial number of the drive as hex text, "" when it cannot be read.
    ''' </summary>
    Public Function GetDriveSerialNumber(Drive As String) As String
        Try
            Return Hex(CreateObject("Scripting.FileSystemObject").GetDrive(Drive).SerialNumber)
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
