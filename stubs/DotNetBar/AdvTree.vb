' Stand-in for DevComponents AdvTree (DotNetBar2): a custom-drawn tree with columns and checkboxes.
Namespace DevComponents.AdvTree

    ' A header row, then a row per shown node: cell i in column i, column 0 indented by level with
    ' checkbox, image and text. Laid out anew at each paint and hit test.
    Public Class AdvTree
        Inherits ScrollableControl
        Implements ComponentModel.ISupportInitialize

        Private Const CB = 18, TF = TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis
        Private sel As Node, rows As New List(Of Node), hh As Integer
        Public ReadOnly Property Nodes As New NodeCollection(Nothing, Me)
        Public ReadOnly Property Columns As New ColumnHeaderCollection(Me)
        Public ReadOnly Property Styles As New List(Of DotNetBar.ElementStyle)
        Public ReadOnly Property BackgroundStyle As New DotNetBar.ElementStyle
        Public Property NodeStyle As DotNetBar.ElementStyle
        Public Property NodesConnector As NodeConnector
        Public Property CheckBoxImageChecked As Image
        Public Property CheckBoxImageIndeterminate As Image
        Public Property CheckBoxImageUnChecked As Image
        Public Property ColumnsVisible As Boolean = True
        Public Property NodeSpacing As Integer
        Public Property DoubleClickTogglesNode As Boolean
        Public Property DragDropEnabled As Boolean
        Public Property DragDropNodeCopyEnabled As Boolean
        Public Property ExpandWidth As Integer
        Public Property GridColumnLines As Boolean
        Public Property LicenseKey As String
        Public Property PathSeparator As String
        Public Event NodeClick(sender As Object, e As TreeNodeMouseEventArgs)
        Public Event SelectedIndexChanged As EventHandler
        Public Event AfterCheck(sender As Object, e As AdvTreeCellEventArgs)

        Public Sub New()
            DoubleBuffered = True
            AutoScroll = True
        End Sub

        Public Property SelectedNode As Node
            Get
                Return sel
            End Get
            Set(value As Node)
                If value Is sel Then Return
                sel = value
                Invalidate()
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub ExpandAll()
            SetAll(Nodes, True)
        End Sub

        Public Sub CollapseAll()
            SetAll(Nodes, False)
        End Sub

        Private Sub SetAll(ns As NodeCollection, v As Boolean)
            For Each n In ns
                n.Expanded = v
                SetAll(n.Nodes, v)
            Next
        End Sub

        ' A selected node that left the tree is unselected.
        Friend Sub Changed()
            If sel IsNot Nothing AndAlso sel.Tree() IsNot Me Then SelectedNode = Nothing
            Invalidate()
        End Sub

        Friend Sub RaiseAfterCheck(c As Cell)
            Invalidate()
            RaiseEvent AfterCheck(Me, New AdvTreeCellEventArgs(c))
        End Sub

        ' Left edge of column i in client coordinates.
        Private Function ColX(i As Integer) As Integer
            Dim x = AutoScrollPosition.X
            For k = 0 To i - 1
                If Columns(k).Visible Then x += Columns(k).Width.Absolute
            Next
            Return x
        End Function

        ' Sets rows, node looks (Style over NodeStyle over the tree's), cell bounds and scroll size.
        Friend Sub DoLayout()
            rows.Clear()
            hh = If(ColumnsVisible AndAlso Columns.Count > 0, Font.Height + 6, 0)
            Dim p = AutoScrollPosition, y = hh + p.Y, w = 0
            Place(Nodes, 0, y, w)
            AutoScrollMinSize = New Size(Math.Max(w, ColX(Columns.Count)) - p.X, y - p.Y)
        End Sub

        Private Sub Place(ns As NodeCollection, level As Integer, ByRef y As Integer, ByRef w As Integer)
            For Each n In ns
                n.F = Font
                n.FC = ForeColor
                For Each s In {NodeStyle, n.Style}
                    If s?.Font IsNot Nothing Then n.F = s.Font
                    If s IsNot Nothing AndAlso Not s.TextColor.IsEmpty Then n.FC = s.TextColor
                Next
                Dim h = Math.Max(n.F.Height + 2, If(n.Image?.Height, 0)) + NodeSpacing
                For i = 0 To n.Cells.Count - 1
                    Dim c = n.Cells(i), x = ColX(i) + 4, lead = 0
                    If i = 0 Then
                        x += level * 20
                        lead = If(n.CheckBoxVisible, CB, 0) + If(n.Image Is Nothing, 0, n.Image.Width + 3)
                    End If
                    c.mBounds = Rectangle.Empty
                    c.TextR = Rectangle.Empty
                    If i = 0 AndAlso Columns.Count = 0 OrElse i < Columns.Count AndAlso Columns(i).Visible Then
                        c.mBounds = New Rectangle(x, y, lead + TextRenderer.MeasureText("" & c.Text, n.F, Size.Empty, TF).Width, h)
                        c.TextR = New Rectangle(x + lead, y, If(Columns.Count = 0, ClientSize.Width, ColX(i + 1)) - x - lead, h)
                        w = Math.Max(w, c.mBounds.Right + 4)
                    End If
                Next
                rows.Add(n)
                y += h
                If n.Expanded Then Place(n.Nodes, level + 1, y, w)
            Next
        End Sub

        ' Fits column c to its caption and its widest shown cell.
        Friend Sub Fit(c As ColumnHeader)
            DoLayout()
            Dim i = Columns.IndexOf(c), w = TextRenderer.MeasureText("" & c.Text, Font).Width + 8
            For Each n In rows
                If i < n.Cells.Count AndAlso Not n.Cells(i).mBounds.IsEmpty Then w = Math.Max(w, n.Cells(i).mBounds.Right + 4 - ColX(i))
            Next
            c.Width.Absolute = w
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            DoLayout()
            Dim g = e.Graphics, cw = ClientSize.Width
            For Each n In rows
                Dim r = n.Cells(0).mBounds, img = {CheckBoxImageUnChecked, CheckBoxImageChecked, CheckBoxImageIndeterminate}(n.CheckState)
                If n Is sel Then g.FillRectangle(SystemBrushes.Highlight, 0, r.Y, cw, r.Height)
                If n.CheckBoxVisible Then
                    ' CheckBoxState: Unchecked 1, Checked 5, Mixed 9; Disabled adds 3.
                    If img Is Nothing Then CheckBoxRenderer.DrawCheckBox(g, New Point(r.X + 1, r.Y + (r.Height - 13) \ 2), CType(1 + 4 * n.CheckState + If(Enabled, 0, 3), VisualStyles.CheckBoxState)) Else g.DrawImage(img, r.X, r.Y + (r.Height - img.Height) \ 2, img.Width, img.Height)
                    r.X += CB
                End If
                If n.Image IsNot Nothing Then g.DrawImage(n.Image, r.X, r.Y + (r.Height - n.Image.Height) \ 2, n.Image.Width, n.Image.Height)
                For Each c In n.Cells
                    TextRenderer.DrawText(g, c.Text, n.F, c.TextR, If(Not Enabled, SystemColors.GrayText, If(n Is sel, SystemColors.HighlightText, n.FC)), TF)
                Next
            Next
            If hh = 0 Then Return
            g.FillRectangle(SystemBrushes.Control, 0, 0, cw, hh)
            For i = 0 To Columns.Count - 1
                If Not Columns(i).Visible Then Continue For
                Dim r As New Rectangle(ColX(i), 0, Columns(i).Width.Absolute, hh)
                ControlPaint.DrawBorder3D(g, r, Border3DStyle.Etched)
                r.Inflate(-4, 0)
                TextRenderer.DrawText(g, Columns(i).Text, Font, r, SystemColors.ControlText, TF)
            Next
        End Sub

        ' Left on a shown checkbox toggles it; left or right selects the node, then NodeClick.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            DoLayout()
            Dim n = rows.Find(Function(x) x.Cells(0).mBounds.Top <= e.Y AndAlso e.Y < x.Cells(0).mBounds.Bottom)
            If n Is Nothing OrElse e.Y < hh OrElse e.Button <> MouseButtons.Left AndAlso e.Button <> MouseButtons.Right Then Return
            Dim x0 = n.Cells(0).mBounds.X
            If e.Button = MouseButtons.Left AndAlso n.CheckBoxVisible AndAlso e.X >= x0 AndAlso e.X < x0 + CB Then n.Checked = Not n.Checked
            SelectedNode = n
            RaiseEvent NodeClick(Me, New TreeNodeMouseEventArgs(n, e.Button, e.X, e.Y))
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ' Cells(0) holds the node's own Text.
    Public Class Node
        Friend Coll As NodeCollection, F As Font, FC As Color
        Private mExp As Boolean, mState As CheckState
        Public ReadOnly Property Nodes As New NodeCollection(Me, Nothing)
        Public ReadOnly Property Cells As New CellCollection(Me)
        Public Property Tag As Object
        Public Property Image As Image
        Public Property Style As DotNetBar.ElementStyle
        Public Property CheckBoxVisible As Boolean
        Public Property CheckBoxThreeState As Boolean

        Public Sub New(Optional text As String = "")
            Cells.Add(New Cell(text))
        End Sub

        Public ReadOnly Property Parent As Node
            Get
                Return Coll?.Owner
            End Get
        End Property

        Friend Function Tree() As AdvTree
            Return If(Parent Is Nothing, Coll?.Tree, Parent.Tree())
        End Function

        Friend Sub Changed()
            Tree()?.Changed()
        End Sub

        Public Property Text As String
            Get
                Return Cells(0).Text
            End Get
            Set(value As String)
                Cells(0).Text = value
            End Set
        End Property

        ' AfterCheck only on a real change.
        Public Property CheckState As CheckState
            Get
                Return mState
            End Get
            Set(value As CheckState)
                If value = mState Then Return
                mState = value
                Tree()?.RaiseAfterCheck(Cells(0))
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return mState = CheckState.Checked
            End Get
            Set(value As Boolean)
                CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return mExp
            End Get
            Set(value As Boolean)
                mExp = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property HasChildNodes As Boolean
            Get
                Return Nodes.Count > 0
            End Get
        End Property

        Public Sub Expand()
            Expanded = True
        End Sub

        Public Sub Collapse()
            Expanded = False
        End Sub

        Public Sub Remove()
            Coll?.Remove(Me)
        End Sub
    End Class

    ' Children of Owner, or roots of Tree.
    Public Class NodeCollection
        Inherits ObjectModel.Collection(Of Node)
        Friend ReadOnly Owner As Node, Tree As AdvTree

        Friend Sub New(owner As Node, tree As AdvTree)
            Me.Owner = owner
            Me.Tree = tree
        End Sub

        Private Sub Changed()
            If Owner Is Nothing Then Tree.Changed() Else Owner.Changed()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Node)
            item.Coll = Me
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Coll = Nothing
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each n In Me
                n.Coll = Nothing
            Next
            MyBase.ClearItems()
            Changed()
        End Sub
    End Class

    Public Class Cell
        Friend Owner As Node, mBounds, TextR As Rectangle
        Private mText As String

        Public Sub New(text As String)
            mText = text
        End Sub

        Public ReadOnly Property Parent As Node
            Get
                Return Owner
            End Get
        End Property

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value
                Owner?.Changed()
            End Set
        End Property

        ' Drawn content (checkbox, image, text), client coordinates.
        Public ReadOnly Property Bounds As Rectangle
            Get
                Owner?.Tree()?.DoLayout()
                Return mBounds
            End Get
        End Property
    End Class

    Public Class CellCollection
        Inherits ObjectModel.Collection(Of Cell)
        Private ReadOnly owner As Node

        Friend Sub New(owner As Node)
            Me.owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Cell)
            item.Owner = owner
            MyBase.InsertItem(index, item)
            owner.Changed()
        End Sub
    End Class

    Public Class ColumnHeader
        Inherits ComponentModel.Component
        Friend Tree As AdvTree
        Public Property Name As String
        Public Property Text As String
        Public Property Visible As Boolean = True
        Public ReadOnly Property Width As New ColumnWidth

        Public Sub AutoSize()
            Tree?.Fit(Me)
        End Sub
    End Class

    Public Class ColumnWidth
        Public Property Absolute As Integer
    End Class

    Public Class ColumnHeaderCollection
        Inherits ObjectModel.Collection(Of ColumnHeader)
        Private ReadOnly tree As AdvTree

        Friend Sub New(tree As AdvTree)
            Me.tree = tree
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ColumnHeader)
            item.Tree = tree
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class NodeConnector
        Inherits ComponentModel.Component
        Public Property LineColor As Color
    End Class

    Public Class TreeNodeMouseEventArgs
        Inherits MouseEventArgs
        Public ReadOnly Property Node As Node

        Public Sub New(node As Node, button As MouseButtons, x As Integer, y As Integer)
            MyBase.New(button, 1, x, y, 0)
            Me.Node = node
        End Sub
    End Class

    Public Class AdvTreeCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Cell As Cell

        Public Sub New(cell As Cell)
            Me.Cell = cell
        End Sub
    End Class

End Namespace
