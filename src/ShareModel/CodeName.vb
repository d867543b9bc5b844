' Pairs a code with a display name for child nodes in permission trees.
Namespace ShareModel
Friend Class CodeName
    Public cCode As String
    Public cName As String
End Class
End Namespace
