''' <summary>
''' Stand-in for the program's table of hidden strings. It decodes nothing: every number is
''' answered with that number as text, so each web address, class name, member name, XPath,
''' file name and settings key taken from here is only its number.
''' </summary>
Public NotInheritable Class StringTable

    Public Shared Function GetString(number As Integer) As String
        Return number.ToString()
    End Function

End Class
