''' <summary>
''' Shows a message box with the given text and caption.
''' </summary>
Public Module Debug
    Public Sub myMsg(ByVal cMessage As String, ByVal cTitle As String)
        MessageBox.Show(cMessage, cTitle)
    End Sub
End Module
