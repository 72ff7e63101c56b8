Public Module ShowHelpTip

    ''' <summary>
    ''' Runs before the help balloon shows and gives it the help look: the system question icon in
    ''' its caption.
    ''' </summary>
    Public Sub BalloonTip_BalloonDisplaying(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, DevComponents.DotNetBar.BalloonTip).CaptionImage = MyClsIcon.GetSystemQuestionIconByDPI(16).ToBitmap
    End Sub

End Module
