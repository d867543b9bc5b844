Public Class MyTreeView
    Inherits TreeView

    ''' <summary>A category of grade iGrade, 1 at the top.</summary>
    Public Class GradeInfo
        Public cCode As String
        Public cName As String
        Public iGrade As Integer
    End Class

    Public Class GradeInfoCollection
        Inherits Collection(Of GradeInfo)
    End Class

    Public Class NodeCollection
        Inherits Collection(Of TreeNode)

        ''' <summary>True: the nodes with no child node; False: those with children.</summary>
        Public Function get_byEnd(ByVal bEnd As Boolean) As NodeCollection
            Dim result As New NodeCollection
            For Each node As TreeNode In Me
                If (node.Nodes.Count = 0) = bEnd Then result.Add(node)
            Next
            Return result
        End Function
    End Class

    ''' <summary>
    ''' Lays the infos out under one root node: each info of grade n goes under the nearest earlier
    ''' info of grade n-1, a grade-1 info under the root. With bShowCode the text is "(code)name".
    ''' </summary>
    Public Sub FillGradeInfo(ByVal gradeInfos As GradeInfoCollection, ByVal bShowCode As Boolean)
        Nodes.Clear()
        Dim lastByGrade As New Dictionary(Of Integer, TreeNode)
        lastByGrade(0) = Nodes.Add("全部")
        For Each m As GradeInfo In gradeInfos
            Dim parent As TreeNode = Nothing
            If Not lastByGrade.TryGetValue(m.iGrade - 1, parent) Then parent = lastByGrade(0)
            lastByGrade(m.iGrade) = parent.Nodes.Add(If(bShowCode, "(" & m.cCode & ")" & m.cName, m.cName))
        Next
    End Sub

    ''' <summary>Every node of the tree, each parent before its children.</summary>
    Public Function getNodes() As NodeCollection
        Dim result As New NodeCollection
        AddNodes(Nodes, result)
        Return result
    End Function

    Private Shared Sub AddNodes(ByVal nodes As TreeNodeCollection, ByVal result As NodeCollection)
        For Each node As TreeNode In nodes
            result.Add(node)
            AddNodes(node.Nodes, result)
        Next
    End Sub
End Class
