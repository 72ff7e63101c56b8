''' <summary>
''' Texts for the UI language. Traditional Chinese is the designer's language; any other language
''' takes its texts from Language\(language).txt beside the program, one ID=text a line. An ID
''' that the file lacks leaves the text as it is.
''' </summary>
Public Module MultiLanguage

    Public Enum LanguageType
        繁體中文
        English
    End Enum

    Public ReadOnly Property CurrentLanguage As String
        Get
            Select Case Globalization.CultureInfo.CurrentUICulture.Name
                Case "zh-TW", "zh-HK", "zh-MO"
                    Return LanguageType.繁體中文.ToString
                Case Else
                    Return LanguageType.English.ToString
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The text of ID in the language file, or Nothing when the file or the ID is missing.
    ''' </summary>
    Private Function GetLangText(ByVal ID As Integer) As String
        Dim strFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Language", CurrentLanguage & ".txt")
        If Not IO.File.Exists(strFile) Then Return Nothing

        For Each strLine As String In IO.File.ReadAllLines(strFile)
            If strLine.StartsWith(ID & "=") Then Return strLine.Substring(strLine.IndexOf("=") + 1)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The text of ID, else the title of the calling program.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function AssemblyTitleUpdateLangText(ByVal ID As Integer) As String
        Dim strText As String = GetLangText(ID)
        If strText Is Nothing Then
            strText = CType(Attribute.GetCustomAttribute(Reflection.Assembly.GetCallingAssembly, GetType(Reflection.AssemblyTitleAttribute)), Reflection.AssemblyTitleAttribute).Title
        End If
        Return strText
    End Function

    ''' <summary>
    ''' Sets the Text of a control, toolbar item or column header.
    ''' </summary>
    Public Sub ComponentUpdateLangText(ByVal Component As Object, ByVal ID As Integer)
        Dim strText As String = GetLangText(ID)
        If strText IsNot Nothing Then Component.Text = strText
    End Sub

    Public Sub StringUpdateLangText(ByRef Text As String, ByVal ID As Integer)
        Dim strText As String = GetLangText(ID)
        If strText IsNot Nothing Then Text = strText
    End Sub

End Module
