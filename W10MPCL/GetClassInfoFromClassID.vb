Public Module GetClassInfoFromClassID

    ''' <summary>
    ''' The System.ApplicationName of a class ID ("{...}") under HKEY_CLASSES_ROOT\CLSID; "" when it
    ''' is missing.
    ''' </summary>
    Public Function GetClassApplicationName(ByVal ClassID As String) As String
        Using objKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID\" & ClassID)
            If objKey Is Nothing Then Return ""
            Return CStr(objKey.GetValue("System.ApplicationName", ""))
        End Using
    End Function

End Module
