Public Module FormSetting

    ''' <summary>
    ''' Gives the control and all controls in it, nested ones too, the size of the system's message
    ''' font, keeping each one's family and style.
    ''' </summary>
    Public Sub SetFormAllControlsFontSize(ByVal objControl As Control)
        objControl.Font = New Font(objControl.Font.FontFamily, SystemFonts.MessageBoxFont.SizeInPoints, objControl.Font.Style)
        For Each objChild As Control In objControl.Controls
            SetFormAllControlsFontSize(objChild)
        Next
    End Sub

    ''' <summary>
    ''' Sets or clears the wait cursor on the form, and on objControl when it isn't Nothing.
    ''' </summary>
    Public Sub WaitCursor(ByVal Wait As Boolean, ByVal objForm As Form, ByVal objControl As Control)
        Dim objCursor As Cursor = If(Wait, Cursors.WaitCursor, Cursors.Default)
        objForm.Cursor = objCursor
        If objControl IsNot Nothing Then objControl.Cursor = objCursor
    End Sub

End Module
