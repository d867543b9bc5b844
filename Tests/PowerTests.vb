''' <summary>The record queries and UserPower through DataPower.Power, on PostgreSQL.</summary>
Public Class PowerTests
    Inherits DbTest

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own P, its own Power and
    ''' its own cleanup.
    ''' </summary>
    Private ReadOnly power As Power = Power.Create()

    <Fact>
    Public Sub getPerson_PassesByOwnCodeOrDepartmentOrFullGrant()
        ' Three staff in three departments: a is reached by a code grant, b by a department grant,
        ' and c only by another user's grant.
        Run("INSERT INTO Person VALUES (@a, 'A', @d1), (@b, 'B', @d2), (@c, 'C', @d3)", "a", P & "a", "b", P & "b", "c", P & "c", "d1", P & "d1", "d2", P & "d2", "d3", P & "d3")
        Grant(DataPowerType.A01_职员档案, P & "u", P & "a")
        Grant(DataPowerType.A08_部门档案, P & "u", P & "d2")
        Grant(DataPowerType.A01_职员档案, P & "other", P & "c")
        ' A full grant on the staff type or on the department type should each reveal all three
        ' staff.
        Variable.DataPower.AllPower(P & "all", DataPowerType.A01_职员档案) = True
        Variable.DataPower.AllPower(P & "alldep", DataPowerType.A08_部门档案) = True

        ' u sees a by its own code and b through department d2, but not c.
        Assert.Equal({P & "a", P & "b"}, Mine(power.getPerson(P & "u").Select(Function(m) m.A01_cPsnCode)))
        ' A user with no grants gets an empty collection rather than Nothing.
        Assert.Empty(power.getPerson(P & "none"))
        Assert.Equal({P & "a", P & "b", P & "c"}, Mine(power.getPerson(P & "all").Select(Function(m) m.A01_cPsnCode)))
        Assert.Equal({P & "a", P & "b", P & "c"}, Mine(power.getPerson(P & "alldep").Select(Function(m) m.A01_cPsnCode)))
    End Sub

    <Fact>
    Public Sub getCustomerAndVendor_PassByCodeCategoryOrFullGrant_AndNeverMix()
        ' The first column marks vendors (true) against customers (false); categories k1 and k2
        ' are shared by both.
        Run("INSERT INTO CustomerVendor VALUES (false, @c1, 'C1', @k1), (false, @c2, 'C2', @k2), (true, @v1, 'V1', @k1), (true, @v2, 'V2', @k2)", "c1", P & "c1", "c2", P & "c2", "v1", P & "v1", "v2", P & "v2", "k1", P & "k1", "k2", P & "k2")
        Grant(DataPowerType.A02_客户档案, P & "u", P & "c1")
        ' A vendor-category grant on k2 should reveal vendor v2 but not customer c2, which is also
        ' in k2.
        Grant(DataPowerType.A10_供应商分类, P & "u", P & "k2")
        Variable.DataPower.AllPower(P & "all", DataPowerType.A09_客户分类) = True

        Assert.Equal({P & "c1"}, Mine(power.getCustomer(P & "u").Select(Function(m) m.A03_cDWCode)))
        Assert.Equal({P & "v2"}, Mine(power.getVendor(P & "u").Select(Function(m) m.A03_cDWCode)))
        Assert.Equal({P & "c1", P & "c2"}, Mine(power.getCustomer(P & "all").Select(Function(m) m.A03_cDWCode)))
        ' Full customer-category rights give no vendors; rights never cross between the two types.
        Assert.Empty(power.getVendor(P & "all"))
    End Sub

    <Fact>
    Public Sub getInventory_PassesByCodeCategoryOrFullGrant()
        Run("INSERT INTO Inventory VALUES (@i1, 'I1', @k1), (@i2, 'I2', @k2), (@i3, 'I3', @k3)", "i1", P & "i1", "i2", P & "i2", "i3", P & "i3", "k1", P & "k1", "k2", P & "k2", "k3", P & "k3")
        Grant(DataPowerType.A04_存货档案, P & "u", P & "i1")
        ' The category grant adds i2 to the code grant on i1; i3 stays out.
        Grant(DataPowerType.A11_存货分类, P & "u", P & "k2")
        Variable.DataPower.AllPower(P & "all", DataPowerType.A11_存货分类) = True

        Assert.Equal({P & "i1", P & "i2"}, Mine(power.getInventory(P & "u").Select(Function(m) m.A01_cInvCode)))
        Assert.Equal({P & "i1", P & "i2", P & "i3"}, Mine(power.getInventory(P & "all").Select(Function(m) m.A01_cInvCode)))
        Assert.Empty(power.getInventory(P & "none"))
    End Sub

    <Fact>
    Public Sub getWareHouseAndWageType_PassOnlyByOwnCodeOrFullGrant()
        ' Code w1 exists as both a warehouse and a wage type, so each query must filter by type.
        Run("INSERT INTO BaseRecord VALUES (1, @w1, 'W1'), (1, @w2, 'W2'), (4, @w1, 'G1'), (4, @g2, 'G2')", "w1", P & "w1", "w2", P & "w2", "g2", P & "g2")
        Grant(DataPowerType.A05_仓库档案, P & "u", P & "w1")
        Variable.DataPower.AllPower(P & "u", DataPowerType.A06_工资类别) = True
        ' Setting the full right back to False must withdraw it, which leaves u with no wage
        ' types.
        Variable.DataPower.AllPower(P & "u", DataPowerType.A06_工资类别) = False
        Variable.DataPower.AllPower(P & "all", DataPowerType.A06_工资类别) = True

        Assert.Equal({P & "w1"}, Mine(power.getWareHouse(P & "u").Select(Function(m) m.A03_cCode)))
        Assert.Empty(power.getWageType(P & "u"))
        Assert.Equal({P & "g2", P & "w1"}, Mine(power.getWageType(P & "all").Select(Function(m) m.A03_cCode)))
        ' Full wage-type rights give no warehouses.
        Assert.Empty(power.getWareHouse(P & "all"))
    End Sub

    <Fact>
    Public Sub UserPower_TrueByGrantFullGrantOrSameName_ElseFalse()
        ' A grant of the user type lets login act for op.
        Grant(DataPowerType.A07_用户, P & "login", P & "op")
        Variable.DataPower.AllPower(P & "boss", DataPowerType.A07_用户) = True

        Assert.True(power.UserPower(P & "login", P & "op"))
        Assert.True(power.UserPower(P & "boss", P & "anyone"))
        ' Surrounding spaces and case are ignored: " TXXXXSELF " matches "txxxxself", because P is
        ' lowercase hex.
        Assert.True(power.UserPower(" " & (P & "Self").ToUpper & " ", P & "self"))
        ' Grants are one-way; op has no grant over login.
        Assert.False(power.UserPower(P & "op", P & "login"))
    End Sub
End Class
