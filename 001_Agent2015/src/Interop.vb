' frmReports.vb imports the namespace Interop (the interop assemblies of the original build); nothing in it is used.
' This empty namespace lets that import bind to a namespace instead of the framework's Friend type of that name.
Namespace Global.Interop
End Namespace
