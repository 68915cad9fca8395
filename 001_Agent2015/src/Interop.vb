' Namespaces that files of this program import but use nothing from: the interop assemblies of the
' original build (frmReports.vb) and the alert library's own data module (frmAgent.17.vb), which is
' Friend to that library. These empty namespaces let the imports bind to a namespace instead of a
' Friend type of the same name (error BC30389).
Namespace Global.Interop
End Namespace

Namespace Global.AgentAlertDll2015.DAL
End Namespace
