Public Module MyClsRegex

    ''' <summary>
    ''' True when the whole text is a GUID, with or without braces.
    ''' </summary>
    Public Function IsGUID(ByVal Text As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(Text, "^(?<b>\{)?[0-9a-f]{8}(-[0-9a-f]{4}){3}-[0-9a-f]{12}(?(b)\})$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

End Module
