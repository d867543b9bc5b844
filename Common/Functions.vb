Public Module Functions
    ''' <summary>
    ''' The code in a node text "(code)name": "(0101)Sales" gives "0101". A text that does not start
    ''' with "(code)" gives "".
    ''' </summary>
    Public Function getCode(ByVal cText As String) As String
        Dim iEnd As Integer = cText.IndexOf(")"c)
        If Not cText.StartsWith("(") OrElse iEnd < 0 Then Return ""
        Return cText.Substring(1, iEnd - 1)
    End Function
End Module
