Namespace Other
    ''' <summary>One right: user A03_cUserName may work with the record A04_cBaseCode of type A02_cDataPowerType.</summary>
    Public Class DataPowerInfo
        Public A02_cDataPowerType As String
        Public A03_cUserName As String
        Public A04_cBaseCode As String
    End Class

    Public Class DataPowerInfoCollection
        Inherits Collection(Of DataPowerInfo)

        ''' <summary>
        ''' Returns a new collection with only that user's grants, in their existing order.
        ''' </summary>
        Public Function byUserName(ByVal cUserName As String) As DataPowerInfoCollection
            Dim result As New DataPowerInfoCollection
            For Each m As DataPowerInfo In Me
                If m.A03_cUserName = cUserName Then result.Add(m)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Stops at the first matching code and ignores user and type, so callers filter with
        ''' byUserName first. An empty collection gives False.
        ''' </summary>
        Public Function Exist_byCode(ByVal cBaseCode As String) As Boolean
            For Each m As DataPowerInfo In Me
                If m.A04_cBaseCode = cBaseCode Then Return True
            Next
            Return False
        End Function
    End Class
End Namespace
