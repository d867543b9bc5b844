' Ordered list of code and name pairs passed to AppendNode.
Namespace ShareModel
Friend Class CodeNameCollection
    Inherits System.Collections.ObjectModel.Collection(Of CodeName)
End Class
End Namespace
