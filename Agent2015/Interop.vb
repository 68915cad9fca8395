' A namespace that frmReports.vb imports but uses nothing from (the interop assemblies of the original
' build). This empty namespace lets the import bind to a namespace instead of a Friend type of the same
' name in the framework (error BC30389).
Namespace Global.Interop
End Namespace
