''' <summary>
''' Scales sizes by the screen's DPI; at 96 dpi nothing changes.
''' </summary>
Public Module DPI

    Public Function GetDPIScale() As Single
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            Return g.DpiX / 96
        End Using
    End Function

    Public Sub SetBarHeight(ByVal objBar As DevComponents.DotNetBar.Bar, ByVal WithImage As Boolean)
        objBar.Height = CInt(objBar.Height * GetDPIScale())
    End Sub

    Public Sub SetAdvTreeColumnWidth(ByVal objAdvTree As DevComponents.AdvTree.AdvTree)
        For Each objColumnHeader As DevComponents.AdvTree.ColumnHeader In objAdvTree.Columns
            objColumnHeader.Width.Absolute = CInt(objColumnHeader.Width.Absolute * GetDPIScale())
        Next
    End Sub

    Public Sub SetAdvTreeNodeSpacing(ByVal objAdvTree As DevComponents.AdvTree.AdvTree)
        objAdvTree.NodeSpacing = CInt(objAdvTree.NodeSpacing * GetDPIScale())
    End Sub

    Public Sub SetComboBoxItemSize(ByVal objComboBoxItem As DevComponents.DotNetBar.ComboBoxItem)
        objComboBoxItem.ComboWidth = CInt(objComboBoxItem.ComboWidth * GetDPIScale())
        objComboBoxItem.ItemHeight = CInt(objComboBoxItem.ItemHeight * GetDPIScale())
        objComboBoxItem.DropDownHeight = CInt(objComboBoxItem.DropDownHeight * GetDPIScale())
    End Sub

    ''' <summary>
    ''' A node's row is as high as its image, so the image is brought to Size times the scale.
    ''' </summary>
    Public Sub SetAdvTreeNodeHeight(ByVal objNode As DevComponents.AdvTree.Node, Optional ByVal Size As Integer = 16)
        If objNode.Image Is Nothing Then Exit Sub
        Dim intSize As Integer = CInt(Size * GetDPIScale())
        objNode.Image = New Bitmap(objNode.Image, intSize, intSize)
    End Sub

End Module
