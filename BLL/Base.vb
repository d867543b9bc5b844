Namespace Base
    Public Class GradeBase
        Public Function getInfoCollection(ByVal type As Model.Constant.GradeBaseType) As Model.Base.GradeBase.InfoCollection
            ' Passes the type straight to the data layer, which keeps only the category rows whose
            ' iType equals the enum's number, ordered by code.
            Return DAL.Base.GradeBase.GradeBase.Create.Query(type)
        End Function
    End Class

    Public Class Person
        Public Function getInfoCollection() As Model.Base.Person.InfoCollection
            ' Each call reads every staff row afresh on a connection of its own; nothing is cached
            ' between calls.
            Return DAL.Base.Person.Person.Create.Query()
        End Function
    End Class

    Public Class CustomerVendor
        Public Function getCustomers() As Model.Base.CustomerVendor.InfoCollection
            ' Customers and vendors share one table; False here and True in getVendors select
            ' disjoint sets by the bVendor column.
            Return DAL.Base.CustomerVendor.CustomerVendor.Create.Query(False)
        End Function

        Public Function getVendors() As Model.Base.CustomerVendor.InfoCollection
            Return DAL.Base.CustomerVendor.CustomerVendor.Create.Query(True)
        End Function
    End Class

    Public Class Inventory
        Public Function getInventoryInfoCollection() As Model.Base.Inventory.InventoryInfoCollection
            Return DAL.Base.Inventory.Inventory.Create.Query()
        End Function
    End Class

    Public Class BaseRecord
        Public Function getInfoCollection(ByVal type As Model.Constant.BaseRecordType) As Model.Base.BaseRecord.InfoCollection
            Return DAL.Base.BaseRecord.BaseRecord.Create.Query(type)
        End Function
    End Class
End Namespace

Namespace Other
    Public Class DataPower
        ''' <summary>Every grant of that type, of every user.</summary>
        Public Function getDataPowerInfoCollection(ByVal cDataPowerType As String) As Model.Other.DataPowerInfoCollection
            ' cDataPowerType goes unchanged into the query's WHERE clause; narrow the result to
            ' one user with byUserName.
            Return DAL.Other.DataPower.Create.Query(cDataPowerType)
        End Function
    End Class
End Namespace
