Public Module GetResourceStringFromFile

    Private Const LOAD_LIBRARY_AS_DATAFILE = 2

    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Function LoadLibraryExW(fileName As String, hFile As IntPtr, flags As Integer) As IntPtr
    End Function
    <DllImport("user32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Function LoadStringW(hModule As IntPtr, id As Integer, buffer As Char(), size As Integer) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Function FreeLibrary(hModule As IntPtr) As Boolean
    End Function

    ''' <summary>String resource id of file, else [default].</summary>
    Public Function GetResourceFromStringID(file As String, id As Integer, [default] As String) As String
        Dim hModule = LoadLibraryExW(file, IntPtr.Zero, LOAD_LIBRARY_AS_DATAFILE)
        If hModule = IntPtr.Zero Then Return [default]
        Try
            Dim buffer(1023) As Char, length = LoadStringW(hModule, id, buffer, buffer.Length)
            Return If(length > 0, New String(buffer, 0, length), [default])
        Finally
            FreeLibrary(hModule)
        End Try
    End Function

End Module
