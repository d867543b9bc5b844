Namespace Constant
    ''' <summary>
    ''' The eleven kinds of record on which rights are granted. Each value is the letter A and the
    ''' kind's number; the name is what the menu of frmMenu shows.
    ''' </summary>
    Public Class DataPowerType
        Public Const A01_职员档案 As String = "A01"
        Public Const A02_客户档案 As String = "A02"
        Public Const A03_供应商档案 As String = "A03"
        Public Const A04_存货档案 As String = "A04"
        Public Const A05_仓库档案 As String = "A05"
        Public Const A06_工资类别 As String = "A06"
        Public Const A07_用户 As String = "A07"
        Public Const A08_部门档案 As String = "A08"
        Public Const A09_客户分类 As String = "A09"
        Public Const A10_供应商分类 As String = "A10"
        Public Const A11_存货分类 As String = "A11"

        Private Shared ReadOnly Names() As String = {"职员档案", "客户档案", "供应商档案", "存货档案", "仓库档案", "工资类别", "用户", "部门档案", "客户分类", "供应商分类", "存货分类"}

        ''' <summary>A name such as "职员档案" to its constant; an unknown name gives Nothing.</summary>
        Public Shared Function getDataPowerType(ByVal cName As String) As String
            Dim i As Integer = Array.IndexOf(Names, cName)
            If i < 0 Then Return Nothing
            Return "A" & (i + 1).ToString("00")
        End Function

        ''' <summary>A constant back to its name; an unknown constant gives "".</summary>
        Public Shared Function getDataPowerTypeName(ByVal cDataPowerType As String) As String
            For Each cName As String In Names
                If getDataPowerType(cName) = cDataPowerType Then Return cName
            Next
            Return ""
        End Function
    End Class

    ''' <summary>Kinds of base record without categories, kept in one table.</summary>
    Public Enum BaseRecordType
        A01_仓库档案 = 1
        A04_工资类别 = 4
    End Enum

    ''' <summary>Kinds of graded category, kept in one table.</summary>
    Public Enum GradeBaseType
        A01_部门档案 = 1
        A02_客户分类 = 2
        A03_供应商分类 = 3
        A07_存货分类 = 7
    End Enum
End Namespace
