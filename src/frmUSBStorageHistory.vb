''' <summary>
''' Lists every USB storage device ever connected: one row for each instance key under
''' HKLM\SYSTEM\CurrentControlSet\Enum\USBSTOR, with its FriendlyName and the key's name, the
''' serial number.
''' </summary>
Public Class frmUSBStorageHistory

    Private Sub frmUSBStorageHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If W10MPCL.MultiLanguage.CurrentLanguage <> W10MPCL.MultiLanguage.LanguageType.繁體中文.ToString Then
            W10MPCL.MultiLanguage.ComponentUpdateLangText(Me, 2753)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chName, 6)
        End If

        ' A missing USBSTOR key leaves the list empty.
        Using objUSBSTOR As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Enum\USBSTOR")
            If objUSBSTOR Is Nothing Then Exit Sub
            For Each strDevice As String In objUSBSTOR.GetSubKeyNames
                Using objDevice As Microsoft.Win32.RegistryKey = objUSBSTOR.OpenSubKey(strDevice)
                    For Each strSerialNumber As String In objDevice.GetSubKeyNames
                        Using objInstance As Microsoft.Win32.RegistryKey = objDevice.OpenSubKey(strSerialNumber)
                            Dim objNode As New DevComponents.AdvTree.Node(CStr(objInstance.GetValue("FriendlyName", "")))
                            objNode.Cells.Add(New DevComponents.AdvTree.Cell(strSerialNumber))
                            atUSBStorage.Nodes.Add(objNode)
                        End Using
                    Next
                End Using
            Next
        End Using
    End Sub

End Class
