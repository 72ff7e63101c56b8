''' <summary>
''' The rules that the jobs rest on: the check cascade, uninstall's error paths, property values,
''' the language file, and the Device Manager's failure.
''' </summary>
Public Class RuleTests
    Implements IDisposable

    ''' <summary>
    ''' Runs after each test and closes every form that test opened, so no window or state carries
    ''' over into the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub CheckCascade_ClassToDevices_DevicesToClass()
        Dim f As frmMain = OpenMain()
        Dim objDisks As Node = ClassNode(f, "Disk drives")
        ' Checking a class node must check every device under it.
        objDisks.Checked = True
        Assert.All(objDisks.Nodes.Cast(Of Node), Sub(n) Assert.True(n.Checked))

        ' One unchecked device makes the class Indeterminate, and Uninstall stays enabled while
        ' any device is still checked.
        objDisks.Nodes(0).Checked = False
        Assert.Equal(CheckState.Indeterminate, objDisks.CheckState)
        Assert.True(f.biUninstall.Enabled)
        objDisks.Nodes(1).Checked = False
        objDisks.Nodes(2).Checked = False
        ' With all three devices unchecked, the class shows Unchecked and Uninstall turns off.
        Assert.Equal(CheckState.Unchecked, objDisks.CheckState)
        Assert.False(f.biUninstall.Enabled)
        ' Checking the devices one by one has to bring the class back to Checked.
        For Each objNode As Node In objDisks.Nodes
            objNode.Checked = True
        Next
        Assert.Equal(CheckState.Checked, objDisks.CheckState)
    End Sub

    <Fact>
    Public Sub Uninstall_KeepsWhatFailsOrIsDeclined_DropsClassesLeftEmpty()
        Dim f As frmMain = OpenMain()
        ' The hub is removed here first, and that call must return 0; the form's own later removal
        ' of the hub then fails.
        Dim objGone As Node = Device(f, "Generic USB Hub")
        Dim objInfo As SP_DEVINFO_DATA = objGone.Tag
        Assert.Equal(0, ListDevices.RemoveDevice(objInfo.devInst, objInfo.classGuid))
        objGone.Checked = True
        ClassNode(f, "Ports (COM & LPT)").Checked = True

        ' Declining the prompt must leave all 11 devices in place.
        Answer(DialogResult.No, Sub() f.biUninstall.PerformClick())
        Assert.Equal(11, Devices(f).Count)

        Answer(DialogResult.Yes, Sub() f.biUninstall.PerformClick())
        ' After Yes, the emptied Ports class is dropped, while the failed hub keeps its same node
        ' and its check.
        Assert.DoesNotContain("Ports (COM & LPT)", f.atHiddenDevice.Nodes.Cast(Of Node).Select(Function(n) n.Text))
        Assert.Same(objGone, Device(f, "Generic USB Hub"))
        Assert.True(objGone.Checked)
        ' A second removal now returns nonzero, because the hub is already gone.
        Assert.NotEqual(0, ListDevices.RemoveDevice(objInfo.devInst, objInfo.classGuid))
    End Sub

    <Fact>
    Public Sub DeviceProperties_AreFormattedByType()
        OpenMain()
        Dim objInfo As SP_DEVINFO_DATA = ListDevices.GetAllDevices(ListDevices.PresentDevices.Present)(0).Devices(0).Sp_devinfo_data
        ' The first present device's supported properties, keyed by name.
        Dim objValues = GetProperty.GetSupportedDeviceProperties(objInfo.devInst).ToDictionary(Function(p) p.Name, Function(p) p.ValueString)
        ' Each value is formatted by its type: a Boolean as True, a string list joined by ", ", a
        ' GUID in lower case within braces, a number as plain digits.
        Assert.Equal("True", objValues("DEVPKEY_Device_IsPresent"))
        Assert.Equal("PCI\VEN_8086&DEV_3E92&REV_00, PCI\VEN_8086&DEV_3E92", objValues("DEVPKEY_Device_HardwareIds"))
        Assert.Equal("{4d36e968-e325-11ce-bfc1-08002be10318}", objValues("DEVPKEY_Device_ClassGuid"))
        Assert.Matches("^\d+$", objValues("DEVPKEY_Device_DevNodeStatus"))
        ' Exactly one property has no DEVPKEY_ name; its key is a GUID and its value is spaced hex
        ' bytes.
        Dim strUnnamed As String = objValues.Keys.Single(Function(k) Not k.StartsWith("DEVPKEY_"))
        Assert.True(MyClsRegex.IsGUID(strUnnamed))
        Assert.Matches("^[0-9A-F]{2}( [0-9A-F]{2})*$", objValues(strUnnamed))
    End Sub

    <Fact>
    Public Sub LanguageFile_IDItLacks_LeavesTheText()
        ' Fixes the UI culture so the lookup always reads the same English text.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")
        Dim strText As String = "unchanged"
        ' ID 1392 is absent from the file, so the text passed in is kept.
        MultiLanguage.StringUpdateLangText(strText, 1392)
        Assert.Equal("unchanged", strText)
        MultiLanguage.StringUpdateLangText(strText, 86)
        Assert.Equal("Refresh", strText)
    End Sub

    <Fact>
    Public Sub DeviceManager_WithoutMmc_ShowsTheFailure()
        Dim f As frmMain = OpenMain()
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        ' This PATH leaves mmc unreachable, and Finally restores the old PATH for later tests.
        Environment.SetEnvironmentVariable("PATH", "/usr/bin:/bin")
        Try
            Assert.NotNull(Answer(DialogResult.OK, Sub() f.biDeviceManager.PerformClick()))
        Finally
            Environment.SetEnvironmentVariable("PATH", strPath)
        End Try
    End Sub

End Class
