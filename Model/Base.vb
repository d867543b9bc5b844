Namespace Base.Person
    ''' <summary>
    ''' A staff record; A03_cDepCode is the department it belongs to.
    ''' </summary>
    Public Class Info
        Public A01_cPsnCode As String
        Public A02_cPsnName As String
        Public A03_cDepCode As String
    End Class

    Public Class InfoCollection
        Inherits Collection(Of Info)

        ''' <summary>
        ''' Builds a new collection holding the staff of one department, in their existing order.
        ''' The source collection is unchanged, and an unmatched code gives an empty collection.
        ''' </summary>
        Public Function get_byDepCode(ByVal cDepCode As String) As InfoCollection
            Dim result As New InfoCollection
            For Each m As Info In Me
                If m.A03_cDepCode = cDepCode Then result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace

Namespace Base.CustomerVendor
    ''' <summary>A customer or a vendor; A06_cDWCCode is the code of its category.</summary>
    Public Class Info
        Public A03_cDWCode As String
        Public A04_cDWName As String
        Public A06_cDWCCode As String
    End Class

    Public Class InfoCollection
        Inherits Collection(Of Info)

        ''' <summary>
        ''' Same scan as get_byDepCode, keyed on the category code. On a customer list it gives the
        ''' customers of that category, never vendors.
        ''' </summary>
        Public Function get_byDWCCode(ByVal cDWCCode As String) As InfoCollection
            Dim result As New InfoCollection
            For Each m As Info In Me
                If m.A06_cDWCCode = cDWCCode Then result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace

Namespace Base.Inventory
    ''' <summary>
    ''' An inventory item; A05_cInvCCode is the code of its category.
    ''' </summary>
    Public Class InventoryInfo
        Public A01_cInvCode As String
        Public A03_cInvName As String
        Public A05_cInvCCode As String
    End Class

    Public Class InventoryInfoCollection
        Inherits Collection(Of InventoryInfo)

        ''' <summary>
        ''' Returns the items of one category in their existing order; an unknown code yields an
        ''' empty collection.
        ''' </summary>
        Public Function get_byInvCCode(ByVal cInvCCode As String) As InventoryInfoCollection
            Dim result As New InventoryInfoCollection
            For Each m As InventoryInfo In Me
                If m.A05_cInvCCode = cInvCCode Then result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace

Namespace Base.BaseRecord
    ''' <summary>A warehouse or a wage category.</summary>
    Public Class Info
        Public A03_cCode As String
        Public A04_cName As String
    End Class

    ''' <summary>
    ''' Carries no filters of its own; the data layer fills it in code order.
    ''' </summary>
    Public Class InfoCollection
        Inherits Collection(Of Info)
    End Class
End Namespace

Namespace Base.GradeBase
    ''' <summary>A category of grade A05_iGrade (1 at the top); A06_bEnd is set when it has no sub-category.</summary>
    Public Class Info
        Public A03_cCode As String
        Public A04_cName As String
        Public A05_iGrade As Integer
        Public A06_bEnd As Boolean
    End Class

    ''' <summary>
    ''' Kept in code order by the query, which is the order FillGradeInfo relies on for nesting.
    ''' </summary>
    Public Class InfoCollection
        Inherits Collection(Of Info)
    End Class
End Namespace
