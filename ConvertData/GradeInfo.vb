Namespace Control
    Public Class GradeInfo
        ''' <summary>
        ''' Copies each category's code, name and grade, in the same order, into tree infos;
        ''' A06_bEnd is dropped because FillGradeInfo nests by grade and order alone.
        ''' </summary>
        Public Shared Function toGradeInfos(ByVal infos As Model.Base.GradeBase.InfoCollection) As Global.Control.MyTreeView.GradeInfoCollection
            Dim result As New Global.Control.MyTreeView.GradeInfoCollection
            For Each m As Model.Base.GradeBase.Info In infos
                Dim gradeInfo As New Global.Control.MyTreeView.GradeInfo
                gradeInfo.cCode = m.A03_cCode
                gradeInfo.cName = m.A04_cName
                gradeInfo.iGrade = m.A05_iGrade
                result.Add(gradeInfo)
            Next
            Return result
        End Function
    End Class
End Namespace
