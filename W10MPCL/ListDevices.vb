<StructLayout(LayoutKind.Sequential)>
Public Structure SP_DEVINFO_DATA
    Public cbSize As Integer
    Public classGuid As Guid
    Public devInst As Integer
    Public reserved As IntPtr
End Structure

''' <summary>Lists the devices Windows knows, by class, and removes them.</summary>
Public Module ListDevices

    Public Enum PresentDevices
        All
        Hidden
        Present
    End Enum

    Public Class SystemDevices
        Public ClassGuid As Guid
        Public Devices As New List(Of Device)
    End Class

    Public Class Device
        Public FriendName As String, Sp_devinfo_data As SP_DEVINFO_DATA, IsHidden As Boolean
    End Class

    Private Const DIGCF_PRESENT = 2, DIGCF_ALLCLASSES = 4, SPDRP_DEVICEDESC = 0, SPDRP_FRIENDLYNAME = &HC
    Private Const INVALID_HANDLE_VALUE = -1, DIF_REMOVE = 5, CR_NO_SUCH_DEVINST = &HD, ERROR_NO_SUCH_DEVINST = &HE000020B

    <DllImport("setupapi.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Function SetupDiGetClassDevsW(ByRef classGuid As Guid, enumerator As String, hwnd As IntPtr, flags As Integer) As IntPtr
    End Function
    <DllImport("setupapi.dll", SetLastError:=True)>
    Private Function SetupDiEnumDeviceInfo(devs As IntPtr, index As Integer, ByRef data As SP_DEVINFO_DATA) As Boolean
    End Function
    <DllImport("setupapi.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Function SetupDiGetDeviceRegistryPropertyW(devs As IntPtr, ByRef data As SP_DEVINFO_DATA, prop As Integer, ByRef type As Integer, buf As Byte(), size As Integer, ByRef required As Integer) As Boolean
    End Function
    <DllImport("setupapi.dll", SetLastError:=True)>
    Private Function SetupDiDestroyDeviceInfoList(devs As IntPtr) As Boolean
    End Function
    <DllImport("setupapi.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Function SetupDiGetClassDescriptionW(ByRef classGuid As Guid, text As Text.StringBuilder, size As Integer, ByRef required As Integer) As Boolean
    End Function
    <DllImport("setupapi.dll", SetLastError:=True)>
    Private Function SetupDiLoadClassIcon(ByRef classGuid As Guid, ByRef icon As IntPtr, miniIcon As IntPtr) As Boolean
    End Function
    <DllImport("setupapi.dll", SetLastError:=True)>
    Private Function SetupDiCallClassInstaller(difCode As Integer, devs As IntPtr, ByRef data As SP_DEVINFO_DATA) As Boolean
    End Function
    <DllImport("cfgmgr32.dll")>
    Private Function CM_Get_DevNode_Status(ByRef status As Integer, ByRef problem As Integer, devInst As Integer, flags As Integer) As Integer
    End Function
    <DllImport("user32.dll", SetLastError:=True)>
    Private Function DestroyIcon(icon As IntPtr) As Boolean
    End Function

    ''' <summary>The devices of the view, one SystemDevices per class GUID.</summary>
    Public Function GetAllDevices(showType As PresentDevices) As List(Of SystemDevices)
        Dim result As New List(Of SystemDevices)
        Dim devs = SetupDiGetClassDevsW(Guid.Empty, Nothing, IntPtr.Zero, DIGCF_ALLCLASSES Or If(showType = PresentDevices.Present, DIGCF_PRESENT, 0))
        If devs.ToInt64() = INVALID_HANDLE_VALUE Then Return result
        Try
            Dim data As New SP_DEVINFO_DATA With {.cbSize = Marshal.SizeOf(GetType(SP_DEVINFO_DATA))}
            Dim index As Integer
            While SetupDiEnumDeviceInfo(devs, index, data)
                index += 1
                Dim status, problem As Integer
                Dim hidden = CM_Get_DevNode_Status(status, problem, data.devInst, 0) = CR_NO_SUCH_DEVINST
                If showType = PresentDevices.Hidden AndAlso Not hidden Then Continue While
                Dim name = RegistryString(devs, data, SPDRP_FRIENDLYNAME)
                If name = "" Then name = RegistryString(devs, data, SPDRP_DEVICEDESC)
                Dim guid = data.classGuid
                Dim group = result.Find(Function(g) g.ClassGuid = guid)
                If group Is Nothing Then group = New SystemDevices With {.ClassGuid = guid} : result.Add(group)
                group.Devices.Add(New Device With {.FriendName = name, .Sp_devinfo_data = data, .IsHidden = hidden})
            End While
        Finally
            SetupDiDestroyDeviceInfoList(devs)
        End Try
        Return result
    End Function

    Private Function RegistryString(devs As IntPtr, ByRef data As SP_DEVINFO_DATA, prop As Integer) As String
        Dim buffer(2047) As Byte, regType, size As Integer
        If Not SetupDiGetDeviceRegistryPropertyW(devs, data, prop, regType, buffer, buffer.Length, size) Then Return ""
        Return Text.Encoding.Unicode.GetString(buffer, 0, size).TrimEnd(ChrW(0))
    End Function

    ''' <summary>The GUID text when the class has no description.</summary>
    Public Function DeviceClassDescription(guid As Guid) As String
        Dim text As New Text.StringBuilder(256), required As Integer
        Return If(SetupDiGetClassDescriptionW(guid, text, text.Capacity, required), text.ToString(), guid.ToString("B"))
    End Function

    Public Function GetIconbyClassGUID(guidText As String) As Icon
        Dim hIcon As IntPtr
        If Not SetupDiLoadClassIcon(New Guid(guidText), hIcon, IntPtr.Zero) Then Return Nothing
        Dim ico = CType(Icon.FromHandle(hIcon).Clone(), Icon)
        DestroyIcon(hIcon)
        Return ico
    End Function

    ''' <summary>Uninstalls the device (DIF_REMOVE): 0 on success, else the Win32 error code.</summary>
    Public Function RemoveDevice(devInst As Integer, classGuid As Guid) As Integer
        Dim devs = SetupDiGetClassDevsW(classGuid, Nothing, IntPtr.Zero, 0)
        If devs.ToInt64() = INVALID_HANDLE_VALUE Then Return Marshal.GetLastWin32Error()
        Try
            Dim data As New SP_DEVINFO_DATA With {.cbSize = Marshal.SizeOf(GetType(SP_DEVINFO_DATA))}
            Dim index As Integer
            While SetupDiEnumDeviceInfo(devs, index, data)
                If data.devInst = devInst Then Return If(SetupDiCallClassInstaller(DIF_REMOVE, devs, data), 0, Marshal.GetLastWin32Error())
                index += 1
            End While
            Return ERROR_NO_SUCH_DEVINST
        Finally
            SetupDiDestroyDeviceInfoList(devs)
        End Try
    End Function

End Module
