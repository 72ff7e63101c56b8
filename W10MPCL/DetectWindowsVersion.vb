Public Module DetectWindowsVersion

    ''' <summary>
    ''' True on Windows 10 or later. Environment.OSVersion misreports those versions, so the major
    ''' version number is read from the registry; a missing value counts as too old.
    ''' </summary>
    Public Function WindowsVersionOK() As Boolean
        Dim objMajor As Object = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentMajorVersionNumber", Nothing)
        Return objMajor IsNot Nothing AndAlso CInt(objMajor) >= 10
    End Function

End Module
