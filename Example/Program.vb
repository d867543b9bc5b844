''' <summary>
''' Does the host program's part. With no argument it opens the rights dialogs; with a user name it
''' prints the codes of the records that user may work with, and with a second name whether the
''' first may act for the second.
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        Dim power As DataPower.Power = DataPower.Power.Create()
        If args.Length = 0 Then
            power.Setting()
            Return
        End If
        Dim cUserName As String = args(0)
        Console.WriteLine("getPerson: " & String.Join(" ", power.getPerson(cUserName).Select(Function(m) m.A01_cPsnCode)))
        Console.WriteLine("getCustomer: " & String.Join(" ", power.getCustomer(cUserName).Select(Function(m) m.A03_cDWCode)))
        Console.WriteLine("getVendor: " & String.Join(" ", power.getVendor(cUserName).Select(Function(m) m.A03_cDWCode)))
        Console.WriteLine("getInventory: " & String.Join(" ", power.getInventory(cUserName).Select(Function(m) m.A01_cInvCode)))
        Console.WriteLine("getWareHouse: " & String.Join(" ", power.getWareHouse(cUserName).Select(Function(m) m.A03_cCode)))
        Console.WriteLine("getWageType: " & String.Join(" ", power.getWageType(cUserName).Select(Function(m) m.A03_cCode)))
        If args.Length > 1 Then Console.WriteLine("UserPower: " & power.UserPower(cUserName, args(1)))
    End Sub
End Module
