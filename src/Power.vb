''' <summary>
''' Filters master-data lists down to the records a given user may operate on, and opens the
''' permission setup form. Each get method loads the full list from the DAL layer. When
''' Variable.DataPower.AllPower reports full access for the relevant permission type, it returns
''' that list unchanged. Otherwise it keeps records whose code appears in the user's grants, fetched
''' through BLL.Other.DataPower. Staff, customer, vendor and inventory records pass on a grant
''' either to the record itself or to its department or category, while warehouse and wage type
''' check a single permission type. UserPower decides whether a login user may act for a named
''' operator.
''' </summary>
Public Class Power

    ''' <summary>
    ''' Returns a new instance on every call; the class holds no fields, so any instance behaves the
    ''' same.
    ''' </summary>
    Public Shared Function Create() As Power
        Return New Power
    End Function

    ''' <summary>
    ''' 设置权限
    ''' </summary>
    Public Sub Setting()
        ' The menu form is shown modally, so Setting returns only after the form closes, and Using
        ' disposes the form afterwards.
        Using form As New frmMenu
            form.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' 获取有操作权限的人员信息
    ''' </summary>
    Public Function getPerson(ByVal cUserName As String) As Model.Base.Person.InfoCollection
        Try
            ' The full staff list is loaded before the access check, so the unrestricted case
            ' returns this same collection object.
            Dim infoCollection As Model.Base.Person.InfoCollection = DAL.Base.Person.Person.Create.Query()

            ' Full access to either staff records or department records skips filtering; VB's Or
            ' evaluates both AllPower calls before combining them.
            If Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A01_职员档案) Or Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A08_部门档案) Then
                Return infoCollection
            End If
            Dim b As New BLL.Other.DataPower
            ' Grants of each type are narrowed to this user; staff grants are matched below on
            ' person code and department grants on department code.
            Dim infoCollection_Person As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A01_职员档案).byUserName(cUserName)
            Dim infoCollection_Dep As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A08_部门档案).byUserName(cUserName)
            Dim infoCollection_CanOperator As New Model.Base.Person.InfoCollection
            For Each m As Model.Base.Person.Info In infoCollection
                ' A person is kept when granted directly or when their department is granted.
                ' Example: grants on department "02" and person "P07" keep everyone whose
                ' A03_cDepCode is "02", plus P07 even if P07 belongs to another department.
                ' Someone matching both tests is added once, because the test runs once per
                ' person. Source order is preserved.
                If infoCollection_Person.Exist_byCode(m.A01_cPsnCode) Or infoCollection_Dep.Exist_byCode(m.A03_cDepCode) Then
                    infoCollection_CanOperator.Add(m)
                End If
            Next
            Return infoCollection_CanOperator
        Catch ex As Exception
            ' On any exception the message is shown with the caption "提示". No Return follows, so
            ' the function returns Nothing, and callers receive no collection rather than an empty
            ' one.
            Common.Debug.myMsg(ex.Message, "提示")
        End Try
    End Function

    ''' <summary>
    ''' 获取有操作权限的客户
    ''' </summary>
    Public Function getCustomer(ByVal cUserName As String) As Model.Base.CustomerVendor.InfoCollection
        Try
            Dim infoCollection As Model.Base.CustomerVendor.InfoCollection
            ' getCustomer passes False and getVendor passes True to this same CustomerVendor
            ' query; the flag is the only difference between the two source lists.
            infoCollection = DAL.Base.CustomerVendor.CustomerVendor.Create.Query(False)


            ' Full access to customer records or to customer categories returns the whole list
            ' unfiltered.
            If Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A02_客户档案) Or Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A09_客户分类) Then
                Return infoCollection
            End If
            Dim b As New BLL.Other.DataPower
            Dim infoCollection_Customer As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A02_客户档案).byUserName(cUserName)
            Dim infoCollection_GradeBase As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A09_客户分类).byUserName(cUserName)
            Dim infoCollection_CanOperator As New Model.Base.CustomerVendor.InfoCollection
            For Each m As Model.Base.CustomerVendor.Info In infoCollection
                ' Customers match on unit code A03_cDWCode or on category code A06_cDWCCode. For
                ' example, a grant on category "01" keeps every customer whose A06_cDWCCode is
                ' "01", whether or not the customer itself is granted.
                If infoCollection_Customer.Exist_byCode(m.A03_cDWCode) Or infoCollection_GradeBase.Exist_byCode(m.A06_cDWCCode) Then
                    infoCollection_CanOperator.Add(m)
                End If
            Next
            Return infoCollection_CanOperator
        Catch ex As Exception
            ' Same error path as getPerson: the message is shown and Nothing is returned.
            Common.Debug.myMsg(ex.Message, "提示")
        End Try
    End Function

    ''' <summary>
    ''' 获取有操作权限的供应商
    ''' </summary>
    Public Function getVendor(ByVal cUserName As String) As Model.Base.CustomerVendor.InfoCollection
        Try
            Dim infoCollection As Model.Base.CustomerVendor.InfoCollection
            ' Mirrors getCustomer, but reads vendors and checks the A03_供应商档案 and A10_供应商分类 grants
            ' instead.
            infoCollection = DAL.Base.CustomerVendor.CustomerVendor.Create.Query(True)

            If Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A03_供应商档案) Or Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A10_供应商分类) Then
                Return infoCollection
            End If
            Dim b As New BLL.Other.DataPower
            Dim infoCollection_Vendor As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A03_供应商档案).byUserName(cUserName)
            Dim infoCollection_GradeBase As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A10_供应商分类).byUserName(cUserName)
            Dim infoCollection_CanOperator As New Model.Base.CustomerVendor.InfoCollection
            For Each m As Model.Base.CustomerVendor.Info In infoCollection
                ' Vendor and vendor-category grants are matched on the same two fields as
                ' customers, since both lists hold CustomerVendor.Info records.
                If infoCollection_Vendor.Exist_byCode(m.A03_cDWCode) Or infoCollection_GradeBase.Exist_byCode(m.A06_cDWCCode) Then
                    infoCollection_CanOperator.Add(m)
                End If
            Next
            Return infoCollection_CanOperator
        Catch ex As Exception
            Common.Debug.myMsg(ex.Message, "提示")
        End Try
    End Function

    ''' <summary>
    ''' 获取有操作权限的存货
    ''' </summary>
    Public Function getInventory(ByVal cUserName As String) As Model.Base.Inventory.InventoryInfoCollection
        Try
            Dim infoCollection As Model.Base.Inventory.InventoryInfoCollection
            ' Inventory follows the same two-level rule: a grant on item code A01_cInvCode or on
            ' category code A05_cInvCCode keeps the item.
            infoCollection = DAL.Base.Inventory.Inventory.Create.Query()

            If Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A04_存货档案) Or Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A11_存货分类) Then
                Return infoCollection
            End If
            Dim b As New BLL.Other.DataPower
            Dim infoCollection_Inventory As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A04_存货档案).byUserName(cUserName)
            Dim infoCollection_GradeBase As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A11_存货分类).byUserName(cUserName)
            Dim infoCollection_CanOperator As New Model.Base.Inventory.InventoryInfoCollection
            For Each m As Model.Base.Inventory.InventoryInfo In infoCollection
                If infoCollection_Inventory.Exist_byCode(m.A01_cInvCode) Or infoCollection_GradeBase.Exist_byCode(m.A05_cInvCCode) Then
                    infoCollection_CanOperator.Add(m)
                End If
            Next
            Return infoCollection_CanOperator
        Catch ex As Exception
            Common.Debug.myMsg(ex.Message, "提示")
        End Try
    End Function

    ''' <summary>
    ''' 获取有操作权限的仓库档案
    ''' </summary>
    Public Function getWareHouse(ByVal cUserName As String) As Model.Base.BaseRecord.InfoCollection
        Try
            Dim infoCollection As Model.Base.BaseRecord.InfoCollection
            ' Warehouses are base records of type A01_仓库档案 with no category level. Only one
            ' permission type is checked, and records match on A03_cCode alone.
            infoCollection = DAL.Base.BaseRecord.BaseRecord.Create.Query(Model.Constant.BaseRecordType.A01_仓库档案)

            If Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A05_仓库档案) Then
                Return infoCollection
            End If
            Dim b As New BLL.Other.DataPower
            Dim infoCollection_Wh As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A05_仓库档案).byUserName(cUserName)
            Dim infoCollection_CanOperator As New Model.Base.BaseRecord.InfoCollection
            For Each m As Model.Base.BaseRecord.Info In infoCollection
                If infoCollection_Wh.Exist_byCode(m.A03_cCode) Then
                    infoCollection_CanOperator.Add(m)
                End If
            Next
            Return infoCollection_CanOperator
        Catch ex As Exception
            Common.Debug.myMsg(ex.Message, "提示")
        End Try
    End Function

    ''' <summary>
    ''' 获取有操作权限的工资类别
    ''' </summary>
    Public Function getWageType(ByVal cUserName As String) As Model.Base.BaseRecord.InfoCollection
        Try
            Dim infoCollection As Model.Base.BaseRecord.InfoCollection
            ' Same single-level pattern as getWareHouse, using A04_工资类别 base records and A06_工资类别
            ' grants.
            infoCollection = DAL.Base.BaseRecord.BaseRecord.Create.Query(Model.Constant.BaseRecordType.A04_工资类别)

            If Variable.DataPower.AllPower(cUserName, Model.Constant.DataPowerType.A06_工资类别) Then
                Return infoCollection
            End If
            Dim b As New BLL.Other.DataPower
            Dim infoCollection_Wt As Model.Other.DataPowerInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A06_工资类别).byUserName(cUserName)
            Dim infoCollection_CanOperator As New Model.Base.BaseRecord.InfoCollection
            For Each m As Model.Base.BaseRecord.Info In infoCollection
                If infoCollection_Wt.Exist_byCode(m.A03_cCode) Then
                    infoCollection_CanOperator.Add(m)
                End If
            Next

            Return infoCollection_CanOperator
        Catch ex As Exception
            Common.Debug.myMsg(ex.Message, "提示")
        End Try
    End Function

    ''' <summary>
    ''' 检查用户权限
    ''' </summary>
    ''' <param name="cLoginUserName">登录用户名</param>
    ''' <param name="cUserName">操作员名</param>
    Public Function UserPower(ByVal cLoginUserName As String, ByVal cUserName As String) As Boolean
        ' Returns True when the login user was granted the operator's name under A07_用户, has full
        ' A07_用户 access, or is that same operator. There is no Try here, so exceptions reach the
        ' caller. When no condition holds, the function ends without a Return and yields False.
        Dim userInfoCollection As Model.Other.DataPowerInfoCollection
        Dim b As New BLL.Other.DataPower
        userInfoCollection = b.getDataPowerInfoCollection(Model.Constant.DataPowerType.A07_用户).byUserName(cLoginUserName)
        ' The name comparison trims and lowercases both sides, so " Admin" and "admin " count as
        ' the same user. Grants are looked up by name because the user tree in TreeViewData stores
        ' user names as codes.
        If userInfoCollection.Exist_byCode(cUserName) Or Variable.DataPower.AllPower(cLoginUserName, Model.Constant.DataPowerType.A07_用户) Or Trim(cLoginUserName).ToLower = Trim(cUserName).ToLower Then
            Return True
        End If
    End Function

End Class
