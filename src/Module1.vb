Module Module1

    ''' <summary>
    ''' Set by the licence form when it is declined or its file is missing.
    ''' </summary>
    Public abort As Boolean 'To be set when processing errors, etc.
    Public MyPath As String
    Public key As String
    ''' <summary>
    ''' Read by the licence form as its file name.
    ''' </summary>
    Public value As String

End Module
