Imports Microsoft.Win32

''' <summary>
''' Registry helpers of Agent2015, the alert library and the service, and AppPath.
''' Where each form keeps its values:
''' - gf_GetRegSetting(key, default) / gp_WritetoReg(key, value): the program's settings, in
'''   HKEY_USERS\.DEFAULT\Software\BRINOMEX\AG2015, the profile the service reads as its own; so
'''   gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015\", name) reads the same values.
''' - gp_WritetoReg(subKey, key, value): HKEY_USERS\.DEFAULT\subKey.
''' - gp_SetDBtoRegistry(value, name): HKEY_USERS\.DEFAULT\Software\BRINOMEX\AG2015; an empty
'''   name means "AgentDatabase".
''' - gf_GetRegSetting(app, section, key, default) / gf_SaveRegSetting(app, section, key, value):
'''   HKEY_CURRENT_USER\Software\BRINOMEX\app\section (window layouts and per-user choices).
''' - gp_WritetoReg_Local(subKey, key, value) / gf_GetfromReg1(subKey, key): HKEY_CURRENT_USER\subKey.
''' - gf_GetfromReg(subKey, key): HKEY_LOCAL_MACHINE\subKey (the billing application's settings).
''' Missing keys and values read as "" (or the default given). Value names are matched without
''' regard to case, as Windows does (Mono's registry keeps "DataBase" and "Database" apart).
''' </summary>
Public Module regDeclarations

    ''' <summary>Folder of the running program, without a trailing separator.</summary>
    Public AppPath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)

    Private Const AG_KEY As String = "Software\BRINOMEX\AG2015"
    Private Const DEFAULT_PROFILE As String = ".DEFAULT\"

    Private Function ff_ReadValue(ByVal pHive As RegistryKey, ByVal pSubKey As String, ByVal pName As String, ByVal pDefault As String) As String
        Using lKey As RegistryKey = pHive.OpenSubKey(pSubKey)
            If lKey Is Nothing Then Return pDefault
            For Each lsName As String In lKey.GetValueNames()
                If String.Compare(lsName, pName, True) = 0 Then Return CStr(lKey.GetValue(lsName))
            Next
            Return pDefault
        End Using
    End Function

    Private Sub fp_WriteValue(ByVal pHive As RegistryKey, ByVal pSubKey As String, ByVal pName As String, ByVal pValue As Object)
        Using lKey As RegistryKey = pHive.CreateSubKey(pSubKey)
            For Each lsName As String In lKey.GetValueNames()
                If String.Compare(lsName, pName, True) = 0 And lsName <> pName Then lKey.DeleteValue(lsName)
            Next
            lKey.SetValue(pName, CStr(pValue) & "")
        End Using
    End Sub

    Public Function gf_GetRegSetting(ByVal pKey As String, ByVal pDefault As String) As String
        Return ff_ReadValue(Registry.Users, DEFAULT_PROFILE & AG_KEY, pKey, pDefault)
    End Function

    Public Function gf_GetRegSetting(ByVal pAppName As String, ByVal pSection As String, ByVal pKey As String, ByVal pDefault As String) As String
        Return ff_ReadValue(Registry.CurrentUser, "Software\BRINOMEX\" & pAppName & "\" & pSection, pKey, pDefault)
    End Function

    Public Sub gf_SaveRegSetting(ByVal pAppName As String, ByVal pSection As String, ByVal pKey As String, ByVal pValue As Object)
        fp_WriteValue(Registry.CurrentUser, "Software\BRINOMEX\" & pAppName & "\" & pSection, pKey, pValue)
    End Sub

    Public Sub gp_WritetoReg(ByVal pKey As String, ByVal pValue As Object)
        fp_WriteValue(Registry.Users, DEFAULT_PROFILE & AG_KEY, pKey, pValue)
    End Sub

    Public Sub gp_WritetoReg(ByVal pSubKey As String, ByVal pKey As String, ByVal pValue As Object)
        fp_WriteValue(Registry.Users, DEFAULT_PROFILE & pSubKey, pKey, pValue)
    End Sub

    Public Sub gp_WritetoReg_Local(ByVal pSubKey As String, ByVal pKey As String, ByVal pValue As Object)
        fp_WriteValue(Registry.CurrentUser, pSubKey, pKey, pValue)
    End Sub

    Public Function gf_GetfromReg(ByVal pSubKey As String, ByVal pKey As String) As String
        Return ff_ReadValue(Registry.LocalMachine, pSubKey, pKey, "")
    End Function

    Public Function gf_GetfromReg1(ByVal pSubKey As String, ByVal pKey As String) As String
        Return ff_ReadValue(Registry.CurrentUser, pSubKey, pKey, "")
    End Function

    Public Function gf_GetDBfromReg(ByVal pSubKey As String, ByVal pKey As String) As String
        Return ff_ReadValue(Registry.Users, pSubKey, pKey, "")
    End Function

    Public Sub gp_SetDBtoRegistry(ByVal pValue As String, ByVal pKey As String)
        If pKey = "" Then pKey = "AgentDatabase"
        fp_WriteValue(Registry.Users, DEFAULT_PROFILE & AG_KEY, pKey, pValue)
    End Sub

End Module
