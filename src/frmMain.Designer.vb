<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.biRefresh = New DevComponents.DotNetBar.ButtonItem()
        Me.biExpandAll = New DevComponents.DotNetBar.ButtonItem()
        Me.biCheckAll = New DevComponents.DotNetBar.ButtonItem()
        Me.biUninstall = New DevComponents.DotNetBar.ButtonItem()
        Me.biDeviceManager = New DevComponents.DotNetBar.ButtonItem()
        Me.biUSBStorageHistory = New DevComponents.DotNetBar.ButtonItem()
        Me.biClose = New DevComponents.DotNetBar.ButtonItem()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.Bar2 = New DevComponents.DotNetBar.Bar()
        Me.liStatus = New DevComponents.DotNetBar.LabelItem()
        Me.cbiShowType = New DevComponents.DotNetBar.ComboBoxItem()
        Me.BalloonTip1 = New DevComponents.DotNetBar.BalloonTip()
        Me.epDetails = New DevComponents.DotNetBar.ExpandablePanel()
        Me.atDetails = New DevComponents.AdvTree.AdvTree()
        Me.chName = New DevComponents.AdvTree.ColumnHeader()
        Me.chValue = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle3 = New DevComponents.DotNetBar.ElementStyle()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.atHiddenDevice = New DevComponents.AdvTree.AdvTree()
        Me.chDevices = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar1.SuspendLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.epDetails.SuspendLayout()
        CType(Me.atDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.atHiddenDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bar1
        '
        Me.Bar1.Controls.Add(Me.pbHelp)
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bar1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biRefresh, Me.biExpandAll, Me.biCheckAll, Me.biUninstall, Me.biDeviceManager, Me.biUSBStorageHistory, Me.biClose, Me.ControlContainerItem1})
        Me.Bar1.Location = New System.Drawing.Point(0, 0)
        Me.Bar1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(799, 51)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.Bar1.TabIndex = 15
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Location = New System.Drawing.Point(772, 13)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(24, 24)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbHelp.TabIndex = 65
        Me.pbHelp.TabStop = False
        '
        'biRefresh
        '
        Me.biRefresh.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biRefresh.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.biRefresh.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biRefresh.Name = "biRefresh"
        Me.biRefresh.Text = "重新整理"
        '
        'biExpandAll
        '
        Me.biExpandAll.AutoCheckOnClick = True
        Me.biExpandAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biExpandAll.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.biExpandAll.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biExpandAll.Name = "biExpandAll"
        Me.biExpandAll.Text = "展開全部"
        '
        'biCheckAll
        '
        Me.biCheckAll.AutoCheckOnClick = True
        Me.biCheckAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biCheckAll.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.biCheckAll.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biCheckAll.Name = "biCheckAll"
        Me.biCheckAll.Text = "勾選全部"
        '
        'biUninstall
        '
        Me.biUninstall.BeginGroup = True
        Me.biUninstall.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biUninstall.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.biUninstall.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biUninstall.Name = "biUninstall"
        Me.biUninstall.Text = "刪除勾選的裝置"
        '
        'biDeviceManager
        '
        Me.biDeviceManager.BeginGroup = True
        Me.biDeviceManager.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biDeviceManager.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.biDeviceManager.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biDeviceManager.Name = "biDeviceManager"
        Me.biDeviceManager.Text = "開啟Windows裝置管理員"
        '
        'biUSBStorageHistory
        '
        Me.biUSBStorageHistory.BeginGroup = True
        Me.biUSBStorageHistory.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biUSBStorageHistory.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.biUSBStorageHistory.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biUSBStorageHistory.Name = "biUSBStorageHistory"
        Me.biUSBStorageHistory.Text = "已連接過的USB儲存裝置"
        '
        'biClose
        '
        Me.biClose.BeginGroup = True
        Me.biClose.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biClose.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.biClose.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.biClose.Name = "biClose"
        Me.biClose.Text = "關閉"
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = False
        Me.ControlContainerItem1.Control = Me.pbHelp
        Me.ControlContainerItem1.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'Bar2
        '
        Me.Bar2.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.Bar2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar2.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Bar2.IsMaximized = False
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.liStatus, Me.cbiShowType})
        Me.Bar2.Location = New System.Drawing.Point(0, 539)
        Me.Bar2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Bar2.Name = "Bar2"
        Me.Bar2.Size = New System.Drawing.Size(799, 30)
        Me.Bar2.Stretch = True
        Me.Bar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.Bar2.TabIndex = 17
        Me.Bar2.TabStop = False
        Me.Bar2.Text = "Bar2"
        '
        'liStatus
        '
        Me.liStatus.Name = "liStatus"
        Me.liStatus.Stretch = True
        '
        'cbiShowType
        '
        Me.cbiShowType.BeginGroup = True
        Me.cbiShowType.ComboWidth = 150
        Me.cbiShowType.DropDownHeight = 106
        Me.cbiShowType.ItemHeight = 18
        Me.cbiShowType.Name = "cbiShowType"
        '
        'BalloonTip1
        '
        '
        'epDetails
        '
        Me.epDetails.CanvasColor = System.Drawing.SystemColors.Control
        Me.epDetails.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.epDetails.Controls.Add(Me.atDetails)
        Me.epDetails.DisabledBackColor = System.Drawing.Color.Empty
        Me.epDetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.epDetails.ExpandOnTitleClick = True
        Me.epDetails.HideControlsWhenCollapsed = True
        Me.epDetails.Location = New System.Drawing.Point(0, 328)
        Me.epDetails.Name = "epDetails"
        Me.epDetails.Size = New System.Drawing.Size(799, 211)
        Me.epDetails.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.epDetails.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.epDetails.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.epDetails.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.epDetails.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.epDetails.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.epDetails.Style.GradientAngle = 90
        Me.epDetails.TabIndex = 21
        Me.epDetails.TitleStyle.Alignment = System.Drawing.StringAlignment.Center
        Me.epDetails.TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.epDetails.TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.epDetails.TitleStyle.Border = DevComponents.DotNetBar.eBorderType.RaisedInner
        Me.epDetails.TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.epDetails.TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.epDetails.TitleStyle.GradientAngle = 90
        Me.epDetails.TitleText = "裝置資訊(點幾以顯示)"
        '
        'atDetails
        '
        Me.atDetails.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atDetails.BackColor = System.Drawing.SystemColors.Window
        Me.atDetails.BackgroundStyle.Class = "TreeBorderKey"
        Me.atDetails.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atDetails.Columns.Add(Me.chName)
        Me.atDetails.Columns.Add(Me.chValue)
        Me.atDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atDetails.DoubleClickTogglesNode = False
        Me.atDetails.DragDropEnabled = False
        Me.atDetails.DragDropNodeCopyEnabled = False
        Me.atDetails.ExpandWidth = 0
        Me.atDetails.ForeColor = System.Drawing.SystemColors.ControlText
        Me.atDetails.GridColumnLines = False
        Me.atDetails.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atDetails.Location = New System.Drawing.Point(0, 26)
        Me.atDetails.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.atDetails.Name = "atDetails"
        Me.atDetails.NodesConnector = Me.NodeConnector2
        Me.atDetails.NodeStyle = Me.ElementStyle2
        Me.atDetails.PathSeparator = ";"
        Me.atDetails.Size = New System.Drawing.Size(799, 185)
        Me.atDetails.Styles.Add(Me.ElementStyle2)
        Me.atDetails.Styles.Add(Me.ElementStyle3)
        Me.atDetails.TabIndex = 225
        '
        'chName
        '
        Me.chName.Name = "chName"
        Me.chName.Text = "Name"
        Me.chName.Width.Absolute = 150
        '
        'chValue
        '
        Me.chValue.Name = "chValue"
        Me.chValue.Text = "值"
        Me.chValue.Width.Absolute = 600
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle3
        '
        Me.ElementStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ElementStyle3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ElementStyle3.BackColorGradientAngle = 90
        Me.ElementStyle3.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderBottomWidth = 1
        Me.ElementStyle3.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle3.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderLeftWidth = 1
        Me.ElementStyle3.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderRightWidth = 1
        Me.ElementStyle3.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderTopWidth = 1
        Me.ElementStyle3.CornerDiameter = 4
        Me.ElementStyle3.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle3.Description = "Blue"
        Me.ElementStyle3.Name = "ElementStyle3"
        Me.ElementStyle3.PaddingBottom = 1
        Me.ElementStyle3.PaddingLeft = 1
        Me.ElementStyle3.PaddingRight = 1
        Me.ElementStyle3.PaddingTop = 1
        Me.ElementStyle3.TextColor = System.Drawing.Color.Black
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.Location = New System.Drawing.Point(0, 325)
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Size = New System.Drawing.Size(799, 3)
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitter1.TabIndex = 25
        Me.ExpandableSplitter1.TabStop = False
        '
        'atHiddenDevice
        '
        Me.atHiddenDevice.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atHiddenDevice.BackColor = System.Drawing.SystemColors.Window
        Me.atHiddenDevice.BackgroundStyle.Class = "TreeBorderKey"
        Me.atHiddenDevice.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atHiddenDevice.Columns.Add(Me.chDevices)
        Me.atHiddenDevice.ColumnsVisible = False
        Me.atHiddenDevice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atHiddenDevice.DragDropEnabled = False
        Me.atHiddenDevice.GridColumnLines = False
        Me.atHiddenDevice.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atHiddenDevice.Location = New System.Drawing.Point(0, 51)
        Me.atHiddenDevice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.atHiddenDevice.Name = "atHiddenDevice"
        Me.atHiddenDevice.NodesConnector = Me.NodeConnector1
        Me.atHiddenDevice.NodeSpacing = 5
        Me.atHiddenDevice.NodeStyle = Me.ElementStyle1
        Me.atHiddenDevice.PathSeparator = ";"
        Me.atHiddenDevice.Size = New System.Drawing.Size(799, 274)
        Me.atHiddenDevice.Styles.Add(Me.ElementStyle1)
        Me.atHiddenDevice.TabIndex = 26
        '
        'chDevices
        '
        Me.chDevices.Name = "chDevices"
        Me.chDevices.Text = "裝置"
        Me.chDevices.Width.Absolute = 700
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(799, 569)
        Me.Controls.Add(Me.atHiddenDevice)
        Me.Controls.Add(Me.ExpandableSplitter1)
        Me.Controls.Add(Me.epDetails)
        Me.Controls.Add(Me.Bar2)
        Me.Controls.Add(Me.Bar1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar1.ResumeLayout(False)
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.epDetails.ResumeLayout(False)
        CType(Me.atDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.atHiddenDevice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents biRefresh As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biUninstall As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biClose As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Bar2 As DevComponents.DotNetBar.Bar
    Friend WithEvents liStatus As DevComponents.DotNetBar.LabelItem
    Friend WithEvents biExpandAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCheckAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
    Friend WithEvents biDeviceManager As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cbiShowType As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents BalloonTip1 As DevComponents.DotNetBar.BalloonTip
    Friend WithEvents epDetails As DevComponents.DotNetBar.ExpandablePanel
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents atHiddenDevice As DevComponents.AdvTree.AdvTree
    Friend WithEvents chDevices As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents atDetails As DevComponents.AdvTree.AdvTree
    Friend WithEvents chName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle3 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents biUSBStorageHistory As DevComponents.DotNetBar.ButtonItem

End Class
