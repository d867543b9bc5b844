<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A test on rows it inserts itself: every code and user name starts with P, unique to the test,
''' and those rows are deleted afterwards.
''' </summary>
Public MustInherit Class DbTest
    Implements IDisposable

    Protected ReadOnly P As String = "t" & Guid.NewGuid.ToString("N").Substring(0, 6)

    Protected Sub Run(ByVal sql As String, ByVal ParamArray nameValues() As Object)
        Common.DataBase.Execute(sql, Nothing, nameValues)
    End Sub

    Protected Sub Grant(ByVal cDataPowerType As String, ByVal cUserName As String, ByVal cBaseCode As String)
        Run("INSERT INTO DataPower (cDataPowerType, cUserName, cBaseCode) VALUES (@t, @u, @c)", "t", cDataPowerType, "u", cUserName, "c", cBaseCode)
    End Sub

    Protected Sub Category(ByVal type As GradeBaseType, ByVal cCode As String, ByVal iGrade As Integer, ByVal bEnd As Boolean)
        Run("INSERT INTO GradeBase VALUES (@t, @c, @n, @g, @e)", "t", CInt(type), "c", cCode, "n", "name" & cCode, "g", iGrade, "e", bEnd)
    End Sub

    ''' <summary>This test's own codes among those given, sorted.</summary>
    Protected Function Mine(ByVal codes As IEnumerable(Of String)) As String()
        Return codes.Where(Function(c) c.StartsWith(P)).OrderBy(Function(c) c).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each target As String In {"Person.cPsnCode", "CustomerVendor.cDWCode", "Inventory.cInvCode", "BaseRecord.cCode", "GradeBase.cCode", "Users.cName", "DataPower.cUserName", "DataPowerAll.cUserName"}
            Dim parts() As String = target.Split("."c)
            Run("DELETE FROM " & parts(0) & " WHERE " & parts(1) & " LIKE @p", "p", P & "%")
        Next
    End Sub
End Class
