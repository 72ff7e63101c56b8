''' <summary>
''' One test for each job of the program, through frmMain as the program joins it.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit disposes the class after each test, so this closes every form a test opened and clears
    ''' WINSTUB_DEVICES, making the next OpenMain copy a fresh device list.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub Start_PassesTheVersionAndInstanceChecks_ThenTheLicenceCheckRefuses()
        Dim f As frmMain = OpenMain()
        ' OpenMain takes frmMain_Load off, so the checks Load would make are called here directly.
        Assert.True(DetectWindowsVersion.WindowsVersionOK)
        Assert.False(InstanceRunning.InstanceRunning)

        ' Starts True so the assert below proves the call returned False; Answer presses OK on the
        ' box the check opens and returns its caption, which must be the main window's title.
        Dim bolRegistered As Boolean = True
        Assert.Equal(f.Text, Answer(DialogResult.OK, Sub() bolRegistered = RegisterPWDOK.RegisteredAndPasswordOK(f)))
        Assert.False(bolRegistered)
    End Sub

    <Fact>
    Public Sub Views_ListEachClassWithItsDevices_HiddenOnesGrey_CountInStatus()
        Dim f As frmMain = OpenMain()
        ' Counts for the views in the order OpenMain fills cbiShowType (All, Hidden, Present); All
        ' is Hidden plus Present, 6 + 5 = 11.
        Dim intExpected() As Integer = {11, 6, 5}
        For i As Integer = 0 To 2
            f.cbiShowType.SelectedIndex = i
            Dim objDevices As List(Of Node) = Devices(f)
            Assert.Equal(intExpected(i), objDevices.Count)
            ' The status text must start with the view's shown name and end with its count, for
            ' example ending in "11" for All.
            Assert.StartsWith(f.cbiShowType.Text, f.liStatus.Text)
            Assert.EndsWith(intExpected(i).ToString, f.liStatus.Text)
            ' A device counts as grey only when its node has a style whose text color is GrayText:
            ' the 6 hidden devices in All and Hidden, none in Present.
            Dim objGrey = objDevices.Where(Function(n) n.Style IsNot Nothing AndAlso n.Style.TextColor = SystemColors.GrayText)
            Assert.Equal({6, 6, 0}(i), objGrey.Count)
        Next
        ' After the loop the Present view is showing, where this class holds just one device.
        Assert.Equal({"Intel(R) UHD Graphics 630"}, ClassNode(f, "Display adapters").Nodes.Cast(Of Node).Select(Function(n) n.Text))

        ' A new view re-applies the Expand All and Check All toggles.
        f.biExpandAll.PerformClick()
        f.biCheckAll.PerformClick()
        ' Switching to Hidden rebuilds the tree, so the toggles turned on above must be applied
        ' again to the new nodes.
        f.cbiShowType.SelectedIndex = 1
        Assert.All(f.atHiddenDevice.Nodes.Cast(Of Node), Sub(n) Assert.True(n.Expanded AndAlso n.Checked))
    End Sub

    <Fact>
    Public Sub Refresh_ShowsTheWaitingWindow_AndListsTheDevicesOnce()
        Dim f As frmMain = OpenMain()
        ' Set inside the handler, at the moment the wait cursor appears, because the waiting
        ' window is gone by the time PerformClick returns, as Assert.Empty checks.
        Dim bolWaiting As Boolean
        AddHandler f.CursorChanged, Sub()
                                        If f.Cursor Is Cursors.WaitCursor Then bolWaiting = Application.OpenForms.OfType(Of frmInitializing).Any(Function(w) w.Visible AndAlso w.Owner Is f)
                                    End Sub
        f.biRefresh.PerformClick()
        Assert.True(bolWaiting)
        Assert.Empty(Application.OpenForms.OfType(Of frmInitializing))
        ' The same 6 class nodes and 11 devices as after OpenMain's own refresh, so a second
        ' refresh must not append the list again.
        Assert.Equal(6, f.atHiddenDevice.Nodes.Count)
        Assert.Equal(11, Devices(f).Count)
    End Sub

    <Fact>
    Public Sub ExpandAll_TogglesEveryClassNode()
        Dim f As frmMain = OpenMain()
        f.biExpandAll.PerformClick()
        Assert.All(f.atHiddenDevice.Nodes.Cast(Of Node), Sub(n) Assert.True(n.Expanded))
        ' A second click toggles back.
        f.biExpandAll.PerformClick()
        Assert.All(f.atHiddenDevice.Nodes.Cast(Of Node), Sub(n) Assert.False(n.Expanded))
    End Sub

    <Fact>
    Public Sub CheckAll_ChecksEveryNode_AndEnablesUninstall()
        Dim f As frmMain = OpenMain()
        ' Nothing is checked after OpenMain, so Uninstall starts disabled.
        Assert.False(f.biUninstall.Enabled)
        f.biCheckAll.PerformClick()
        Assert.All(Devices(f), Sub(n) Assert.True(n.Checked))
        Assert.True(f.biUninstall.Enabled)
        f.biCheckAll.PerformClick()
        Assert.All(Devices(f), Sub(n) Assert.False(n.Checked))
        Assert.False(f.biUninstall.Enabled)

        ' Check All stays toggled on, but the Present view, where it is disabled, checks nothing.
        f.biCheckAll.PerformClick()
        f.cbiShowType.SelectedIndex = 2
        Assert.False(f.biCheckAll.Enabled)
        Assert.All(Devices(f), Sub(n) Assert.False(n.Checked))
        Assert.False(f.biUninstall.Enabled)
    End Sub

    <Fact>
    Public Sub Uninstall_RemovesTheCheckedDevice_FromTheTreeAndTheNextRefresh()
        Dim f As frmMain = OpenMain()
        ' Checked directly, not by a click; Answer says Yes to the confirmation box, and a caption
        ' that is not Nothing proves a box opened.
        Device(f, "SanDisk Ultra USB Device").Checked = True
        Assert.NotNull(Answer(DialogResult.Yes, Sub() f.biUninstall.PerformClick()))
        ' 11 - 1 = 10 in the All view, shown both in the tree and at the end of the status text.
        Assert.Equal(10, Devices(f).Count)
        Assert.EndsWith("10", f.liStatus.Text)
        ' A fresh listing must still lack the device, so the removal has to outlast the tree's own
        ' nodes.
        f.biRefresh.PerformClick()
        Assert.DoesNotContain("SanDisk Ultra USB Device", Devices(f).Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub Details_ListTheDeviceThenItsClass_WithoutPrefix_SkippingGuidNames()
        ' Under zh-TW the rows show the property keys themselves instead of the display names the
        ' en-US test expects; the first seven belong to the device, the last two to its class.
        Dim f As frmMain = OpenMain("zh-TW")
        f.atHiddenDevice.SelectedNode = Device(f, "SanDisk Ultra USB Device")
        Assert.Equal({"Device_DeviceDesc", "Device_FriendlyName", "Device_Class", "Device_ClassGuid", "Device_InstanceId",
                      "Device_HardwareIds", "Device_IsPresent", "DeviceClass_Name", "DeviceClass_ClassName"},
                     f.atDetails.Nodes.Cast(Of Node).Select(Function(n) n.Text))
        ' Row 7, DeviceClass_Name, carries the class name in its value cell.
        Assert.Equal("Disk drives", f.atDetails.Nodes(7).Cells(1).Text)
    End Sub

    <Fact>
    Public Sub CopyDetails_PutsTheSelectedRowOrAllRowsOnTheClipboard()
        Dim f As frmMain = OpenMain()
        f.atHiddenDevice.SelectedNode = Device(f, "SanDisk Ultra USB Device")
        Dim objRow As Node = f.atDetails.Nodes(1)
        ' A right-button press 5 pixels into the row's first cell has to select that row, since
        ' the copy items work on the selection.
        Click(f.atDetails, MouseButtons.Right, objRow.Cells(0).Bounds.X + 5, objRow.Cells(0).Bounds.Y + 2)
        Assert.Same(objRow, f.atDetails.SelectedNode)

        Member(f, "biDetailsCopySelectNode").PerformClick()
        ' Copying one row gives the row's name first and its value last.
        Assert.StartsWith(objRow.Text, Clipboard.GetText)
        Assert.EndsWith("SanDisk Ultra USB Device", Clipboard.GetText)
        Member(f, "biDetailsCopyAllNodes").PerformClick()
        ' Copying all joins one line per row with vbNewLine, so splitting yields exactly as many
        ' parts as rows; a trailing newline would add one more.
        Assert.Equal(f.atDetails.Nodes.Count, Clipboard.GetText.Split({vbNewLine}, StringSplitOptions.None).Length)
    End Sub

    <Fact>
    Public Sub DeviceManager_RunsMmcWithTheRegistryName()
        Dim f As frmMain = OpenMain()
        Dim strLog As String = IO.Path.GetTempFileName
        ' The mmc.exe found on PATH writes the argument it got into the file this variable names.
        Environment.SetEnvironmentVariable("MMC_STANDIN_LOG", strLog)
        ' No error box, and the mmc.exe stand-in on PATH is asked to open devmgmt.msc.
        Assert.Null(Answer(DialogResult.OK, Sub() f.biDeviceManager.PerformClick()))
        ' That process may write after the click returns, so the log is polled every 100 ms for up
        ' to 10 seconds until it is non-empty.
        Dim dtEnd As Date = Now.AddSeconds(10)
        Do While New IO.FileInfo(strLog).Length = 0 AndAlso Now < dtEnd
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal("devmgmt.msc", IO.File.ReadAllText(strLog).Trim)
    End Sub

    <Fact>
    Public Sub USBStorageHistory_ListsEveryUSBSTORInstance()
        Dim f As frmMain = OpenMain()
        f.biUSBStorageHistory.PerformClick()
        ' Single fails if the history window did not open, or opened twice.
        Dim objHistory As frmUSBStorageHistory = Application.OpenForms.OfType(Of frmUSBStorageHistory).Single
        Assert.Equal("USB Storage Devices Ever Connected", objHistory.Text)
        ' Each row becomes name|instance id, the id taken from the second cell.
        Dim objRows = objHistory.atUSBStorage.Nodes.Cast(Of Node).Select(Function(n) n.Text & "|" & n.Cells(1).Text)
        Assert.Equal(4, objRows.Count)
        Assert.Contains("SanDisk Cruzer Blade USB Device|4c530001140627112533&0", objRows)
        Assert.Contains("Kingston DataTraveler 3.0 USB Device|60a44c413c42f1a0b9b40074&0", objRows)
    End Sub

    <Fact>
    Public Sub Close_ClosesTheWindow()
        Dim f As frmMain = OpenMain()
        Dim bolClosed As Boolean
        ' The test adds its own handler, since OpenMain removed the form's frmMain_FormClosed.
        AddHandler f.FormClosed, Sub() bolClosed = True
        f.biClose.PerformClick()
        Assert.True(bolClosed)
    End Sub

    <Fact>
    Public Sub HelpBalloon_ShowsTheProgramNameAndHelpText()
        Dim f As frmMain = OpenMain()
        ' The protected hover method is raised directly; the BalloonTip hooked MouseHover when
        ' OpenMain set the caption, which is the part of appTitle after its dash.
        Run(f.pbHelp, "OnMouseHover", EventArgs.Empty)
        Dim objBalloon As Form = Application.OpenForms.Cast(Of Form).Single(Function(b) b.Text = "Hidden Device Manager")
        Assert.Equal(Member(f, "str1"), objBalloon.Controls.OfType(Of Label).Single.Text)
        Assert.NotNull(f.BalloonTip1.CaptionImage)
    End Sub

    <Fact>
    Public Sub OtherLanguages_TakeCaptionsFromTheLanguageFile_AndPropertyNamesFromShell32()
        Dim f As frmMain = OpenMain("en-US")
        Assert.Equal({"Refresh", "Expand All", "Check All", "Uninstall Checked Devices", "Open Windows Device Manager", "USB Storage Devices Ever Connected", "Close"},
                     {f.biRefresh, f.biExpandAll, f.biCheckAll, f.biUninstall, f.biDeviceManager, f.biUSBStorageHistory, f.biClose}.Select(Function(b) b.Text))
        Assert.Equal("Value", f.chValue.Text)
        f.atHiddenDevice.SelectedNode = Device(f, "SanDisk Ultra USB Device")
        Assert.Equal("Device description", f.atDetails.Nodes(0).Text)

        ' A second window, built after OpenMain set the thread's UI culture to zh-TW.
        Assert.Equal("重新整理", OpenMain("zh-TW").biRefresh.Text)
    End Sub

    <Fact>
    Public Sub ClassNodeText_ExpandsOrCollapsesOnOneClick_ItsCheckboxOnlyChecks()
        Dim f As frmMain = OpenMain()
        ' Top-level nodes of atHiddenDevice are classes, so node 1 is a class node.
        Dim objClass As Node = f.atHiddenDevice.Nodes(1)
        Dim objBounds As Rectangle = objClass.Cells(0).Bounds
        ' A click 2 pixels inside the right end of the text cell toggles expansion; the click 5
        ' pixels inside its left edge below only checks the node.
        Click(f.atHiddenDevice, MouseButtons.Left, objBounds.Right - 2, objBounds.Y + 3)
        Assert.True(objClass.Expanded)
        Click(f.atHiddenDevice, MouseButtons.Left, objBounds.Right - 2, objBounds.Y + 3)
        Assert.False(objClass.Expanded)
        Click(f.atHiddenDevice, MouseButtons.Left, objBounds.X + 5, objBounds.Y + 3)
        Assert.False(objClass.Expanded)
        Assert.True(objClass.Checked)
    End Sub

    <Fact>
    Public Sub Maximize_AutoSizesTheDetailsColumns()
        ' Mono misreads a shown window's maximized state from the window manager, so this window is
        ' maximized before it is shown, and its Resize is raised here.
        Using f As New frmMain
            ' A long instance id gives the autosizing a value wider than the default column
            ' widths.
            Dim objRow As New Node("DEVPKEY_Device_InstanceId")
            objRow.Cells.Add(New Cell("USBSTOR\DISK&VEN_SANDISK&PROD_ULTRA&REV_1.00\4C530001230817115371&0"))
            f.atDetails.Nodes.Add(objRow)
            Run(f, "frmMain_Resize", f, EventArgs.Empty)
            ' Not maximized, the name column keeps its 150; maximized, both columns move away from
            ' 150 and 600.
            Assert.Equal(150, f.chName.Width.Absolute)
            f.WindowState = FormWindowState.Maximized
            Run(f, "frmMain_Resize", f, EventArgs.Empty)
            Assert.NotEqual(150, f.chName.Width.Absolute)
            Assert.NotEqual(600, f.chValue.Width.Absolute)
        End Using
    End Sub

End Class
