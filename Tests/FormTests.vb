''' <summary>The rights dialog frmPower and the trees of TreeViewData, shown under Xvfb.</summary>
Public Class FormTests
    Inherits DbTest

    ''' <summary>Staff P0101a and P0101b in department P0101, under department P01; users P & "u" and an administrator.</summary>
    Private Sub AddStaff()
        ' Creates a grade-1 department with a grade-2 child; the last argument marks only the
        ' child as having no sub-category.
        Category(GradeBaseType.A01_部门档案, P & "01", 1, False)
        Category(GradeBaseType.A01_部门档案, P & "0101", 2, True)
        ' Both staff rows point at department P0101, so the tree hangs them under that node.
        Run("INSERT INTO Person VALUES (@a, 'A', @d), (@b, 'B', @d)", "a", P & "0101a", "b", P & "0101b", "d", P & "0101")
        ' The second value is the administrator flag; OpenForUser asserts that the administrator
        ' is not listed in dg1.
        Run("INSERT INTO Users VALUES (@u, false), (@adm, true)", "u", P & "u", "adm", P & "adm")
    End Sub

    ''' <summary>Shows frmPower for staff and enters the row of P & "u", as a click on it does.</summary>
    Private Function OpenForUser() As frmPower
        Dim form As New frmPower(DataPowerType.A01_职员档案)
        form.Show()
        Dim rows = form.dg1.Rows.Cast(Of DataGridViewRow)()
        ' Administrators must not appear among the rows of dg1.
        Assert.DoesNotContain(rows, Function(r) r.DataBoundItem.A01_cName = P & "adm")
        form.dg1.CurrentCell = rows.First(Function(r) r.DataBoundItem.A01_cName = P & "u").Cells(0)
        Return form
    End Function

    Private Function Node(ByVal form As frmPower, ByVal cCode As String) As TreeNode
        ' The closing parenthesis is part of the match, so "(…0101)" never matches "(…0101a)A".
        ' Single fails the test on zero matches or on more than one.
        Return form.TV.getNodes().Cast(Of TreeNode)().Single(Function(n) n.Text.StartsWith("(" & cCode & ")"))
    End Function

    ''' <summary>Raises ItemClicked as the strip does on a mouse click (Mono's PerformClick raises only Click).</summary>
    Private Sub Click(ByVal strip As ToolStrip, ByVal item As ToolStripItem)
        ' OnItemClicked is protected, so it is reached by reflection on the ToolStrip type.
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(strip, {New ToolStripItemClickedEventArgs(item)})
    End Sub

    <Fact>
    Public Sub Save_ReplacesTheUsersGrants_AndShowsThemWhenEnteredAgain()
        AddStaff()
        ' An old grant on a code that is not in the tree; the save must remove it.
        Grant(DataPowerType.A01_职员档案, P & "u", P & "old")
        Using form As frmPower = OpenForUser()
            Node(form, P & "0101a").Checked = True
            ' Entering the same user's row again keeps the unsaved ticks.
            Dim cell As DataGridViewCell = form.dg1.CurrentCell
            ' Leaving the row and entering it again runs the row-enter handling a second time.
            form.dg1.CurrentCell = Nothing
            form.dg1.CurrentCell = cell
            Click(form.TS, form.TbtnSave)
        End Using
        ' Mine keeps only this test's codes, so other rows in the shared database cannot disturb
        ' the comparison.
        Assert.Equal({P & "0101a"}, Mine(Power.Create.getPerson(P & "u").Select(Function(m) m.A01_cPsnCode)))
        ' The old grant being gone shows that the save deleted before inserting.
        Assert.False(New BLL.Other.DataPower().getDataPowerInfoCollection(DataPowerType.A01_职员档案).byUserName(P & "u").Exist_byCode(P & "old"))

        Using form As frmPower = OpenForUser()
            Assert.True(Node(form, P & "0101a").Checked)
            Assert.False(Node(form, P & "0101b").Checked)
            Assert.False(form.chkAll.Checked)
            ' Ticking the "all" box and saving should give every staff member and be shown again
            ' as ticked on reopening.
            form.chkAll.Checked = True
            Click(form.TS, form.TbtnSave)
        End Using
        Assert.Equal({P & "0101a", P & "0101b"}, Mine(Power.Create.getPerson(P & "u").Select(Function(m) m.A01_cPsnCode)))
        Using form As frmPower = OpenForUser()
            Assert.True(form.chkAll.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Tick_TicksSubtreeAndParents_UntickClearsOnlySubtree()
        AddStaff()
        Using form As frmPower = OpenForUser()
            ' Ticking a department ticks its subtree and every ancestor up to the root. Unticking
            ' clears only the subtree and leaves P01 ticked.
            Node(form, P & "0101").Checked = True
            Assert.True(Node(form, P & "0101a").Checked And Node(form, P & "0101b").Checked)
            Assert.True(Node(form, P & "01").Checked And form.TV.Nodes(0).Checked)

            Node(form, P & "0101").Checked = False
            Assert.False(Node(form, P & "0101a").Checked Or Node(form, P & "0101b").Checked)
            Assert.True(Node(form, P & "01").Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Trees_HangRecordsUnderCategoriesByGrade_AndListFlatTypes()
        AddStaff()
        ' Expected layout: root, departments nested by grade, then staff under their department.
        ' Department names come from Category as "name" followed by the code.
        Dim staff As TreeView = TreeViewData.Create.getTreeViewData(DataPowerType.A01_职员档案)
        Dim department As TreeNode = staff.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "(" & P & "01)name" & P & "01")
        Assert.Equal("(" & P & "0101)name" & P & "0101", department.Nodes.Cast(Of TreeNode).Single.Text)
        Assert.Equal({"(" & P & "0101a)A", "(" & P & "0101b)B"}, department.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))

        ' iType 1 is the warehouse kind; flat records get no child nodes.
        Run("INSERT INTO BaseRecord VALUES (1, @w, 'W')", "w", P & "w")
        Dim warehouses As TreeView = TreeViewData.Create.getTreeViewData(DataPowerType.getDataPowerType("仓库档案"))
        Assert.Empty(warehouses.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "(" & P & "w)W").Nodes)
        ' The form's title is the type's name followed by 权限.
        Assert.Equal("仓库档案权限", New frmPower(DataPowerType.getDataPowerType("仓库档案")).Text)
    End Sub
End Class
