Public Class DataPower
    ''' <summary>
    ''' Whether the user holds every record of that type. With a command it is read or written on
    ''' it, inside its transaction; without one, on a connection of its own.
    ''' </summary>
    Public Shared Property AllPower(ByVal cUserName As String, ByVal cDataPowerType As String, Optional ByVal cmd As DbCommand = Nothing) As Boolean
        Get
            Dim rows As DataRowCollection = DataBase.Execute("SELECT bAll FROM DataPowerAll WHERE cUserName = @cUserName AND cDataPowerType = @cDataPowerType", cmd, "cUserName", cUserName, "cDataPowerType", cDataPowerType).Rows
            Return rows.Count > 0 AndAlso rows(0)(0)
        End Get
        Set(ByVal value As Boolean)
            DataBase.Execute("INSERT INTO DataPowerAll (cUserName, cDataPowerType, bAll) VALUES (@cUserName, @cDataPowerType, @bAll) ON CONFLICT (cUserName, cDataPowerType) DO UPDATE SET bAll = @bAll", cmd, "cUserName", cUserName, "cDataPowerType", cDataPowerType, "bAll", value)
        End Set
    End Property
End Class
