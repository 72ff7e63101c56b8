Public Module MyClsIcon

    ''' <summary>
    ''' The suite's image DLL, beside the program.
    ''' </summary>
    Private ReadOnly ImageDLL As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "W10MPImage.dll")

    <DllImport("user32.dll", CharSet:=CharSet.Unicode)>
    Private Function PrivateExtractIcons(ByVal szFileName As String, ByVal nIconIndex As Integer, ByVal cxIcon As Integer, ByVal cyIcon As Integer, ByVal phicon As IntPtr(), ByVal piconid As IntPtr, ByVal nIcons As Integer, ByVal flags As Integer) As Integer
    End Function

    ''' <summary>
    ''' The icon at Index in File, Size pixels times the DPI scale; Nothing when there is none.
    ''' </summary>
    Public Function ExtractSpecifiedSizeIconByDPI(ByVal File As String, ByVal Index As Integer, ByVal Size As Integer) As Icon
        Dim intSize As Integer = CInt(Size * DPI.GetDPIScale)
        Dim hIcons(0) As IntPtr
        If PrivateExtractIcons(File, Index, intSize, intSize, hIcons, IntPtr.Zero, 1, 0) < 1 OrElse hIcons(0) = IntPtr.Zero Then Return Nothing
        Return Icon.FromHandle(hIcons(0))
    End Function

    Public Function GetImageFromMyDLLByDPI(ByVal Index As Integer, ByVal Size As Integer) As Bitmap
        Return ExtractSpecifiedSizeIconByDPI(ImageDLL, Index, Size).ToBitmap
    End Function

    Public Function GetSystemQuestionIconByDPI(ByVal Size As Integer) As Icon
        Dim intSize As Integer = CInt(Size * DPI.GetDPIScale)
        Return New Icon(SystemIcons.Question, intSize, intSize)
    End Function

End Module
