' Stand-in for DevComponents DotNetBar: balloon tip, expandable panel, splitter, styles and enums.
Namespace DevComponents.DotNetBar

    ' Hovering a control shows its caption and text in a borderless form below it.
    Public Class BalloonTip
        Inherits ComponentModel.Component
        Private ReadOnly tips As New Dictionary(Of Control, String())
        Private tip As Form
        Public Property CaptionImage As Image
        Public Event BalloonDisplaying As EventHandler

        Public Sub SetBalloonCaption(c As Control, caption As String)
            Entry(c)(0) = caption
        End Sub

        Public Sub SetBalloonText(c As Control, text As String)
            Entry(c)(1) = text
        End Sub

        Private Function Entry(c As Control) As String()
            If Not tips.ContainsKey(c) Then
                tips(c) = {"", ""}
                AddHandler c.MouseEnter, AddressOf ShowTip
                AddHandler c.MouseHover, AddressOf ShowTip
                AddHandler c.MouseLeave, AddressOf HideTip
            End If
            Return tips(c)
        End Function

        Private Sub HideTip()
            tip?.Close()
            tip = Nothing
        End Sub

        Private Sub ShowTip(sender As Object, e As EventArgs)
            If tip IsNot Nothing Then Return
            RaiseEvent BalloonDisplaying(Me, EventArgs.Empty)
            Dim c As Control = sender, p = c.PointToScreen(New Point(c.Width, c.Height))
            tip = New Balloon(tips(c)(0), tips(c)(1), CaptionImage, c.Font)
            tip.Location = New Point(Math.Max(0, p.X - tip.Width), p.Y)
            tip.Show(c.FindForm())
        End Sub

        ' Text is the caption, drawn at the top after the image; a Label holds the text.
        Private Class Balloon
            Inherits Form
            Private ReadOnly img As Image, capH As Integer

            Public Sub New(caption As String, txt As String, image As Image, f As Font)
                img = image
                Text = caption
                Font = f
                FormBorderStyle = FormBorderStyle.None
                ShowInTaskbar = False
                StartPosition = FormStartPosition.Manual
                BackColor = SystemColors.Info
                capH = Math.Max(f.Height, If(img?.Height, 0)) + 8
                Dim sz = TextRenderer.MeasureText(txt, f, New Size(360, 0), TextFormatFlags.WordBreak)
                Controls.Add(New Label With {.Text = txt, .Bounds = New Rectangle(New Point(8, capH), sz)})
                ClientSize = New Size(Math.Max(sz.Width, TextRenderer.MeasureText(caption, f).Width + If(img?.Width + 4, 0)) + 16, capH + sz.Height + 8)
            End Sub

            Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
                Get
                    Return True
                End Get
            End Property

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                Dim x = 8
                If img IsNot Nothing Then
                    e.Graphics.DrawImage(img, x, (capH - img.Height) \ 2, img.Width, img.Height)
                    x += img.Width + 4
                End If
                TextRenderer.DrawText(e.Graphics, Text, Font, New Point(x, (capH - Font.Height) \ 2), ForeColor)
                e.Graphics.DrawRectangle(SystemPens.WindowFrame, 0, 0, Width - 1, Height - 1)
            End Sub
        End Class
    End Class

    ' With ExpandOnTitleClick a click on the title bar collapses or expands the panel.
    Public Class ExpandablePanel
        Inherits Panel
        Private Const TH = 26
        Private mExp As Boolean = True, mH As Integer
        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DisabledBackColor As Color
        Public Property ExpandOnTitleClick As Boolean
        Public Property HideControlsWhenCollapsed As Boolean
        Public Property TitleText As String
        ''' <summary>
        ''' Only TitleStyle.Alignment is read, by OnPaint; the other style colors, borders and
        ''' gradients are never drawn, whereas DotNetBar paints the title and body with them.
        ''' </summary>
        Public ReadOnly Property Style As New ItemStyle
        Public ReadOnly Property TitleStyle As New ItemStyle

        Public Property Expanded As Boolean
            Get
                Return mExp
            End Get
            Set(value As Boolean)
                If value = mExp Then Return
                If Not value Then mH = Height
                mExp = value
                Height = If(value, mH, TH)
                For Each c As Control In Controls
                    If HideControlsWhenCollapsed Then c.Visible = value
                Next
            End Set
        End Property

        ' Docked children fill the area below the title.
        Public Sub New()
            Padding = New Padding(0, TH, 0, 0)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim r As New Rectangle(0, 0, Width, TH)
            ControlPaint.DrawButton(e.Graphics, r, ButtonState.Normal)
            ' StringAlignment Near/Center/Far equal TextFormatFlags Left/HorizontalCenter/Right.
            TextRenderer.DrawText(e.Graphics, TitleText, Font, r, ForeColor, CType(TitleStyle.Alignment, TextFormatFlags) Or TextFormatFlags.VerticalCenter)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If ExpandOnTitleClick AndAlso e.Y < TH Then Expanded = Not Expanded
        End Sub
    End Class

    Public Class ItemStyleColor
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    Public Class ItemStyle
        Public Property Alignment As StringAlignment
        Public ReadOnly Property BackColor1 As New ItemStyleColor
        Public ReadOnly Property BackColor2 As New ItemStyleColor
        Public ReadOnly Property BorderColor As New ItemStyleColor
        Public ReadOnly Property ForeColor As New ItemStyleColor
        Public Property Border As eBorderType
        Public Property GradientAngle As Integer
    End Class

    Public Class ExpandableSplitter
        Inherits Splitter
        ''' <summary>
        ''' All these colors, scheme parts and Style are only stored; the base Splitter paints none
        ''' of them and has no expand button, unlike DotNetBar's expandable splitter.
        ''' </summary>
        Public Property BackColor2 As Color
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property ExpandFillColor As Color
        Public Property ExpandFillColorSchemePart As eColorSchemePart
        Public Property ExpandLineColor As Color
        Public Property ExpandLineColorSchemePart As eColorSchemePart
        Public Property GripDarkColor As Color
        Public Property GripDarkColorSchemePart As eColorSchemePart
        Public Property GripLightColor As Color
        Public Property GripLightColorSchemePart As eColorSchemePart
        Public Property HotBackColor As Color
        Public Property HotBackColor2 As Color
        Public Property HotBackColor2SchemePart As eColorSchemePart
        Public Property HotBackColorSchemePart As eColorSchemePart
        Public Property HotExpandFillColor As Color
        Public Property HotExpandFillColorSchemePart As eColorSchemePart
        Public Property HotExpandLineColor As Color
        Public Property HotExpandLineColorSchemePart As eColorSchemePart
        Public Property HotGripDarkColor As Color
        Public Property HotGripDarkColorSchemePart As eColorSchemePart
        Public Property HotGripLightColor As Color
        Public Property HotGripLightColorSchemePart As eColorSchemePart
        Public Property Style As eSplitterStyle
    End Class

    Public Class ElementStyle
        Inherits ComponentModel.Component
        Public Property Name As String
        Public Property [Class] As String
        Public Property Description As String
        Public Property Font As Font
        Public Property TextColor As Color
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackColorGradientAngle As Integer
        Public Property BorderColor As Color
        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottomWidth As Integer
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property BorderTopWidth As Integer
        Public Property CornerDiameter As Integer
        Public Property CornerType As eCornerType
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
    End Class

    ''' <summary>
    ''' Holds only two styles; DotNetBar's enum has many more, such as Office2007.
    ''' </summary>
    Public Enum eDotNetBarStyle
        Office2010
        Metro
    End Enum

    ' 0 is a tool bar.
    Public Enum eBarType
        StatusBar = 1
    End Enum

    Public Enum eButtonStyle
        ImageAndText
    End Enum

    Public Enum eImagePosition
        Top
    End Enum

    ' 0 is near.
    Public Enum eItemAlignment
        Far = 1
    End Enum

    Public Enum eMenuVisibility
        VisibleAlways
    End Enum

    Public Enum eColorSchemePart
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
        BarBackground
        BarDockedBorder
        ItemText
        ItemPressedBackground
        ItemPressedBackground2
    End Enum

    Public Enum eBorderType
        SingleLine
        RaisedInner
    End Enum

    Public Enum eCornerType
        Square
    End Enum

    Public Enum eStyleBorderType
        Solid
    End Enum

    Public Enum eSplitterStyle
        Office2007
    End Enum

End Namespace
