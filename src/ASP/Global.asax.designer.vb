Option Strict On
Option Explicit On

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope>
Public Class global_asax
    Inherits Global.Global_asax
End Class
End Namespace
