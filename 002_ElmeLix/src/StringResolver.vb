''' <summary>
''' Stand-in for the program's hidden strings: the text behind each id is not part of this source,
''' so every id gives its own decimal text (keys stay distinct and the baud list still parses).
''' </summary>
Friend Module StringResolver

    Public Function DecodeString(ByVal id As Integer) As String
        Return id.ToString()
    End Function

End Module
