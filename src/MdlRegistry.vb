' Saves and reads string settings as named values under one per-user key in HKEY_CURRENT_USER,
' whose path is built from PKtName. Writing creates the key on first use, while reading never
' creates it. Both return an empty string when anything fails.
Imports Microsoft.Win32

Public Module MdlRegistry

    ''' <summary>
    ''' Returns the value read back after writing, so a non-empty result confirms the write. Any
    ''' exception yields an empty string.
    ''' </summary>
    Public Function CreateRegistryString(myKey As String, myvalue As String) As String
        CreateRegistryString = ""
        Try
            Dim regKey As RegistryKey
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Microsoft\\" & PKtName & "\\1.0", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\Microsoft\\" & PKtName & "\\1.0")
            End If
            If Not regKey Is Nothing Then
                regKey.SetValue(myKey, myvalue)
                CreateRegistryString = CType(regKey.GetValue(myKey), String)
                regKey.Close()
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so this returns an Object holding a String. A missing key or
    ''' value gives an empty string.
    ''' </summary>
    Public Function ReadRegistryValue(myKey As String)
        ReadRegistryValue = ""
        Try
            Dim rKey As RegistryKey
            Dim myRegPath As String
            myRegPath = "Software\\Microsoft\\" & PKtName & "\\1.0"
            'Registrieren des Pfades unter dem gelesen werden soll.
            'In diesem Fall das Software Verzeichnis.
            rKey = Registry.CurrentUser.OpenSubKey(myRegPath, False)
            '"" wird Rückgabe sein, wenn der Wert nicht existiert!
            If Not rKey Is Nothing Then
                ReadRegistryValue = CType(rKey.GetValue(myKey, ""), String)
                rKey.Close()
            End If

        Catch ex As Exception
        End Try
    End Function


End Module
