' Stand-in for DevComponents DotNetBar: tool bar and status bar; the items are ToolStripItems.
Namespace DevComponents.DotNetBar

    Public Class Bar
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        ''' <summary>
        ''' Read only by EndInit, so an item added after it never appears on the bar, unlike
        ''' DotNetBar, where the shown bar follows changes to Items.
        ''' </summary>
        Public ReadOnly Property Items As New List(Of BaseItem)
        Public Property BarType As eBarType
        Public Property IsMaximized As Boolean
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ' Shows Items on a child ToolStrip (StatusStrip for StatusBar), a separator before a BeginGroup.
        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
            Dim strip = If(BarType = eBarType.StatusBar, New StatusStrip With {.SizingGrip = False}, New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden})
            strip.Dock = DockStyle.Fill
            strip.Font = Font
            ' Mono measures the items anew once shown: lay out again then.
            AddHandler strip.HandleCreated, Sub() strip.BeginInvoke(New MethodInvoker(AddressOf strip.PerformLayout))
            Controls.Add(strip)
            For Each it In Items
                If it.BeginGroup AndAlso strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator)
                If TypeOf it Is LabelItem Then CType(it, LabelItem).Spring = CType(it, LabelItem).Stretch
                If TypeOf it Is ControlContainerItem AndAlso CType(it, ControlContainerItem).ItemAlignment = eItemAlignment.Far Then CType(it, ToolStripItem).Alignment = ToolStripItemAlignment.Right
                strip.Items.Add(CType(it, ToolStripItem))
            Next
        End Sub
    End Class

    ' The items are ToolStripItems.
    Public Interface BaseItem
        Property BeginGroup As Boolean
    End Interface

    Public Class ButtonItem
        Inherits ToolStripButton
        Implements BaseItem
        Private ReadOnly menu As New ContextMenuStrip
        Public ReadOnly Property SubItems As New List(Of BaseItem)
        Public Property AutoCheckOnClick As Boolean
        Public Property BeginGroup As Boolean Implements BaseItem.BeginGroup
        Public Property ButtonStyle As eButtonStyle
        ''' <summary>
        ''' Ignored, and the constructor turns image scaling off, so each image keeps its own size,
        ''' whereas DotNetBar draws item images at this size.
        ''' </summary>
        Public Property ImageFixedSize As Size
        Public Property ImagePosition As eImagePosition

        Public Sub New()
            ImageScaling = ToolStripItemImageScaling.None
            TextImageRelation = TextImageRelation.ImageAboveText
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If AutoCheckOnClick Then Checked = Not Checked
            MyBase.OnClick(e)
        End Sub

        ' Shows SubItems as a context menu at screen point p.
        Public Sub PopupMenu(p As Point)
            menu.Items.Clear()
            For Each s As ButtonItem In SubItems
                menu.Items.Add(s.Text, s.Image, Sub() s.PerformClick())
            Next
            menu.Show(p)
        End Sub
    End Class

    Public Class LabelItem
        Inherits ToolStripStatusLabel
        Implements BaseItem
        Public Property BeginGroup As Boolean Implements BaseItem.BeginGroup
        Public Property Stretch As Boolean

        Public Sub New()
            TextAlign = ContentAlignment.MiddleLeft
        End Sub
    End Class

    ' New() makes the drop-down list; New(name, text) an entry of it, shown by its Text.
    Public Class ComboBoxItem
        Inherits ToolStripComboBox
        Implements BaseItem
        Public Property BeginGroup As Boolean Implements BaseItem.BeginGroup
        Public Property ItemHeight As Integer

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            ComboBox.DisplayMember = "Text"
        End Sub

        Public Sub New(name As String, text As String)
            Me.Name = name
            Me.Text = text
        End Sub

        Public Property ComboWidth As Integer
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property
    End Class

    ' Hosts Control in a panel on the bar.
    Public Class ControlContainerItem
        Inherits ToolStripControlHost
        Implements BaseItem
        Public Property AllowItemResize As Boolean
        Public Property BeginGroup As Boolean Implements BaseItem.BeginGroup
        Public Property ItemAlignment As eItemAlignment
        Public Property MenuVisibility As eMenuVisibility

        Public Sub New()
            MyBase.New(New Panel)
            AutoSize = False
        End Sub

        Public Shadows Property Control As Control
            Get
                ' Throws when no control was set, unlike DotNetBar, which gives Nothing; setting
                ' it twice keeps returning the first control.
                Return MyBase.Control.Controls(0)
            End Get
            Set(value As Control)
                Size = value.Size
                MyBase.Control.MinimumSize = value.Size
                value.Dock = DockStyle.Fill
                MyBase.Control.Controls.Add(value)
            End Set
        End Property

        ' Mono's host disposes its control from the finalizer too; only a real Dispose may.
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class ContextMenuBar
        Inherits ComponentModel.Component
        ''' <summary>
        ''' Only held: this stub shows none of these items, while DotNetBar's context menu bar pops
        ''' them up.
        ''' </summary>
        Public ReadOnly Property Items As New List(Of BaseItem)
        Public Property Style As eDotNetBarStyle
    End Class

End Namespace
