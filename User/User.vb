''' <summary>
''' Reads every row of the Users table through DataBase.Execute, on a connection of its own, and
''' wraps each row in a UsersInfo carrying the name and the administrator flag.
''' UsersInfoCollection.get_byAdm then splits that list by the flag. UsersInfo.PN holds a property
''' name as a constant, so that binding code can name A01_cName without a literal string.
''' </summary>
Public Class User
    Public Shared Function Create() As User
        Return New User
    End Function

    ''' <summary>Every user, in name order.</summary>
    Public Function getUsers() As Model.UsersInfoCollection
        Dim result As New Model.UsersInfoCollection
        For Each row As DataRow In DataBase.Execute("SELECT cName, bAdm FROM Users ORDER BY cName", Nothing).Rows
            Dim m As New Model.UsersInfo
            ' Columns are read by position: cName first, then bAdm.
            m.A01_cName = row(0)
            m.A02_bAdm = row(1)
            result.Add(m)
        Next
        Return result
    End Function
End Class

Namespace Model
    ''' <summary>A user of the program; A02_bAdm marks an administrator.</summary>
    Public Class UsersInfo
        ''' <summary>Names of the properties, for data binding.</summary>
        Public Class PN
            ''' <summary>
            ''' This value must equal the property name; renaming A01_cName without updating it
            ''' breaks binding by name.
            ''' </summary>
            Public Const A01_cName As String = "A01_cName"
        End Class

        Public Property A01_cName As String
        Public Property A02_bAdm As Boolean
    End Class

    Public Class UsersInfoCollection
        Inherits Collection(Of UsersInfo)

        Public Function get_byAdm(ByVal bAdm As Boolean) As UsersInfoCollection
            Dim result As New UsersInfoCollection
            For Each m As UsersInfo In Me
                If m.A02_bAdm = bAdm Then result.Add(m)
            Next
            Return result
        End Function
    End Class
End Namespace
