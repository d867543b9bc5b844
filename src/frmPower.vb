Imports System.Data.Common
Imports User
Imports User.Model
Imports BLL.Other
Imports Model.Other
Imports Model.Constant
Imports Common
Imports Control

''' <summary>
''' Lets an administrator set one user's data permissions of a single type, named by cDataPowerType,
''' which also drives the form and chkAll captions. The grid lists the users returned by
''' get_byAdm(False), and entering a row loads that user's permissions into TV. ShowPower clones the
''' first root of the type's tree and checks each get_byEnd(True) node whose getCode result exists
''' in the user's saved records. SavePower walks the same nodes inside one transaction. It stores
''' the chkAll flag, deletes the user's rows for the type and inserts one row per checked node.
''' bAutoCheck links TV_AfterCheck and CheckParentNode so that a check spreads down to children and
''' up to ancestors.
''' </summary>
Friend Class frmPower
    Private _cDataPowerType As String
    Public Property cDataPowerType() As String
        Get
            Return _cDataPowerType
        End Get
        Set(ByVal value As String)
            _cDataPowerType = value
            ' Each assignment rebuilds both captions from the type's display name, so they always
            ' match the current type.
            Me.Text = DataPowerType.getDataPowerTypeName(value) & "权限"
            chkAll.Text = "所有" & DataPowerType.getDataPowerTypeName(value)
        End Set
    End Property

    ''' <summary>
    ''' While True, TV_AfterCheck cascades a check to children and ancestors. CheckParentNode clears
    ''' it while ticking ancestors so their AfterCheck events do nothing, and sets it back once the
    ''' root is reached.
    ''' </summary>
    Private bAutoCheck As Boolean = True

    Public Sub New(ByVal cDataPowerType As String)
        InitializeComponent()

        ' Must run after InitializeComponent because the setter writes chkAll.Text.
        Me.cDataPowerType = cDataPowerType
    End Sub

    Private Sub IniDataGridView()
        With dg1
            .AutoGenerateColumns = False
            .ReadOnly = True
            .AllowUserToAddRows = False
        End With

        ' With AutoGenerateColumns off, a column shows data only through its DataPropertyName.
        colUserName.DataPropertyName = UsersInfo.PN.A01_cName
    End Sub

    Private Sub ShowUsers()
        ' The grid must hold UsersInfo objects, because the CellEnter and toolbar handlers cast
        ' DataBoundItem back to that type.
        dg1.DataSource = User.User.Create.getUsers.get_byAdm(False)
    End Sub

    Private Sub frmPower_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        IniDataGridView()

        ShowUsers()
    End Sub

    Private Sub ShowPower(ByVal cUserName As String)
        chkAll.Checked = Variable.DataPower.AllPower(cUserName, cDataPowerType, Nothing)

        Try
            Me.Cursor = Cursors.WaitCursor
            TV.Nodes.Clear()

            Dim dataBaseTv As TreeView = TreeViewData.Create.getTreeViewData(cDataPowerType)
            ' A clone is added because a node cannot belong to two trees. Only the first root is
            ' shown.
            TV.Nodes.Add(dataBaseTv.Nodes(0).Clone)

            Dim bDataPower As New BLL.Other.DataPower
            Dim dataPowers As DataPowerInfoCollection = bDataPower.getDataPowerInfoCollection(cDataPowerType).byUserName(cUserName)
            Dim cCode As String

            For Each node As TreeNode In TV.getNodes.get_byEnd(True)
                cCode = getCode(node.Text)
                ' Setting Checked raises TV_AfterCheck with bAutoCheck True. So a node found in
                ' the records also checks its children and ancestors; a parent P of a matching
                ' node ends up checked even if P's own code has no record.
                node.Checked = dataPowers.Exist_byCode(cCode)
            Next
        Catch ex As Exception
            myMsg(ex.Message, "提示")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub SavePower(ByVal cUserName As String)
        Dim cmdInsert As DbCommand = DataBase.DBProviderFactory.CreateCommand
        cmdInsert.Connection = DataBase.Conn
        Dim Tran As DbTransaction = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            DataBase.Conn.Open()

            '开始事务
            Tran = DataBase.Conn.BeginTransaction
            ' The flag update, the delete and every insert share cmdInsert and so this one
            ' transaction. A failure at any step rolls back all of them and leaves the stored
            ' permissions as they were.
            cmdInsert.Transaction = Tran

            '保存所有数据权限
            Variable.DataPower.AllPower(cUserName, cDataPowerType, cmdInsert) = chkAll.Checked

            '删除数据权限数据
            DAL.Other.DataPower.Create.Delete(cUserName, cDataPowerType, cmdInsert)

            ' This walks the same node set that ShowPower loads, so saved codes match what is
            ' shown.
            For Each node As TreeNode In TV.getNodes.get_byEnd(True)
                If node.Checked Then
                    Dim cCode As String = getCode(node.Text)

                    Dim powerInfo As New DataPowerInfo
                    powerInfo.A02_cDataPowerType = cDataPowerType
                    powerInfo.A03_cUserName = cUserName
                    powerInfo.A04_cBaseCode = cCode

                    DAL.Other.DataPower.Create.Insert(powerInfo, cmdInsert)
                End If
            Next

            '提交事务
            Tran.Commit()
        Catch ex As Exception
            myMsg(ex.Message, "提示")
            ' Tran stays Nothing if Open or BeginTransaction failed, and then there is nothing to
            ' roll back.
            If Tran IsNot Nothing Then Tran.Rollback()
        Finally
            ' Runs on every path, so the connection opened above is closed after both commit and
            ' rollback.
            DataBase.Conn.Close()
            If Tran IsNot Nothing Then Tran.Dispose()
            cmdInsert.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub TS_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TS.ItemClicked
        Select Case e.ClickedItem.Name
            Case TbtnSave.Name
                ' With no user row selected, nothing is saved.
                If dg1.CurrentRow Is Nothing Then Exit Sub

                Dim userInfo As UsersInfo = dg1.CurrentRow.DataBoundItem
                SavePower(userInfo.A01_cName)
            Case TbtnRefresh.Name
                If dg1.CurrentRow Is Nothing Then Exit Sub

                Dim userInfo As UsersInfo = dg1.CurrentRow.DataBoundItem
                ShowPower(userInfo.A01_cName)
            Case TbtnExit.Name
                Me.Close()
        End Select
    End Sub

    Private Sub dg1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg1.CellEnter
        Static oldUser As UsersInfo
        Dim newUser As UsersInfo = dg1.CurrentRow.DataBoundItem
        ' The Static value persists across calls. CellEnter fires on each cell move, and the
        ' reference comparison skips reloading while the cursor stays in the same user's row; the
        ' Refresh button forces a reload.
        If oldUser Is newUser Then Exit Sub
        oldUser = newUser

        ShowPower(newUser.A01_cName)
    End Sub

    '自动勾选父节点
    Private Sub CheckParentNode(ByVal ChildNode As TreeNode)
        If Not (ChildNode.Parent Is Nothing) Then
            '如果父节点存在
            bAutoCheck = False
            ' This raises AfterCheck on the parent, which bAutoCheck False turns into a no-op, so
            ' siblings are left untouched. For C under B under A, checking C checks B, then A; at
            ' A the Parent is Nothing and bAutoCheck returns to True.
            ChildNode.Parent.Checked = True
            CheckParentNode(ChildNode.Parent)
        Else
            bAutoCheck = True
        End If
    End Sub

    Private Sub TV_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV.AfterCheck
        '新加的自动勾选父节点
        If bAutoCheck Then
            Dim Node As TreeNode
            For Each Node In e.Node.Nodes
                ' Each child's own AfterCheck runs in turn, so a check or uncheck spreads through
                ' the whole subtree.
                Node.Checked = e.Node.Checked
            Next

            ' Unchecking never clears parents; only checking walks upward.
            If e.Node.Checked Then
                CheckParentNode(e.Node)
            End If
        End If
    End Sub
End Class
