Namespace Base.Person
    Public Class Person
        ''' <summary>
        ''' Returns a new, stateless instance on each call, so any instance serves as well as
        ''' another.
        ''' </summary>
        Public Shared Function Create() As Person
            Return New Person
        End Function

        Public Function Query() As Model.Base.Person.InfoCollection
            Dim result As New Model.Base.Person.InfoCollection
            ' Passing Nothing as the command makes Execute open and close its own connection.
            ' Columns are read by position, so the SELECT list must stay in the order of the
            ' assignments below.
            For Each row As DataRow In DataBase.Execute("SELECT cPsnCode, cPsnName, cDepCode FROM Person ORDER BY cPsnCode", Nothing).Rows
                Dim m As New Model.Base.Person.Info
                m.A01_cPsnCode = row(0)
                m.A02_cPsnName = row(1)
                m.A03_cDepCode = row(2)
                result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace

Namespace Base.CustomerVendor
    Public Class CustomerVendor
        Public Shared Function Create() As CustomerVendor
            Return New CustomerVendor
        End Function

        ''' <summary>The customers (bVendor False) or the vendors (True).</summary>
        Public Function Query(ByVal bVendor As Boolean) As Model.Base.CustomerVendor.InfoCollection
            Dim result As New Model.Base.CustomerVendor.InfoCollection
            ' The Boolean is bound as @bVendor, so one table serves both lists. A06_cDWCCode takes
            ' cDWCCode, the category code that get_byDWCCode and category grants match on.
            For Each row As DataRow In DataBase.Execute("SELECT cDWCode, cDWName, cDWCCode FROM CustomerVendor WHERE bVendor = @bVendor ORDER BY cDWCode", Nothing, "bVendor", bVendor).Rows
                Dim m As New Model.Base.CustomerVendor.Info
                m.A03_cDWCode = row(0)
                m.A04_cDWName = row(1)
                m.A06_cDWCCode = row(2)
                result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace

Namespace Base.Inventory
    Public Class Inventory
        Public Shared Function Create() As Inventory
            Return New Inventory
        End Function

        Public Function Query() As Model.Base.Inventory.InventoryInfoCollection
            Dim result As New Model.Base.Inventory.InventoryInfoCollection
            ' Reads code, name and category code by position; A05_cInvCCode is what category
            ' grants are matched against.
            For Each row As DataRow In DataBase.Execute("SELECT cInvCode, cInvName, cInvCCode FROM Inventory ORDER BY cInvCode", Nothing).Rows
                Dim m As New Model.Base.Inventory.InventoryInfo
                m.A01_cInvCode = row(0)
                m.A03_cInvName = row(1)
                m.A05_cInvCCode = row(2)
                result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace

Namespace Base.BaseRecord
    Public Class BaseRecord
        Public Shared Function Create() As BaseRecord
            Return New BaseRecord
        End Function

        Public Function Query(ByVal type As Model.Constant.BaseRecordType) As Model.Base.BaseRecord.InfoCollection
            Dim result As New Model.Base.BaseRecord.InfoCollection
            ' CInt turns the enum into its declared number: A04_工资类别 queries iType = 4, and
            ' A01_仓库档案 queries iType = 1. Both kinds share the BaseRecord table.
            For Each row As DataRow In DataBase.Execute("SELECT cCode, cName FROM BaseRecord WHERE iType = @iType ORDER BY cCode", Nothing, "iType", CInt(type)).Rows
                Dim m As New Model.Base.BaseRecord.Info
                m.A03_cCode = row(0)
                m.A04_cName = row(1)
                result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace

Namespace Base.GradeBase
    Public Class GradeBase
        Public Shared Function Create() As GradeBase
            Return New GradeBase
        End Function

        Public Function Query(ByVal type As Model.Constant.GradeBaseType) As Model.Base.GradeBase.InfoCollection
            Dim result As New Model.Base.GradeBase.InfoCollection
            ' Code order matters to FillGradeInfo, which hangs each category under the latest
            ' earlier one of the grade above. With codes that extend their parent's code, for
            ' example 0101 under 01, sorting by code puts each parent before its children.
            For Each row As DataRow In DataBase.Execute("SELECT cCode, cName, iGrade, bEnd FROM GradeBase WHERE iType = @iType ORDER BY cCode", Nothing, "iType", CInt(type)).Rows
                Dim m As New Model.Base.GradeBase.Info
                m.A03_cCode = row(0)
                m.A04_cName = row(1)
                m.A05_iGrade = row(2)
                m.A06_bEnd = row(3)
                result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace
