Module GlobalVar
   ''' <summary>
   ''' These module values are shared across the process; both flags start False.
   ''' </summary>
   Public RegId, CDId, ActId As String
    Public glbbool_regKey As String = ""
    Public boolRegister As Boolean = False
    Public ChkDemo As Boolean = False 
End Module
