' Builds the TreeView a permission screen uses to pick grants for one data-permission type.
' getTreeViewData dispatches on the type string to one of eleven private builders, which produce
' three shapes. Staff, customer, vendor and inventory start from a category tree and hang their
' records under its end nodes through AppendNode as "(code)name" children. Warehouse, wage type
' and user wrap a flat record list as grade-1 end items. Department and the three category types
' return the plain category tree. Every call builds a new MyTreeView, and no state is kept between
' calls.
Imports DataPower.ShareModel
Imports Model.Constant
Imports Model.Base

Friend Class TreeViewData

    ''' <summary>
    ''' Returns a new instance on every call; the class has no fields.
    ''' </summary>
    Public Shared Function Create() As TreeViewData
        Return New TreeViewData
    End Function

    ''' <summary>
    ''' The argument is compared with the DataPowerType constants by string value. A value outside
    ''' the eleven cases falls through the Select and the function returns Nothing.
    ''' </summary>
    Public Function getTreeViewData(ByVal cDataPowerType As String) As TreeView
        Select Case cDataPowerType
            Case DataPowerType.A01_职员档案
                Return get_by职员档案()
            Case DataPowerType.A02_客户档案
                Return get_by客户档案()
            Case DataPowerType.A03_供应商档案
                Return get_by供应商档案()
            Case DataPowerType.A04_存货档案
                Return get_by存货档案()
            Case DataPowerType.A05_仓库档案
                Return get_by仓库档案()
            Case DataPowerType.A06_工资类别
                Return get_by工资类别()
            Case DataPowerType.A07_用户
                Return get_by用户()
            Case DataPowerType.A08_部门档案
                Return get_by部门档案()
            Case DataPowerType.A09_客户分类
                Return get_by客户分类()
            Case DataPowerType.A10_供应商分类
                Return get_by供应商分类()
            Case DataPowerType.A11_存货分类
                Return get_by存货分类()
        End Select
    End Function

    ''' <summary>
    ''' Builds the department tree, then adds each end department's staff under its node as
    ''' "(code)name" children.
    ''' </summary>
    Private Function get_by职员档案() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.GradeBase
        Dim b职员 As New BLL.Base.Person
        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        Dim infoCollection As GradeBase.InfoCollection
        Dim personInfoCollection As Person.InfoCollection

        ' Departments and the full staff list are loaded once before the loop; each end node then
        ' filters that staff list by its department code.
        infoCollection = b.getInfoCollection(GradeBaseType.A01_部门档案)
        personInfoCollection = b职员.getInfoCollection()

        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(infoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)

        Dim cCode As String
        Dim codeNameCollection As CodeNameCollection
        ' Staff are attached only under the nodes that get_byEnd(True) returns.
        ' Common.Functions.getCode turns each node's text into the department code that
        ' get_byDepCode filters on.
        For Each node As TreeNode In tree.getNodes().get_byEnd(True)
            cCode = Common.Functions.getCode(node.Text)
            ' A new collection per node keeps one department's people out of the next node's
            ' children.
            codeNameCollection = New CodeNameCollection
            For Each m As Person.Info In personInfoCollection.get_byDepCode(cCode)
                Dim codeName As New CodeName
                codeName.cCode = m.A01_cPsnCode
                codeName.cName = m.A02_cPsnName
                codeNameCollection.Add(codeName)
            Next
            ' A department with no staff passes an empty collection, which adds no children.
            AppendNode(node, codeNameCollection)
        Next
        Return tree
    End Function
    ''' <summary>
    ''' Same shape as the staff tree, using customer categories and customers grouped by
    ''' get_byDWCCode.
    ''' </summary>
    Private Function get_by客户档案() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.GradeBase
        Dim b客户 As New BLL.Base.CustomerVendor
        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        Dim infoCollection As GradeBase.InfoCollection
        Dim customerVendorInfoCollection As CustomerVendor.InfoCollection

        infoCollection = b.getInfoCollection(GradeBaseType.A02_客户分类)
        customerVendorInfoCollection = b客户.getCustomers()

        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(infoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)

        Dim cCode As String
        Dim codeNameCollection As CodeNameCollection
        For Each node As TreeNode In tree.getNodes().get_byEnd(True)
            cCode = Common.Functions.getCode(node.Text)
            codeNameCollection = New CodeNameCollection
            For Each m As CustomerVendor.Info In customerVendorInfoCollection.get_byDWCCode(cCode)
                Dim codeName As New CodeName
                ' Child text uses the unit code and name; for example, A03_cDWCode "C001" with
                ' A04_cDWName "North" becomes "(C001)North".
                codeName.cCode = m.A03_cDWCode
                codeName.cName = m.A04_cDWName
                codeNameCollection.Add(codeName)
            Next
            AppendNode(node, codeNameCollection)
        Next
        Return tree
    End Function
    ''' <summary>
    ''' Same as get_by客户档案, except that categories come from GradeBaseType.A03_供应商分类 and units from
    ''' getVendors. Both use CustomerVendor.Info, so the grouping and the node text work the same
    ''' way.
    ''' </summary>
    Private Function get_by供应商档案() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.GradeBase
        Dim b供应商 As New BLL.Base.CustomerVendor
        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        Dim infoCollection As GradeBase.InfoCollection
        Dim customerVendorInfoCollection As CustomerVendor.InfoCollection

        infoCollection = b.getInfoCollection(GradeBaseType.A03_供应商分类)
        customerVendorInfoCollection = b供应商.getVendors()

        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(infoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)

        Dim cCode As String
        Dim codeNameCollection As CodeNameCollection
        For Each node As TreeNode In tree.getNodes().get_byEnd(True)
            cCode = Common.Functions.getCode(node.Text)
            codeNameCollection = New CodeNameCollection
            For Each m As CustomerVendor.Info In customerVendorInfoCollection.get_byDWCCode(cCode)
                Dim codeName As New CodeName
                codeName.cCode = m.A03_cDWCode
                codeName.cName = m.A04_cDWName
                codeNameCollection.Add(codeName)
            Next
            AppendNode(node, codeNameCollection)
        Next
        Return tree
    End Function
    ''' <summary>
    ''' Inventory categories (GradeBaseType.A07_存货分类) form the tree. Items are grouped under end
    ''' categories by get_byInvCCode and shown with A01_cInvCode and A03_cInvName.
    ''' </summary>
    Private Function get_by存货档案() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.GradeBase
        Dim b存货 As New BLL.Base.Inventory
        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        Dim infoCollection As GradeBase.InfoCollection
        Dim inventoryInfoCollection As Inventory.InventoryInfoCollection

        infoCollection = b.getInfoCollection(GradeBaseType.A07_存货分类)
        inventoryInfoCollection = b存货.getInventoryInfoCollection()

        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(infoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)

        Dim cCode As String
        Dim codeNameCollection As CodeNameCollection
        For Each node As TreeNode In tree.getNodes().get_byEnd(True)
            cCode = Common.Functions.getCode(node.Text)
            codeNameCollection = New CodeNameCollection
            For Each m As Inventory.InventoryInfo In inventoryInfoCollection.get_byInvCCode(cCode)
                Dim codeName As New CodeName
                codeName.cCode = m.A01_cInvCode
                codeName.cName = m.A03_cInvName
                codeNameCollection.Add(codeName)
            Next
            AppendNode(node, codeNameCollection)
        Next
        Return tree
    End Function
    ''' <summary>
    ''' Warehouses have no category hierarchy, so each base record is wrapped in a GradeBase.Info.
    ''' This reuses the same ConvertData and FillGradeInfo path as the category trees.
    ''' </summary>
    Private Function get_by仓库档案() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.BaseRecord
        Dim baseRecordInfoCollection As BaseRecord.InfoCollection
        baseRecordInfoCollection = b.getInfoCollection(BaseRecordType.A01_仓库档案)

        Dim gradeBaseInfoCollection As New GradeBase.InfoCollection
        Dim gradeBaseInfo As GradeBase.Info
        For Each m As BaseRecord.Info In baseRecordInfoCollection
            gradeBaseInfo = New GradeBase.Info
            gradeBaseInfo.A03_cCode = m.A03_cCode
            gradeBaseInfo.A04_cName = m.A04_cName
            ' Every record gets grade 1 and is flagged as an end item, so the list is handed over
            ' as a single level.
            gradeBaseInfo.A05_iGrade = 1
            gradeBaseInfo.A06_bEnd = True
            gradeBaseInfoCollection.Add(gradeBaseInfo)
        Next

        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(gradeBaseInfoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)
        Return tree
    End Function
    ''' <summary>
    ''' Wage types are handled exactly like warehouses, reading A04_工资类别 base records instead.
    ''' </summary>
    Private Function get_by工资类别() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.BaseRecord
        Dim baseRecordInfoCollection As BaseRecord.InfoCollection
        baseRecordInfoCollection = b.getInfoCollection(BaseRecordType.A04_工资类别)

        Dim gradeBaseInfoCollection As New GradeBase.InfoCollection
        Dim gradeBaseInfo As GradeBase.Info
        For Each m As BaseRecord.Info In baseRecordInfoCollection
            gradeBaseInfo = New GradeBase.Info
            gradeBaseInfo.A03_cCode = m.A03_cCode
            gradeBaseInfo.A04_cName = m.A04_cName
            gradeBaseInfo.A05_iGrade = 1
            gradeBaseInfo.A06_bEnd = True
            gradeBaseInfoCollection.Add(gradeBaseInfo)
        Next

        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(gradeBaseInfoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)
        Return tree
    End Function
    Private Function get_by用户() As TreeView
        Dim tree As New Control.MyTreeView
        Dim userInfoCollection As User.Model.UsersInfoCollection
        ' The user list is narrowed with get_byAdm(False) before the tree is built.
        userInfoCollection = User.User.Create().getUsers().get_byAdm(False)

        Dim gradeBaseInfoCollection As New GradeBase.InfoCollection
        Dim gradeBaseInfo As GradeBase.Info
        For Each m As User.Model.UsersInfo In userInfoCollection
            gradeBaseInfo = New GradeBase.Info
            ' The user name fills both code and name, so the tree's codes are user names. These
            ' are the same values that Power.UserPower looks up with Exist_byCode.
            gradeBaseInfo.A03_cCode = m.A01_cName
            gradeBaseInfo.A04_cName = m.A01_cName
            gradeBaseInfo.A05_iGrade = 1
            gradeBaseInfo.A06_bEnd = True
            gradeBaseInfoCollection.Add(gradeBaseInfo)
        Next

        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(gradeBaseInfoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)
        Return tree
    End Function
    ''' <summary>
    ''' Category-only permission types use the grade tree alone, with no records appended. This
    ''' builder and the three below differ only in the GradeBaseType they request.
    ''' </summary>
    Private Function get_by部门档案() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.GradeBase
        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        Dim infoCollection As GradeBase.InfoCollection

        infoCollection = b.getInfoCollection(GradeBaseType.A01_部门档案)
        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(infoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)
        Return tree
    End Function
    ''' <summary>
    ''' Uses the same customer-category tree that get_by客户档案 starts from, without the customers.
    ''' </summary>
    Private Function get_by客户分类() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.GradeBase
        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        Dim infoCollection As GradeBase.InfoCollection

        infoCollection = b.getInfoCollection(GradeBaseType.A02_客户分类)
        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(infoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)
        Return tree
    End Function
    ''' <summary>
    ''' Uses the same vendor-category tree that get_by供应商档案 starts from, without the vendors.
    ''' </summary>
    Private Function get_by供应商分类() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.GradeBase
        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        Dim infoCollection As GradeBase.InfoCollection

        infoCollection = b.getInfoCollection(GradeBaseType.A03_供应商分类)
        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(infoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)
        Return tree
    End Function
    ''' <summary>
    ''' Uses the same inventory-category tree that get_by存货档案 starts from, without the items.
    ''' </summary>
    Private Function get_by存货分类() As TreeView
        Dim tree As New Control.MyTreeView
        Dim b As New BLL.Base.GradeBase
        Dim gradeInfoCollection As Control.MyTreeView.GradeInfoCollection
        Dim infoCollection As GradeBase.InfoCollection

        infoCollection = b.getInfoCollection(GradeBaseType.A07_存货分类)
        gradeInfoCollection = ConvertData.Control.GradeInfo.toGradeInfos(infoCollection)
        tree.FillGradeInfo(gradeInfoCollection, True)
        Return tree
    End Function

    ''' <summary>
    ''' Adds one child per pair, in collection order. For example, cCode "0101" with cName "Desk"
    ''' gives the text "(0101)Desk". An empty collection leaves the node unchanged.
    ''' </summary>
    Private Sub AppendNode(ByVal node As TreeNode, ByVal mdls As CodeNameCollection)
        For Each m As CodeName In mdls
            Dim nodestr As String = "(" + m.cCode + ")" + m.cName
            node.Nodes.Add(nodestr)
        Next
    End Sub

End Class
