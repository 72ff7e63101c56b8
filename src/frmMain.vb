' Lists the machine's devices grouped by device class in a checkable tree (atHiddenDevice), shows
' the properties of the selected device in a second tree (atDetails), and uninstalls the checked
' devices. Load sets up language texts, startup checks, DPI images, the context menu and the
' show-type combo, then calls btiRefresh_Click. btiRefresh_Click maps the combo selection to a
' PresentDevices value and hands it to GetDevices, which rebuilds the tree. Class nodes carry
' their device list in Tag and device nodes carry an SP_DEVINFO_DATA, which the uninstall and
' details handlers cast back to read devInst and classGuid. The initFinished flag, set only at the
' end of Load, keeps the combo-change and check handlers idle during startup, and the check
' handlers keep parent tri-state boxes and the Uninstall and Check All buttons in step with the
' device nodes.
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree
Imports W10MPCL
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class frmMain

    ''' <summary>
    ''' Stays False until the last step of Load. cbiShowType_SelectedIndexChanged and
    ''' atHiddenDevice_AfterCheck do nothing while it is False, so setting SelectedIndex and the
    ''' first tree fill during Load cause no second refresh and no check propagation.
    ''' </summary>
    Dim initFinished As Boolean = False
    ''' <summary>
    ''' Starts as the assembly title, and MultiLanguage may replace it before Load uses it. Load
    ''' takes the text after the first "-" for the balloon caption, so the title must contain a
    ''' hyphen or that Split(...)(1) throws. It is also the caption of the uninstall confirmation
    ''' box.
    ''' </summary>
    Public appTitle As String = My.Application.Info.Title
    ''' <summary>
    ''' str1 to str10 are the texts the form shows; MultiLanguage passes each to
    ''' StringUpdateLangText with its own ID when the language is not 繁體中文. str1 is the help balloon
    ''' body shown on pbHelp.
    ''' </summary>
    Dim str1 As String = "ੴⲊ⹗⽳㿋⾵጖⋘︣㙆╮⩍㞘⤪发⒒寿敲䙭㑨㛓㬭㆞⢦⺚㟩壽㯎䈄伄㗛倆㽪㢠孡⩸憶ਇ䀇㈇㌇醇䠇ⴇ與쌇끇Ꜧⱺ⺪⿪䙸㼺㚄⡫ⷝ⒮⏺㹈ⷬ㛪䐵敬嬼搷⥨⢶㯢㙥ㅶ婉︿樻᥇Ⴤ䩸䑋㈊䜣㩦㥳⽢㾨剆庘䴉㴗㹆㐊㬃ţ"
    ''' <summary>
    ''' str3, str4 and str5 are the display texts of the All, Hidden and Present combo items; str5
    ''' is also appended to str7 for the status text during uninstall.
    ''' </summary>
    Dim str3 As String = "ੰਇ䀇㈇Ꜧⱺ⺪⿪䙸㼺㚄⡫ⷝ⒮⏺㹈ⷬ⿪起㼪⺺偸嘰"
    Dim str4 As String = "ੰਇ䀇㈇Ꜧⱺ⺪⿪嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮起㼪⺺偸嘰"
    Dim str5 As String = "জਇ䀇㈇Ꜧⱺ⺪⿪㼪㙅㶍㻕⣳⚿⦝⩍大⨍⅝⫞⡇棡좞䞇㈇Ꜧⱺ⺪⺪"
    ''' <summary>
    ''' Shown, followed by a fixed suffix, as the Yes/No confirmation prompt before uninstalling.
    ''' </summary>
    Dim str6 As String = "驢㱈殴敮苦杯で武歲序涩摟样稴浲慬"
    ''' <summary>
    ''' Used only as the prefix of the status-bar text while the uninstall loop runs.
    ''' </summary>
    Dim str7 As String = "ੰਇ䀇㈇Ꜧⱺ⺪⿪"
    ''' <summary>
    ''' Title text of the details panel epDetails.
    ''' </summary>
    Dim str8 As String = "ੱಇᄇ۫ᄴ娚ᐎᘐᬒ廞ᔖ᠘⌚Ꭼ̞̞ॐ"
    ''' <summary>
    ''' str9 and str10 are the captions of the two context-menu items on the details tree: copy the
    ''' selected row and copy all rows.
    ''' </summary>
    Dim str9 As String = "䱳睬"
    Dim str10 As String = "姳睬⣜⣜事㏁"


    ''' <summary>
    ''' Runs the startup steps in a fixed order: texts are replaced first so the caption and combo
    ''' items use them, the process ends before any device work if a check fails, and the tree is
    ''' filled last, with initFinished set only after that fill.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        '多國語系支援  
        Call MultiLanguage()

        Text = appTitle & " " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        ' End stops the process at once, without showing the form, when the Windows version check
        ' fails or another instance is already running.
        If Not DetectWindowsVersion.WindowsVersionOK OrElse
            InstanceRunning.InstanceRunning Then
            End
        End If

        ' The registration and password check gets this form and, on failure, ends the process
        ' before any device is listed.
        If Not RegisterPWDOK.RegisteredAndPasswordOK(Me) Then End

        ' Images and bar sizes are set for the current DPI before the font size of all controls is
        ' adjusted.
        Call SetDPIScale()
        Call FormSetting.SetFormAllControlsFontSize(Me)

        ' The details context menu is built in code: the two copy items become sub-items of
        ' objCMButtonItem, and that item is what atDetails_NodeClick pops up on a right click.
        objContextMenuBar.Style = eDotNetBarStyle.Metro
        biDetailsCopySelectNode.Text = str9
        biDetailsCopyAllNodes.Text = str10
        objCMButtonItem.SubItems.Add(biDetailsCopySelectNode)
        objCMButtonItem.SubItems.Add(biDetailsCopyAllNodes)
        objContextMenuBar.Items.Add(objCMButtonItem)

        epDetails.TitleText = str8

        '設置要顯示的Title與文字
        Me.BalloonTip1.SetBalloonCaption(Me.pbHelp, appTitle.Split("-")(1).Trim)
        ' The caption set just above is the part of appTitle after the first hyphen, trimmed; a
        ' title "Tool - Device List" gives "Device List". ShowHelpTip's handler, registered next,
        ' runs each time the balloon is about to be shown.
        Me.BalloonTip1.SetBalloonText(Me.pbHelp, str1)
        '註冊事件處理函式
        AddHandler Me.BalloonTip1.BalloonDisplaying, AddressOf ShowHelpTip.BalloonTip_BalloonDisplaying

        ' Each item's Name is the PresentDevices member name as text. btiRefresh_Click and
        ' SetButtonStatus compare against these names, so the order of the items is free but the
        ' names must match the enum's ToString.
        Me.cbiShowType.Items.Add(New ComboBoxItem(ListDevices.PresentDevices.All.ToString, str3))
        Me.cbiShowType.Items.Add(New ComboBoxItem(ListDevices.PresentDevices.Hidden.ToString, str4))
        Me.cbiShowType.Items.Add(New ComboBoxItem(ListDevices.PresentDevices.Present.ToString, str5))

        ' This raises SelectedIndexChanged, which does nothing yet because initFinished is still
        ' False; the first fill comes from the direct call below.
        cbiShowType.SelectedIndex = 0

        Call btiRefresh_Click(Nothing, Nothing)

        Me.Opacity = 100

        ' From here on, combo changes rebuild the tree and checkbox changes propagate between
        ' parent and child nodes.
        initFinished = True

    End Sub

    ''' <summary>
    ''' Closing the main form exits the whole application, so any open frmUSBStorageHistory windows
    ''' end with it.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
        Application.DoEvents()
        End
    End Sub

    ''' <summary>
    ''' Only when the current language is not 繁體中文 are the texts replaced; otherwise the designer
    ''' texts and the field initial values stay. Each number is the text ID passed to the
    ''' W10MPCL.MultiLanguage library for that control or string. It must run before Load builds the
    ''' caption, combo items and menus from these values.
    ''' </summary>
    Private Sub MultiLanguage()
        '多國語系置換 
        If W10MPCL.MultiLanguage.CurrentLanguage <> W10MPCL.MultiLanguage.LanguageType.繁體中文.ToString Then

            appTitle = W10MPCL.MultiLanguage.AssemblyTitleUpdateLangText(1331)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(biRefresh, 86)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(biExpandAll, 917)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(biCheckAll, 1390)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(biUninstall, 760)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(biDeviceManager, 1391)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(biUSBStorageHistory, 2753)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(biClose, 5)

            W10MPCL.MultiLanguage.ComponentUpdateLangText(chName, 6)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chValue, 331)

            W10MPCL.MultiLanguage.StringUpdateLangText(str1, 1392)
            W10MPCL.MultiLanguage.StringUpdateLangText(str3, 1393)
            W10MPCL.MultiLanguage.StringUpdateLangText(str4, 1394)
            W10MPCL.MultiLanguage.StringUpdateLangText(str5, 1395)
            W10MPCL.MultiLanguage.StringUpdateLangText(str6, 1396)
            W10MPCL.MultiLanguage.StringUpdateLangText(str7, 1397)
            W10MPCL.MultiLanguage.StringUpdateLangText(str8, 371)
            W10MPCL.MultiLanguage.StringUpdateLangText(str9, 2757)
            W10MPCL.MultiLanguage.StringUpdateLangText(str10, 2758)

        End If
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets each failing image load be skipped while the next lines still run,
    ''' so one missing icon leaves only that control without its image. Toolbar and help images are
    ''' requested at a base size of 24 and the tree's checkbox images at 16, each scaled for DPI by
    ''' MyClsIcon.
    ''' </summary>
    Private Sub SetDPIScale()
        On Error Resume Next
        Dim ImageSize As Integer = 24
        biRefresh.Image = MyClsIcon.GetImageFromMyDLLByDPI(0, ImageSize)
        biExpandAll.Image = MyClsIcon.GetImageFromMyDLLByDPI(31, ImageSize)
        biCheckAll.Image = MyClsIcon.GetImageFromMyDLLByDPI(17, ImageSize)
        biUninstall.Image = MyClsIcon.GetImageFromMyDLLByDPI(18, ImageSize)

        biDeviceManager.Image = MyClsIcon.GetImageFromMyDLLByDPI(32, ImageSize)
        ' This icon is taken from hdwwiz.cpl by index instead of from the images the other buttons
        ' use, and is converted from Icon to Bitmap.
        biUSBStorageHistory.Image = MyClsIcon.ExtractSpecifiedSizeIconByDPI("hdwwiz.cpl", 16, ImageSize).ToBitmap
        biClose.Image = MyClsIcon.GetImageFromMyDLLByDPI(9, ImageSize)

        pbHelp.Image = MyClsIcon.GetSystemQuestionIconByDPI(ImageSize).ToBitmap

        ' The checked, indeterminate and unchecked images must all be set because class nodes use
        ' three-state checkboxes.
        ImageSize = 16
        atHiddenDevice.CheckBoxImageChecked = MyClsIcon.GetImageFromMyDLLByDPI(81, ImageSize)
        atHiddenDevice.CheckBoxImageIndeterminate = MyClsIcon.GetImageFromMyDLLByDPI(82, ImageSize)
        atHiddenDevice.CheckBoxImageUnChecked = MyClsIcon.GetImageFromMyDLLByDPI(80, ImageSize)

        ' Bar height, column width, node spacing and combo item size are set last, after all
        ' images are assigned.
        Call DPI.SetBarHeight(Bar1, True)
        Call DPI.SetAdvTreeColumnWidth(atHiddenDevice)
        Call DPI.SetAdvTreeNodeSpacing(atHiddenDevice)
        Call DPI.SetComboBoxItemSize(cbiShowType)
    End Sub

    ''' <summary>
    ''' Rebuilds atHiddenDevice from scratch: enumerates devices for ShowType, clears the tree, then
    ''' adds one root node per device class with a three-state checkbox and one two-state child per
    ''' device. A root's Tag holds that class's device list and a child's Tag holds its
    ''' SP_DEVINFO_DATA. An exception while building one class is caught and the loop moves to the
    ''' next class, so a root already added keeps only the children built before the failure.
    ''' </summary>
    Private Sub GetDevices(ByVal ShowType As ListDevices.PresentDevices)
        Call FormSetting.WaitCursor(True, Me, Nothing)

        Dim objGetAllDevices As List(Of ListDevices.SystemDevices) = ListDevices.GetAllDevices(ShowType)

        atHiddenDevice.Nodes.Clear()

        For Each objHardware In objGetAllDevices
            Try
                ' Classes with no devices get no node, so at build time every root has at least
                ' one child; atHiddenDevice_SelectedIndexChanged relies on roots having children
                ' to tell them apart from device nodes.
                If objHardware.Devices.Count > 0 Then
                    Dim node As DevComponents.AdvTree.Node
                    node = New DevComponents.AdvTree.Node(ListDevices.DeviceClassDescription(objHardware.ClassGuid))
                    node.CheckBoxVisible = True
                    node.CheckBoxThreeState = True
                    node.Tag = objHardware.Devices

                    ' Guid.ToString gives the form without braces, so braces are added here, e.g.
                    ' "{xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx}". The same class icon is reused for
                    ' every child, and a Nothing result leaves both root and children without an
                    ' image.
                    Dim ico As Icon = ListDevices.GetIconbyClassGUID("{" + objHardware.ClassGuid.ToString + "}")
                    If ico IsNot Nothing Then
                        node.Image = ico.ToBitmap
                    End If

                    SetAdvTree.SetNodeAsRootElementStyle(node)
                    DPI.SetAdvTreeNodeHeight(node)
                    atHiddenDevice.Nodes.Add(node)

                    For Each objDevice In objHardware.Devices
                        Dim SubNode As DevComponents.AdvTree.Node
                        SubNode = New DevComponents.AdvTree.Node(objDevice.FriendName)
                        If ico IsNot Nothing Then
                            SubNode.Image = ico.ToBitmap
                        End If

                        SubNode.CheckBoxVisible = True
                        ' btiUninstall_Click and atHiddenDevice_SelectedIndexChanged cast this Tag
                        ' back to SP_DEVINFO_DATA to get devInst and classGuid.
                        SubNode.Tag = objDevice.Sp_devinfo_data
                        ' Hidden devices only get the disabled look; their checkbox stays visible
                        ' and can be checked and uninstalled like any other.
                        If objDevice.IsHidden Then
                            SetAdvTree.SetNodeAsDisabledElementStyle(SubNode)
                        End If

                        DPI.SetAdvTreeNodeHeight(SubNode)
                        node.Nodes.Add(SubNode)
                    Next
                End If
            Catch ex As Exception
            End Try
        Next

        ' Button states are recomputed for the new tree, and the status bar shows the combo text,
        ' a fixed separator and the number of device nodes from NodeCounts.
        Call SetButtonStatus()
        liStatus.Text = cbiShowType.Text & "嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮" & NodeCounts()
        Call FormSetting.WaitCursor(False, Me, Nothing)
    End Sub

    ''' <summary>
    ''' Column auto-sizing runs only when the window is maximized and the details tree has rows;
    ''' other resizes keep the current column widths.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If WindowState = FormWindowState.Maximized AndAlso atDetails.Nodes.Count > 0 Then
            For Each objColumnHeader As DevComponents.AdvTree.ColumnHeader In atDetails.Columns
                If objColumnHeader.Visible Then objColumnHeader.AutoSize()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments by Load and by the combo change handler. The
    ''' frmInitializing window is owned by this form, and DoEvents lets it paint before the blocking
    ''' enumeration. If the selected item's Name matches no PresentDevices name, the tree is left as
    ''' it was and only the waiting window opens and closes.
    ''' </summary>
    Private Sub btiRefresh_Click(sender As Object, e As EventArgs) Handles biRefresh.Click
        Dim Waiting As Form = New frmInitializing
        Waiting.Show(Me)
        Application.DoEvents()

        Dim objSelectedShowType As ComboBoxItem = CType(cbiShowType.SelectedItem, ComboBoxItem)

        If objSelectedShowType.Name = ListDevices.PresentDevices.All.ToString Then
            Call GetDevices(ListDevices.PresentDevices.All)
        ElseIf objSelectedShowType.Name = ListDevices.PresentDevices.Hidden.ToString Then
            Call GetDevices(ListDevices.PresentDevices.Hidden)
        ElseIf objSelectedShowType.Name = ListDevices.PresentDevices.Present.ToString Then
            Call GetDevices(ListDevices.PresentDevices.Present)
        End If

        Waiting.Close()
    End Sub

    ''' <summary>
    ''' Counts only second-level nodes, that is devices, not class nodes; three classes with 2, 5
    ''' and 1 devices give 8.
    ''' </summary>
    Private Function NodeCounts() As Integer
        Dim intSum As Integer
        For Each objNode As DevComponents.AdvTree.Node In atHiddenDevice.Nodes
            intSum += objNode.Nodes.Count
        Next
        Return intSum
    End Function

    ''' <summary>
    ''' Follows the button's Checked state at the time of the call; cbiShowType_SelectedIndexChanged
    ''' calls it after a rebuild so the new nodes get the same expanded or collapsed state.
    ''' </summary>
    Private Sub btiExpandAll_Click(sender As Object, e As EventArgs) Handles biExpandAll.Click
        If biExpandAll.Checked Then
            atHiddenDevice.ExpandAll()
        Else
            atHiddenDevice.CollapseAll()
        End If
    End Sub

    ''' <summary>
    ''' Sets only the root nodes' CheckState from the button's Checked state; this method itself
    ''' touches no device node.
    ''' </summary>
    Private Sub btiCheckAll_Click(sender As Object, e As EventArgs) Handles biCheckAll.Click
        For Each objNode As DevComponents.AdvTree.Node In atHiddenDevice.Nodes
            If biCheckAll.Checked Then
                objNode.CheckState = CheckState.Checked
            Else
                objNode.CheckState = CheckState.Unchecked
            End If
        Next
    End Sub

    ''' <summary>
    ''' After a Yes answer, disables the toolbar and tree, then walks classes and devices from the
    ''' last index down and uninstalls each checked device that has a visible checkbox. A device
    ''' node is removed only when RemoveDevice returns 0; any other result or an exception leaves
    ''' the node and its check in place. Afterwards empty class nodes are removed, and the status
    ''' text and button states are refreshed.
    ''' </summary>
    Private Sub btiUninstall_Click(sender As Object, e As EventArgs) Handles biUninstall.Click

        If MessageBox.Show(str6 & "嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮", appTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            Call FormSetting.WaitCursor(True, Me, Nothing)

            Bar1.Enabled = False
            atHiddenDevice.Enabled = False

            liStatus.Text = str7 & str5
            ' Walking from the last index down means removing a node only shifts indices already
            ' visited, so Item(intHardWare) and Item(intDevice) keep pointing at nodes not yet
            ' handled.
            For intHardWare As Integer = atHiddenDevice.Nodes.Count - 1 To 0 Step -1
                Try
                    For intDevice As Integer = atHiddenDevice.Nodes.Item(intHardWare).Nodes.Count - 1 To 0 Step -1
                        Try
                            ' Only nodes with a visible checkbox that is checked are uninstalled,
                            ' so a class whose checkbox was hidden is never acted on as a device.
                            If atHiddenDevice.Nodes.Item(intHardWare).Nodes.Item(intDevice).CheckBoxVisible Then
                                If atHiddenDevice.Nodes.Item(intHardWare).Nodes.Item(intDevice).Checked Then
                                    Dim objSP_DEVINFO_DATA As SP_DEVINFO_DATA = CType(atHiddenDevice.Nodes.Item(intHardWare).Nodes.Item(intDevice).Tag, SP_DEVINFO_DATA)
                                    ' A return value of 0 is taken as success; the node is removed
                                    ' so it neither shows nor counts in NodeCounts and
                                    ' SetButtonStatus.
                                    If ListDevices.RemoveDevice(objSP_DEVINFO_DATA.devInst, objSP_DEVINFO_DATA.classGuid) = 0 Then
                                        atHiddenDevice.Nodes.Item(intHardWare).Nodes.Item(intDevice).Remove()
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                Catch ex As Exception
                End Try

                ' A class left with no devices is removed, and since the loop runs downwards the
                ' indices of classes still to visit are unchanged. A class whose remaining
                ' children have no visible checkbox keeps its node but loses its own checkbox.
                If Not atHiddenDevice.Nodes.Item(intHardWare).HasChildNodes Then
                    atHiddenDevice.Nodes.Item(intHardWare).Remove()
                ElseIf GetCheckboxNodeCounts(atHiddenDevice.Nodes.Item(intHardWare)) = 0 Then
                    atHiddenDevice.Nodes.Item(intHardWare).CheckBoxVisible = False
                End If
            Next

            Bar1.Enabled = True
            atHiddenDevice.Enabled = True

            ' Same status format as GetDevices, recounted after the removals.
            liStatus.Text = cbiShowType.Text & "嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮" & NodeCounts()

            Call SetButtonStatus()
            Call FormSetting.WaitCursor(False, Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Starts mmc.exe from the system directory with the application name registered for the fixed
    ''' class ID, minimized with focus and without waiting for it. If Shell or the lookup throws,
    ''' the exception message is shown in a plain message box.
    ''' </summary>
    Private Sub btiWindowsDeviceManager_Click(sender As Object, e As EventArgs) Handles biDeviceManager.Click
        Try
            Shell(Environment.SystemDirectory & "\mmc.exe " & GetClassInfoFromClassID.GetClassApplicationName("{d6277990-4c6a-11cf-8d87-00aa0060f5bf}"), AppWinStyle.MinimizedFocus, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each click opens a new, non-modal history window; earlier ones stay open.
    ''' </summary>
    Private Sub biUSBStorageHistory_Click(sender As Object, e As EventArgs) Handles biUSBStorageHistory.Click
        Dim objfrmUSBStorageHistory As New frmUSBStorageHistory
        objfrmUSBStorageHistory.Show()
    End Sub

    Private Sub btiExit_Click(sender As Object, e As EventArgs) Handles biClose.Click
        Me.Close()
    End Sub

    Private Sub cbiShowType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbiShowType.SelectedIndexChanged

        ' While Load runs, setting SelectedIndex must not trigger a second refresh, since Load
        ' calls btiRefresh_Click itself. Later changes rebuild the tree and then reapply the
        ' current Expand All and Check All toggle states to the new nodes; Check All only where
        ' it is enabled, so not in the Present view.
        If initFinished Then
            Call btiRefresh_Click(Nothing, Nothing)
            Call btiExpandAll_Click(Nothing, Nothing)
            If biCheckAll.Enabled Then Call btiCheckAll_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' When the one-click setting in SetAdvTree is on, a click on a node with children toggles it
    ''' between expanded and collapsed. For nodes with a checkbox, clicks left of 18 pixels times
    ''' the DPI scale from the left of cell 0 (27 pixels at a scale of 1.5) or right of the cell's
    ''' edge are ignored, so ticking the box does not also expand the node.
    ''' </summary>
    Private Sub atHiddenDevice_NodeClick(sender As Object, e As TreeNodeMouseEventArgs) Handles atHiddenDevice.NodeClick

        If SetAdvTree.AdvTreeExpandSubNodeByOneClick Then
            If e.Node.CheckBoxVisible Then
                Dim objRec As Rectangle = e.Node.Cells(0).Bounds
                '滑鼠點擊checkbox不展開
                If e.X < (objRec.X + 18 * DPI.GetDPIScale) OrElse e.X > (objRec.X + objRec.Width) Then Exit Sub
            End If

            If e.Node.HasChildNodes Then
                If e.Node.Expanded Then
                    e.Node.Collapse()
                Else
                    e.Node.Expand()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears and repaints the details tree, then fills it only for a selected node without
    ''' children, which is a device node. Device properties are listed first, then the properties of
    ''' the device's class, each as a name cell plus a value cell. Names go through
    ''' GetTranslateText, and any entry whose resulting name is a GUID is skipped.
    ''' </summary>
    Private Sub atHiddenDevice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles atHiddenDevice.SelectedIndexChanged
        atDetails.Nodes.Clear()
        Application.DoEvents()

        Dim objNode As DevComponents.AdvTree.Node = atHiddenDevice.SelectedNode
        If objNode IsNot Nothing AndAlso Not objNode.HasChildNodes Then
            Dim devInst As Integer = CType(objNode.Tag, SP_DEVINFO_DATA).devInst
            For Each objPropertyKeyInfo In GetProperty.GetSupportedDeviceProperties(devInst)

                Dim Text As String = GetTranslateText(objPropertyKeyInfo.Name)
                If MyClsRegex.IsGUID(Text) Then
                    Continue For
                End If

                Dim objNewNode As New DevComponents.AdvTree.Node(Text)
                objNewNode.Cells.Add(New DevComponents.AdvTree.Cell(objPropertyKeyInfo.ValueString))
                ' Detail rows use a base height of 16, scaled by DPI.
                DPI.SetAdvTreeNodeHeight(objNewNode, 16)
                atDetails.Nodes.Add(objNewNode)
            Next

            ' The class GUID comes from the same SP_DEVINFO_DATA as devInst, so the class
            ' properties always belong to the selected device's class.
            Dim guClass As System.Guid = CType(objNode.Tag, SP_DEVINFO_DATA).classGuid
            For Each objPropertyKeyInfo In GetProperty.GetSupportedClassProperties(guClass)

                Dim Text As String = GetTranslateText(objPropertyKeyInfo.Name)
                If MyClsRegex.IsGUID(Text) Then
                    Continue For
                End If

                Dim objNewNode As DevComponents.AdvTree.Node
                objNewNode = New DevComponents.AdvTree.Node(Text)
                objNewNode.Cells.Add(New DevComponents.AdvTree.Cell(objPropertyKeyInfo.ValueString))
                DPI.SetAdvTreeNodeHeight(objNewNode, 16)
                atDetails.Nodes.Add(objNewNode)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A change on a root node pushes Checked or Unchecked down to its children; Indeterminate on a
    ''' root pushes nothing. A change on a child recomputes its parent's tri-state from the
    ''' children. Button states are updated after either case.
    ''' </summary>
    Private Sub atHiddenDevice_AfterCheck(sender As Object, e As AdvTreeCellEventArgs) Handles atHiddenDevice.AfterCheck
        If Not initFinished Then Exit Sub

        ' e.Cell.Parent is the node whose box changed; when that node has no parent it is a class
        ' node.
        If e.Cell.Parent.Parent Is Nothing Then
            If e.Cell.Parent.CheckState = CheckState.Checked Then
                Call CheckChildNode(e.Cell.Parent.Nodes, True)
            ElseIf e.Cell.Parent.CheckState = CheckState.Unchecked Then
                Call CheckChildNode(e.Cell.Parent.Nodes, False)
            End If
        Else
            Call SetParentNodeCheckedState(e.Cell.Parent.Parent)

        End If

        Call SetButtonStatus()
    End Sub

    ''' <summary>
    ''' Uninstall is enabled only when SetAdvTree.GetCheckedVisibleNodeCount finds at least one
    ''' checked node, and Check All is disabled whenever the Present view is selected.
    ''' </summary>
    Private Sub SetButtonStatus()
        If SetAdvTree.GetCheckedVisibleNodeCount(atHiddenDevice.Nodes) = 0 Then
            biUninstall.Enabled = False
        Else
            biUninstall.Enabled = True
        End If

        If cbiShowType.SelectedItem.Name = ListDevices.PresentDevices.Present.ToString Then
            biCheckAll.Enabled = False
        Else
            biCheckAll.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Nodes whose checkbox is hidden keep their checked state unchanged.
    ''' </summary>
    Private Sub CheckChildNode(Nodes As DevComponents.AdvTree.NodeCollection, Checked As Boolean)
        For Each objNode As DevComponents.AdvTree.Node In Nodes
            If objNode.CheckBoxVisible Then objNode.Checked = Checked
        Next
    End Sub

    ''' <summary>
    ''' Compares the number of checked children with visible boxes against all children with visible
    ''' boxes: 4 of 4 gives Checked, 2 of 4 Indeterminate, 0 of 4 Unchecked. With no visible child
    ''' boxes both counts are 0 and the first branch sets Checked.
    ''' </summary>
    Private Sub SetParentNodeCheckedState(ParentNode As DevComponents.AdvTree.Node)
        Dim intCheck As Integer
        For Each objNode As DevComponents.AdvTree.Node In ParentNode.Nodes
            If objNode.CheckBoxVisible AndAlso objNode.Checked Then intCheck += 1
        Next

        '集合內有顯示的節點都被勾選時
        If intCheck = GetCheckboxNodeCounts(ParentNode) Then
            ParentNode.CheckState = CheckState.Checked
        ElseIf intCheck < GetCheckboxNodeCounts(ParentNode) AndAlso intCheck > 0 Then
            ParentNode.CheckState = CheckState.Indeterminate
        ElseIf intCheck = 0 Then
            ParentNode.CheckState = CheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' Counts only children whose checkbox is visible; used as the denominator in
    ''' SetParentNodeCheckedState and as the test that hides a class checkbox after uninstall.
    ''' </summary>
    Private Function GetCheckboxNodeCounts(ParentNode As DevComponents.AdvTree.Node) As Integer
        Dim intCounts As Integer
        For Each objNode As DevComponents.AdvTree.Node In ParentNode.Nodes
            If objNode.CheckBoxVisible Then intCounts += 1
        Next
        Return intCounts
    End Function

    ''' <summary>
    ''' Copies one details row as name, fixed separator, value. It reads atDetails.SelectedNode,
    ''' which atDetails_NodeClick sets to the right-clicked row before opening the menu; Cells(1) is
    ''' the value cell every row gets when it is built.
    ''' </summary>
    Private Sub biCopySelectNode_EventHandler() Handles biDetailsCopySelectNode.Click
        Dim objSelectedNode As DevComponents.AdvTree.Node = atDetails.SelectedNode
        Dim strName As String = objSelectedNode.Text
        Dim strValue As String = objSelectedNode.Cells(1).Text

        Clipboard.SetDataObject(strName & "嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮" & strValue)
    End Sub

    ''' <summary>
    ''' Joins every details row, in tree order, as name, separator and value, with vbNewLine between
    ''' rows and none after the last. The empty-string test marks the first row, which can never
    ''' itself be empty because the separator is not empty.
    ''' </summary>
    Private Sub biDetailsCopyAllNodes_EventHandler() Handles biDetailsCopyAllNodes.Click
        Dim StrAllNodes As String = ""
        For Each objNode As DevComponents.AdvTree.Node In atDetails.Nodes
            Dim strName As String = objNode.Text
            Dim strValue As String = objNode.Cells(1).Text
            If StrAllNodes = "" Then
                StrAllNodes = strName & "嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮" & strValue
            Else
                StrAllNodes = StrAllNodes & vbNewLine & strName & "嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮嘮㽮" & strValue
            End If

        Next
        Clipboard.SetDataObject(StrAllNodes)
    End Sub

    ''' <summary>
    ''' The context-menu items are created in code rather than the designer; WithEvents lets the
    ''' Handles clauses on the two copy handlers wire their Click events.
    ''' </summary>
    Private WithEvents biDetailsCopySelectNode As New ButtonItem
    Private WithEvents biDetailsCopyAllNodes As New ButtonItem
    Private objContextMenuBar As New DevComponents.DotNetBar.ContextMenuBar
    Private objCMButtonItem As New ButtonItem

    ''' <summary>
    ''' Only a right click acts: it first makes the clicked row the selection so the copy handler
    ''' reads that row, then opens the menu at the mouse position.
    ''' </summary>
    Private Sub atDetails_NodeClick(sender As Object, e As TreeNodeMouseEventArgs) Handles atDetails.NodeClick
        If e.Button = MouseButtons.Right Then
            Dim objAdvTree As DevComponents.AdvTree.AdvTree = CType(sender, DevComponents.AdvTree.AdvTree)
            objAdvTree.SelectedNode = e.Node
            objCMButtonItem.PopupMenu(Control.MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' When the language is not 繁體中文, known property key names are mapped to shell32 string
    ''' resources by ID. Any name not listed, any lookup returning "", and every name under 繁體中文
    ''' fall back to the key name with "DEVPKEY_" removed and trimmed. "DEVPKEY_Device_Parent" with
    ''' no resource becomes "Device_Parent", while "PKEY_Devices_Connected" keeps its name because
    ''' it has no "DEVPKEY_" part.
    ''' </summary>
    Private Function GetTranslateText(Text As String) As String
        Dim strText As String = ""

        If W10MPCL.MultiLanguage.CurrentLanguage <> W10MPCL.MultiLanguage.LanguageType.繁體中文.ToString Then
            Select Case Text
                Case "DEVPKEY_Device_DevNodeStatus"
                    strText = GetText(686)
                Case "DEVPKEY_Device_Problem_Status"
                    strText = GetText(860)
                Case "DEVPKEY_Device_CurrentConfigurationId"
                    strText = GetText(685)
                Case "DEVPKEY_Device_BiosDeviceName"
                    strText = GetText(654)
                Case "DEVPKEY_Device_ParentBusType"
                    strText = GetText(600)
                Case "DEVPKEY_Device_LocationInfo"
                    strText = GetText(601)
                Case "DEVPKEY_Device_EjectionRelations"
                    strText = GetText(602)
                Case "DEVPKEY_Device_RemovalPolicy_Default"
                    strText = GetText(603)
                Case "DEVPKEY_Device_AssignedToGuest"
                    strText = GetText(604)
                Case "DEVPKEY_Device_IsAssociateableByUserAction"
                    strText = GetText(605)
                Case "DEVPKEY_Device_RemovalPolicy_Override"
                    strText = GetText(606)
                Case "DEVPKEY_Device_HardwareIds"
                    strText = GetText(607)
                Case "DEVPKEY_Device_HasProblem"
                    strText = GetText(608)
                Case "DEVPKEY_Device_SafeRemovalRequirements"
                    strText = GetText(609)
                Case "DEVPKEY_Device_UINumber"
                    strText = GetText(610)
                Case "DEVPKEY_Device_ContainerId"
                    strText = GetText(611)
                Case "DEVPKEY_Device_BusReportedDeviceDesc"
                    strText = GetText(612)
                Case "DEVPKEY_Device_PreviousRemovalPolicy"
                    strText = GetText(613)
                Case "DEVPKEY_Device_SafeRemovalRequired"
                    strText = GetText(614)
                Case "DEVPKEY_Device_InstallState"
                    strText = GetText(615)
                Case "DEVPKEY_Device_Parent"
                    strText = GetText(616)
                Case "DEVPKEY_Device_DiskMaxInterfaceSpeed"
                    strText = GetText(617)
                Case "DEVPKEY_Device_Power_IdlePowerPoliciesAvailable"
                    strText = GetText(618)
                Case "DEVPKEY_Device_Power_IdleThermalConstraint"
                    strText = GetText(619)
                Case "DEVPKEY_Device_Power_IdleTimeout"
                    strText = GetText(620)
                Case "DEVPKEY_Device_Power_ActualState"
                    strText = GetText(621)
                Case "DEVPKEY_Device_Power_IdleThermalTolerance"
                    strText = GetText(622)
                Case "DEVPKEY_Device_Power_DeepestSystemWakeState"
                    strText = GetText(623)
                Case "DEVPKEY_Device_Descriptor_Strings"
                    strText = GetText(624)
                Case "DEVPKEY_Device_LinkSpeed"
                    strText = GetText(625)
                Case "DEVPKEY_Device_StackId"
                    strText = GetText(626)
                Case "DEVPKEY_Device_LowerFilters"
                    strText = GetText(627)
                Case "DEVPKEY_Device_InstanceId"
                    strText = GetText(628)
                Case "DEVPKEY_Device_Security"
                    strText = GetText(629)
                Case "DEVPKEY_Device_DirtySince"
                    strText = GetText(630)
                Case "DEVPKEY_Device_CompatibleIds"
                    strText = GetText(631)
                Case "DEVPKEY_Device_PDOName"
                    strText = GetText(632)
                Case "DEVPKEY_Device_RemovalPolicy_Expected"
                    strText = GetText(667)
                Case "DEVPKEY_Device_SecuritySDS"
                    strText = GetText(633)
                Case "DEVPKEY_Device_LegacyBusType"
                    strText = GetText(634)
                Case "DEVPKEY_Device_SystemBusNumber"
                    strText = GetText(635)
                Case "DEVPKEY_Device_InstallDate"
                    strText = GetText(636)
                Case "DEVPKEY_Device_IsPresent"
                    strText = GetText(637)
                Case "DEVPKEY_Device_Address"
                    strText = GetText(638)
                Case "DEVPKEY_Device_DeviceDesc"
                    strText = GetText(639)
                Case "DEVPKEY_Device_Children"
                    strText = GetText(640)
                Case "DEVPKEY_Device_CapabilityRestrictions"
                    strText = GetText(641)
                Case "DEVPKEY_Device_ChildBusTypeIndications"
                    strText = GetText(655)
                Case "DEVPKEY_Device_EnhancedPowerManagementEnabled"
                    strText = GetText(662)
                Case "DEVPKEY_Device_ProblemStatus"
                    strText = GetText(670)
                Case "DEVPKEY_Device_DriverDate"
                    strText = GetText(665)
                Case "DEVPKEY_Device_ContainerIsRemovable"
                    strText = GetText(668)
                Case "DEVPKEY_Device_UpperFilters"
                    strText = GetText(678)
                Case "DEVPKEY_Device_ReportedDeviceIdsHash"
                    strText = GetText(683)
                Case "DEVPKEY_Device_DriverRank"
                    strText = GetText(695)
                Case "DEVPKEY_Device_IConstraint"
                    strText = GetText(696)
                Case "DEVPKEY_Device_IConstraintPackages"
                    strText = GetText(697)
                Case "DEVPKEY_Device_DriverProblemDesc"
                    strText = GetText(673)
                Case "DEVPKEY_Device_ContainerID"
                    strText = GetText(657)
                Case "DEVPKEY_Device_DriverVersion"
                    strText = GetText(671)
                Case "DEVPKEY_Device_MfgDate"
                    strText = GetText(672)
                Case "DEVPKEY_Device_SiblingBusTypeIndications"
                    strText = GetText(642)
                Case "DEVPKEY_Device_ParentBusTypeGuid"
                    strText = GetText(643)
                Case "DEVPKEY_Device_BusTypeGuid"
                    strText = GetText(644)
                Case "DEVPKEY_Device_DevType"
                    strText = GetText(680)
                Case "DEVPKEY_Device_ModelId"
                    strText = GetText(646)
                Case "DEVPKEY_Device_ExclusiveAllAccess"
                    strText = GetText(647)
                Case "DEVPKEY_Device_PowerRelations"
                    strText = GetText(648)
                Case "DEVPKEY_Device_FriendlyName"
                    strText = GetText(649)
                Case "DEVPKEY_Device_ExclusiveCurrentUserAccess"
                    strText = GetText(650)
                Case "DEVPKEY_Device_BusTypeIndications"
                    strText = GetText(651)
                Case "DEVPKEY_Device_BaseContainerID"
                    strText = GetText(652)
                Case "DEVPKEY_Device_PositionInfo"
                    strText = GetText(653)
                Case "DEVPKEY_Device_Power_IdleConstraint"
                    strText = GetText(659)
                Case "DEVPKEY_Device_ExclusiveCurrentUserAllAccess"
                    strText = GetText(660)
                Case "DEVPKEY_Device_Location_Paths"
                    strText = GetText(722)
                Case "DEVPKEY_Device_PowerData"
                    strText = GetText(663)
                Case "DEVPKEY_Device_Making"
                    strText = GetText(664)
                Case "DEVPKEY_Device_IsRebootRequired"
                    strText = GetText(723)
                Case "DEVPKEY_Device_FirmwareRevision"
                    strText = GetText(674)
                Case "DEVPKEY_Device_PresenceNotForDevice"
                    strText = GetText(675)
                Case "DEVPKEY_Device_UnconstrainedPerformanceThreshold"
                    strText = GetText(679)
                Case "DEVPKEY_Device_BiosDeviceNameAcpiCode"
                    strText = GetText(684)
                Case "DEVPKEY_Device_Characteristics"
                    strText = GetText(700)
                Case "DEVPKEY_Device_RemovalPolicy"
                    strText = GetText(701)
                Case "DEVPKEY_Device_UninstallSubTreeRemovalPolicy"
                    strText = GetText(702)
                Case "DEVPKEY_Device_Class"
                    strText = GetText(703)
                Case "DEVPKEY_Device_CreatorProcessId"
                    strText = GetText(704)
                Case "DEVPKEY_Device_EnumeratorName"
                    strText = GetText(705)



                Case "DEVPKEY_DeviceContainer_ConfigFlags"
                    strText = GetText(776)
                Case "DEVPKEY_DeviceContainer_ModelNumber"
                    strText = GetText(796)
                Case "DEVPKEY_DeviceContainer_ScopedCategories"
                    strText = GetText(823)
                Case "DEVPKEY_DeviceContainer_ExtendedConfigurationIds"
                    strText = GetText(824)
                Case "DEVPKEY_DeviceContainer_DefaultParingMethod"
                    strText = GetText(826)
                Case "DEVPKEY_DeviceContainer_Cpe_FeatureVersion"
                    strText = GetText(800)
                Case "DEVPKEY_DeviceContainer_Cpe_MaxResultVersion"
                    strText = GetText(801)
                Case "DEVPKEY_DeviceContainer_Cpe_MinResultVersion"
                    strText = GetText(802)
                Case "DEVPKEY_DeviceContainer_Cpe_MaxConstraintVersion"
                    strText = GetText(803)
                Case "DEVPKEY_DeviceContainer_Cpe_MinConstraintVersion"
                    strText = GetText(804)
                Case "DEVPKEY_DeviceContainer_Cpe_DisplayState"
                    strText = GetText(805)
                Case "DEVPKEY_DeviceContainer_Cpe_RequestAppControlEnforceOverride"
                    strText = GetText(806)
                Case "DEVPKEY_DeviceContainer_Cpe_ErrorState"
                    strText = GetText(807)
                Case "DEVPKEY_DeviceContainer_Cpe_UnpairingReason"
                    strText = GetText(808)
                Case "DEVPKEY_DeviceContainer_UnpairingReason"
                    strText = GetText(809)
                Case "DEVPKEY_DeviceContainer_BatteryLevel"
                    strText = GetText(810)
                Case "DEVPKEY_DeviceContainer_LifetimeClaimedTokens"
                    strText = GetText(811)
                Case "DEVPKEY_DeviceContainer_UserUnpaired"
                    strText = GetText(812)
                Case "DEVPKEY_DeviceContainer_PairingState"
                    strText = GetText(813)
                Case "DEVPKEY_DeviceContainer_CpeFirmwareVersion"
                    strText = GetText(815)
                Case "DEVPKEY_DeviceContainer_CpeOEM"
                    strText = GetText(816)
                Case "DEVPKEY_DeviceContainer_CpeModel"
                    strText = GetText(817)
                Case "DEVPKEY_DeviceContainer_CpeSoftwareVersion"
                    strText = GetText(819)
                Case "DEVPKEY_DeviceContainer_CpeInstalledAppsAsJson"
                    strText = GetText(820)
                Case "DEVPKEY_DeviceContainer_Name"
                    strText = GetText(732)
                Case "DEVPKEY_DeviceContainer_Version"
                    strText = GetText(818)


                Case "DEVPKEY_DeviceInterfaceClass_DefaultInterface"
                    strText = GetText(788)
                Case "DEVPKEY_DeviceInterfaceClass_Name"
                    strText = GetText(789)
                Case "DEVPKEY_DeviceInterfaceClass_LocalizedName"
                    strText = GetText(790)
                Case "DEVPKEY_DeviceInterface_LocalizedName"
                    strText = GetText(792)
                Case "DEVPKEY_DeviceInterface_Enabled"
                    strText = GetText(793)
                Case "DEVPKEY_DeviceInterface_ClassGuid"
                    strText = GetText(825)
                Case "DEVPKEY_DeviceInterface_ReferenceString"
                    strText = GetText(828)
                Case "DEVPKEY_DeviceInterface_Restricted"
                    strText = GetText(837)
                Case "DEVPKEY_DeviceInterface_UnrestrictedAppCapabilities"
                    strText = GetText(1907)
                Case "DEVPKEY_DeviceInterface_SchematicName"
                    strText = GetText(794)
                Case "DEVPKEY_DeviceInterfaceClass_DefaultInterfac"
                    strText = GetText(795)
                Case "DEVPKEY_DeviceInterfaceClass_Nam"
                    strText = GetText(797)
                Case "DEVPKEY_DeviceInterfaceClass_LocalizedNa"
                    strText = GetText(798)
                Case "DEVPKEY_DeviceInterfaceClass_ClassGuid"
                    strText = GetText(799)
                Case "DEVPKEY_DeviceInterface_FriendlyName"
                    strText = GetText(822)
                Case "DEVPKEY_DeviceInterface_LocalizedNa"
                    strText = GetText(827)
                Case "DEVPKEY_DeviceInterface_Enable"
                    strText = GetText(829)

                Case "DEVPKEY_Device_ReportedDeviceIdsBag"
                    strText = GetText(768)
                Case "DEVPKEY_Device_InLocalMachineContainer"
                    strText = GetText(773)
                Case "DEVPKEY_Device_ConfigurationConnection"
                    strText = GetText(774)
                Case "DEVPKEY_Device_ConfigurationIds"
                    strText = GetText(775)
                Case "DEVPKEY_Device_DiscoveryMethod"
                    strText = GetText(777)
                Case "DEVPKEY_Device_IsNotInterestingForDisplay"
                    strText = GetText(778)
                Case "DEVPKEY_Device_InstallProgress"
                    strText = GetText(779)
                Case "DEVPKEY_Device_DeviceName"
                    strText = GetText(780)
                Case "DEVPKEY_Device_AssociationArray"
                    strText = GetText(782)
                Case "DEVPKEY_Device_DeviceManufacturer"
                    strText = GetText(783)
                Case "DEVPKEY_Device_IsUnpaired"
                    strText = GetText(784)
                Case "DEVPKEY_Device_IsShowInDisconnectedState"
                    strText = GetText(785)
                Case "DEVPKEY_Device_IsPinned"
                    strText = GetText(786)
                Case "DEVPKEY_Device_IsConnected"
                    strText = GetText(787)
                Case "DEVPKEY_DeviceQuery_UXImageSoftClipPath"
                    strText = GetText(830)
                Case "DEVPKEY_DeviceQuery_UXImageBackgroundColor"
                    strText = GetText(831)
                Case "DEVPKEY_DeviceQuery_IsRemote"
                    strText = GetText(832)
                Case "DEVPKEY_DeviceQuery_IsGloballyUnique"
                    strText = GetText(833)
                Case "DEVPKEY_DeviceQuery_IsAssociated"
                    strText = GetText(834)
                Case "DEVPKEY_DeviceQuery_IsDefaultAssociation"
                    strText = GetText(835)
                Case "DEVPKEY_DeviceQuery_DeviceDescription1"
                    strText = GetText(836)
                Case "DEVPKEY_DeviceQuery_DeviceDescription2"
                    strText = GetText(838)
                Case "DEVPKEY_DeviceQuery_HasProblem"
                    strText = GetText(839)
                Case "DEVPKEY_DeviceQuery_IsSharedDevice"
                    strText = GetText(840)
                Case "DEVPKEY_DeviceQuery_IsNetworkDevice"
                    strText = GetText(841)
                Case "DEVPKEY_DeviceQuery_IsDefaultDevice"
                    strText = GetText(842)
                Case "PKEY_Devices_Connected"
                    strText = GetText(896)
                Case "PKEY_Devices_Category"
                    strText = GetText(897)
                Case "PKEY_Devices_CategoryGroupDesc"
                    strText = GetText(898)
                ' Both class filter keys map to the same resource ID, so they show the same label.
                Case "DEVPKEY_DeviceClass_LowerFilters", "DEVPKEY_DeviceClass_UpperFilters"
                    strText = GetText(1909)
            End Select
        End If

        ' This fallback also covers a GetText call that returned an empty string.
        If strText = "" Then strText = Text.Replace("DEVPKEY_", "").Trim

        Return strText

    End Function

    Private Function GetText(ByVal ID As Integer) As String
        ' Reads a string resource by numeric ID from shell32.dll in the system directory.
        Return GetResourceStringFromFile.GetResourceFromStringID(Environment.SystemDirectory & "\shell32.dll", ID, "")
    End Function

End Class
