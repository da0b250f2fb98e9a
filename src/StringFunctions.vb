Imports System.Text.RegularExpressions

Module StringFunctions

    ''' <summary>
    ''' Drops the HTML tags from a string and keeps the text between them.
    ''' </summary>
    Public Function RemoveHTMLTags(ByVal str As String) As String
        Return Regex.Replace(str, "<[^>]*>", "")
    End Function

End Module
