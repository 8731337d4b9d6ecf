' Stand-ins for Telerik's RadAjaxPanel (a plain div; postbacks are full page posts),
' RadCodeBlock (renders its children) and RadScriptManager (ASP.NET's ScriptManager).
Public Class RadAjaxPanel
    Inherits Panel
End Class

Public Class RadCodeBlock
    Inherits Control
End Class

Public Class RadScriptManager
    Inherits ScriptManager
End Class
