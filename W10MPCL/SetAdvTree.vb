Public Module SetAdvTree

    ''' <summary>
    ''' A single click on a node's text expands or collapses it.
    ''' </summary>
    Public AdvTreeExpandSubNodeByOneClick As Boolean = True

    ''' <summary>
    ''' Class nodes: bold text.
    ''' </summary>
    Public Sub SetNodeAsRootElementStyle(ByVal objNode As DevComponents.AdvTree.Node)
        objNode.Style = New DevComponents.DotNetBar.ElementStyle With {.Font = New Font(SystemFonts.MessageBoxFont, FontStyle.Bold)}
    End Sub

    ''' <summary>
    ''' Hidden devices: grey text.
    ''' </summary>
    Public Sub SetNodeAsDisabledElementStyle(ByVal objNode As DevComponents.AdvTree.Node)
        objNode.Style = New DevComponents.DotNetBar.ElementStyle With {.TextColor = SystemColors.GrayText}
    End Sub

    ''' <summary>
    ''' The number of nodes, at every level, whose checkbox is visible and checked.
    ''' </summary>
    Public Function GetCheckedVisibleNodeCount(ByVal Nodes As DevComponents.AdvTree.NodeCollection) As Integer
        Dim intCount As Integer
        For Each objNode As DevComponents.AdvTree.Node In Nodes
            If objNode.CheckBoxVisible AndAlso objNode.Checked Then intCount += 1
            intCount += GetCheckedVisibleNodeCount(objNode.Nodes)
        Next
        Return intCount
    End Function

End Module
