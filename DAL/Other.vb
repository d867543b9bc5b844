Namespace Other
    ''' <summary>
    ''' The granted rights. Delete and Insert run on the command they are given, inside its
    ''' transaction, and never open or close its connection.
    ''' </summary>
    Public Class DataPower
        Public Shared Function Create() As DataPower
            Return New DataPower
        End Function

        ''' <summary>
        ''' The type is not selected but copied from the argument into each info. ORDER BY id
        ''' returns grants in the order the ids give.
        ''' </summary>
        Public Function Query(ByVal cDataPowerType As String) As Model.Other.DataPowerInfoCollection
            Dim result As New Model.Other.DataPowerInfoCollection
            For Each row As DataRow In DataBase.Execute("SELECT cUserName, cBaseCode FROM DataPower WHERE cDataPowerType = @cDataPowerType ORDER BY id", Nothing, "cDataPowerType", cDataPowerType).Rows
                Dim m As New Model.Other.DataPowerInfo
                m.A02_cDataPowerType = cDataPowerType
                m.A03_cUserName = row(0)
                m.A04_cBaseCode = row(1)
                result.Add(m)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Removes every row of this user and type, whatever the code. When a caller runs Insert
        ''' afterwards on the same command, the user's set of grants is rebuilt rather than added
        ''' to.
        ''' </summary>
        Public Sub Delete(ByVal cUserName As String, ByVal cDataPowerType As String, ByVal cmd As DbCommand)
            DataBase.Execute("DELETE FROM DataPower WHERE cUserName = @cUserName AND cDataPowerType = @cDataPowerType", cmd, "cUserName", cUserName, "cDataPowerType", cDataPowerType)
        End Sub

        Public Sub Insert(ByVal info As Model.Other.DataPowerInfo, ByVal cmd As DbCommand)
            ' Execute binds the list in pairs, name then value. Each name must match an @
            ' placeholder in the SQL.
            DataBase.Execute("INSERT INTO DataPower (cDataPowerType, cUserName, cBaseCode) VALUES (@cDataPowerType, @cUserName, @cBaseCode)", cmd, "cDataPowerType", info.A02_cDataPowerType, "cUserName", info.A03_cUserName, "cBaseCode", info.A04_cBaseCode)
        End Sub
    End Class
End Namespace
