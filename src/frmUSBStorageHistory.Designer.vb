<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUSBStorageHistory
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.atUSBStorage = New DevComponents.AdvTree.AdvTree()
        Me.chName = New DevComponents.AdvTree.ColumnHeader()
        Me.chSerialNumber = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        CType(Me.atUSBStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'atUSBStorage
        '
        Me.atUSBStorage.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atUSBStorage.BackColor = System.Drawing.SystemColors.Window
        Me.atUSBStorage.BackgroundStyle.Class = "TreeBorderKey"
        Me.atUSBStorage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atUSBStorage.Columns.Add(Me.chName)
        Me.atUSBStorage.Columns.Add(Me.chSerialNumber)
        Me.atUSBStorage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atUSBStorage.DoubleClickTogglesNode = False
        Me.atUSBStorage.DragDropEnabled = False
        Me.atUSBStorage.ExpandWidth = 0
        Me.atUSBStorage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.atUSBStorage.GridColumnLines = False
        Me.atUSBStorage.Location = New System.Drawing.Point(0, 0)
        Me.atUSBStorage.Name = "atUSBStorage"
        Me.atUSBStorage.NodesConnector = Me.NodeConnector1
        Me.atUSBStorage.NodeStyle = Me.ElementStyle1
        Me.atUSBStorage.PathSeparator = ";"
        Me.atUSBStorage.Size = New System.Drawing.Size(584, 261)
        Me.atUSBStorage.Styles.Add(Me.ElementStyle1)
        Me.atUSBStorage.TabIndex = 0
        '
        'chName
        '
        Me.chName.Name = "chName"
        Me.chName.Text = "Name"
        Me.chName.Width.Absolute = 300
        '
        'chSerialNumber
        '
        Me.chSerialNumber.Name = "chSerialNumber"
        Me.chSerialNumber.Text = "序號"
        Me.chSerialNumber.Width.Absolute = 260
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
        'frmUSBStorageHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(584, 261)
        Me.Controls.Add(Me.atUSBStorage)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Name = "frmUSBStorageHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "已連接過的USB儲存裝置"
        CType(Me.atUSBStorage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents atUSBStorage As DevComponents.AdvTree.AdvTree
    Friend WithEvents chName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chSerialNumber As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle

End Class
