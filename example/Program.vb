' Checks the licence against the expected key and opens the registration dialog when it is
' refused, then prints the registration id and the activation, registration and demo states.
Imports Microsoft.Web.WebUtil

Module Program
    Sub Main()
        Dim objMain As New ClsMain
        If Not objMain.CheckSettings(objMain.GetActKey()) Then
            objMain.ShowRegister()
        End If
        Console.WriteLine("Get_RegId: " & objMain.Get_RegId)
        Console.WriteLine("IsActivate2011: " & objMain.IsActivate2011)
        Console.WriteLine("GetIsRegister: " & objMain.GetIsRegister())
        Console.WriteLine("ChkIfDemo: " & objMain.ChkIfDemo())
    End Sub
End Module
