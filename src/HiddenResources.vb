''' <summary>
''' The program's hidden resources.
''' </summary>
Module HiddenResources

    ''' <summary>
    ''' The default text of a new settings file: a hidden resource of the program, which this
    ''' build does not hold, so it is empty.
    ''' </summary>
    Function GetDefaultSettings() As Object
        Return String.Empty
    End Function

End Module
