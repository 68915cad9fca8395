Imports BQTimeLock2015Net.BQTimeLock
Imports System.ServiceProcess
Imports System.Runtime.InteropServices

''' <summary>
''' Holds the licence state for the running program. The edition, product code and name, key and
''' paid user count live in the globals below and are set by the check functions.
''' </summary>
Module TimeLockRegLicProc


#Region "Application Specific Variables and constants"
    'These are specific to this project. Modify these variables after copying this file
    'Anytime a new project is created or this file is copied to a new project

    Public gs_ProdCode As String      'Product code to be checksummed, one letter extension for flavor
    Public gs_ProdFlavor As String    'Product flavor, like student or site based
    Public gs_ProdName As String      'Full name of the produce
    Public gs_ProdAppendChars As String 'Product append characters, for uniqness within a checksum algorithm
    Public gvi_NumOfPaidUsers As Short 'Number of paid users
    Public gs_Lickey As String  'License Key as supplied when lisensing has been applied.(Stored in the tbl_License)
#End Region

#Region "API Function Declarations"
    ' IsRegKeyOK - Checks if supplied registration key is OK.
    '
    ' Parameters:   strRegkey - Registration key
    '               strCoName - Company name to which the registration key belongs
    '               strAppCode - One character Software edition code:
    '                               e - Site based, Enterprise edition
    '                               b - Single site, Basic edition
    '                               1 - Student edition
    '
    ' Return values: IsRegKeyOK = 0 If registration key is OK.
    '
    '                           = 1 If company name does not match
    '                             2 If parameters are incorrect


#If NATIVE_TIMELOCK Then ' the vendor's native time lock; without it, stubs/Libraries/BQTimeLock2015.vb
    Declare Function gf_WriteRegKey Lib "BQTimeLock2015.dll" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef strRegKey As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strAppCode As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strAppendChars As String) As Integer
    ''' <summary>
    ''' These Declare functions pass strings as ANSI by reference, so the DLL may write back into
    ''' whatever variables are passed.
    ''' </summary>
    Declare Function IsRegKeyOK Lib "BQTimeLock2015.dll" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef strRegKey As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strCoName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strAppCode As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strAppendChars As String) As Integer
    ' IsLicKeyOk - Checks if license key supplied is OK.
    '
    '              This function should be called for each user,
    '              starting at 1. If the license key is valid the
    '              function will return 0, otherwise it will
    '              return 1.
    '
    ' Parameters:   strLicKey - License key
    '               strNUsers - Number of users to check, should be
    '                           from 1 to 500.
    '               strCoName - Company name for which license is
    '                           defined.
    '               strAppCode - One character Software edition code:
    '                               e - Site based, Enterprise edition
    '                               b - Single site, Basic edition
    '                               1 - Student edition
    '
    '               strAppendChars - Product append characters, for uniqness within a checksum algorithm
    '
    ' Return value: IsLicKeyOk = 0 - License key is valid

    Declare Function IsLicKeyOk Lib "BQTimeLock2015.dll" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef strLicKey As String,
                                                <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strNUsers As String,
                                                <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strCoName As String,
                                                <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strAppCode As String,
                                                <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strAppendChars As String) As Integer
#End If


#End Region

#Region "Production License Procedures"
    ''' <summary>
    ''' Returns whatever CheckTimeLock returns; the initial -1 is always overwritten. The company
    ''' name and connect string are trimmed before the call.
    ''' </summary>
    Function gf_CheckTimeLock(ByVal pls_CoName As String, ByVal pls_ProdCode As String, _
                              ByVal pls_ProdName As String, ByVal pls_ProdAppendChar As String) As Integer
        '------------------------------------------------
        'Check the time lock of the product
        '------------------------------------------------
        Dim ll_return As Integer = -1
        Dim BQTimeLock As New BQTimeLock2015Net.BQTimeLock

        ll_return = BQTimeLock.CheckTimeLock(pls_CoName.Trim, pls_ProdCode, pls_ProdAppendChar, pls_ProdName, gsHelpFilePath, 4, 0, "", gs_ConnectString.Trim)

        ' Only drops the reference; the object is not disposed here.
        BQTimeLock = Nothing

        gf_CheckTimeLock = ll_return
    End Function
    ''' <summary>
    ''' Finds the first edition, in the order Enterprise, Pro, Basic, whose stored key validates for
    ''' this company. It then sets the edition globals and paid user count. Returns True (-1 as
    ''' Integer) on a match and False (0) otherwise. Database errors are not caught, and the
    ''' connection must be open for ExecuteScalar.
    ''' </summary>
    Function gf_CheckLicensing(ByVal pls_Connection As OleDb.OleDbConnection, _
                               ByVal pls_CoName As String, _
                               ByVal pls_PrimaryProdCode As String, _
                               ByVal pls_PrimaryProdName As String, _
                               ByVal pls_ProdAppendChar As String) As Integer
        'Revisions
        '18.03.2011    BQ2015DVN-1100    Agent2015 does not accept regkey entered by customer
        'Checks what type of license is active

        gs_ProdFlavor = "ENT"      'Assume site licensing:
        ' These defaults stay in place when no key validates: Enterprise naming, 0 paid users and
        ' an empty key.
        gs_ProdCode = pls_PrimaryProdCode & "E"
        gs_ProdName = pls_PrimaryProdName & " Enterprise"
        gs_ProdAppendChars = pls_ProdAppendChar
        gs_Lickey = ""
        gvi_NumOfPaidUsers = 0

        Dim pls_ProdCodeEnt As String = pls_PrimaryProdCode & "E"
        Dim pls_ProdCodePro As String = pls_PrimaryProdCode & "P"
        Dim pls_ProdCodeBas As String = pls_PrimaryProdCode & "B"
        Dim pls_ProdCodeLit As String = pls_PrimaryProdCode & "L"

        Dim li_Return As Integer = 999
        Dim li_User As Short = 0
        Dim lo_Command As New OleDb.OleDbCommand
        Dim lo_Var As Object
        lo_Command.Connection = pls_Connection

        'Check Company License
        lo_Command.CommandText = "SELECT LicKey FROM BQLicense WHERE ProductCode = ?;"
        ' The "?" placeholder is positional in OLE DB, so the parameter name is ignored and only
        ' the order counts.
        lo_Command.Parameters.Clear()
        lo_Command.Parameters.AddWithValue("ProductCode", pls_ProdCodeEnt)
        lo_Var = lo_Command.ExecuteScalar
        ' No row gives Nothing and a NULL column gives DBNull; both leave gs_Lickey as it was.
        If Not (lo_Var Is Nothing Or IsDBNull(lo_Var)) Then
            gs_Lickey = CType(lo_Var, String)
        End If
        If gs_Lickey <> "" Then
            ' Tries user counts upward from 0, so an edition can take up to 501 DLL calls. The
            ' first count the DLL accepts becomes the paid user count.
            For li_User = 0 To 500
                li_Return = IsLicKeyOk(gs_Lickey, CStr(li_User), pls_CoName, pls_ProdCodeEnt, gs_ProdAppendChars)
                If li_Return = 0 Then
                    gvi_NumOfPaidUsers = li_User

                    'set the new value for the titlebar in params.setprog(pv_Application)
                    gs_ProdFlavor = "ENT"
                    gs_ProdCode = pls_ProdCodeEnt
                    gs_ProdName = pls_PrimaryProdName & " Enterprise"
                    gf_CheckLicensing = True
                    ' Skips the remaining editions, so a higher edition always wins over a lower
                    ' one.
                    GoTo ExitSR12Gosub
                End If
            Next li_User
        End If

        'Check for Pro Company License
        lo_Command.CommandText = "SELECT LicKey FROM BQLicense WHERE ProductCode = ?;"
        lo_Command.Parameters.Clear()
        lo_Command.Parameters.AddWithValue("ProductCode", pls_ProdCodePro)
        lo_Var = lo_Command.ExecuteScalar
        If Not (lo_Var Is Nothing Or IsDBNull(lo_Var)) Then
            gs_Lickey = CType(lo_Var, String)
        End If
        If gs_Lickey <> "" Then
            For li_User = 0 To 500
                li_Return = IsLicKeyOk(gs_Lickey, CStr(li_User), pls_CoName, pls_ProdCodePro, gs_ProdAppendChars)
                If li_Return = 0 Then
                    gvi_NumOfPaidUsers = li_User

                    'set the new value for the titlebar in params.setprog(pv_Application)
                    gs_ProdFlavor = "PRO"
                    gs_ProdCode = pls_ProdCodePro
                    gs_ProdName = pls_PrimaryProdName & " Pro"
                    gf_CheckLicensing = True
                    GoTo ExitSR12Gosub
                End If
            Next li_User
        End If

        'Check for Basic license
        lo_Command.CommandText = "SELECT LicKey FROM BQLicense WHERE ProductCode = ?;"
        lo_Command.Parameters.Clear()
        lo_Command.Parameters.AddWithValue("ProductCode", pls_ProdCodeBas)
        lo_Var = lo_Command.ExecuteScalar
        If Not (lo_Var Is Nothing Or IsDBNull(lo_Var)) Then
            gs_Lickey = CType(lo_Var, String)
        End If
        If gs_Lickey <> "" Then
            For li_User = 0 To 500
                li_Return = IsLicKeyOk(gs_Lickey, CStr(li_User), pls_CoName, pls_ProdCodeBas, gs_ProdAppendChars)
                If li_Return = 0 Then
                    gvi_NumOfPaidUsers = li_User

                    'set the new value for the titlebar in params.setprog(pv_Application)
                    gs_ProdFlavor = "BAS"
                    gs_ProdCode = pls_ProdCodeBas
                    gs_ProdName = pls_PrimaryProdName & " Basic"
                    gf_CheckLicensing = True
                    GoTo ExitSR12Gosub
                End If
            Next li_User
        End If
        ' li_Return holds the last DLL result, or 999 if no key was ever tested.
        If Not li_Return = 0 Then
            gf_CheckLicensing = False
        End If
ExitSR12Gosub:
    End Function

    ''' <summary>
    ''' Returns 0 when the key does not match, 2 when it matched but could not be written, and True
    ''' (-1 as Integer) when saved. The key is written only after it validates.
    ''' </summary>
    Function gf_ValidateAndSaveRegKey(ByVal pls_RegistrationKeys As String, ByVal pls_CoName As String, _
                                      ByVal pls_ProdCode As String, ByVal pls_ProdAppendChar As String) As Integer
        'Revisions
        '18.03.2011    BQ2015DVN-1100    Agent2015 does not accept regkey entered by customer
        'Returns 0 = key not valid, 2 = could not save, True = key saved
        If IsRegKeyOK(pls_RegistrationKeys, pls_CoName, pls_ProdCode, pls_ProdAppendChar) = 0 Then
            If gf_WriteRegKey(pls_RegistrationKeys, pls_ProdCode, pls_ProdAppendChar) = 0 Then
                gf_ValidateAndSaveRegKey = True
            Else
                gf_ValidateAndSaveRegKey = 2
            End If
        Else
            gf_ValidateAndSaveRegKey = 0
        End If
    End Function

    ''' <summary>
    ''' Tests the given licence key, or the stored keys when it is empty, against Enterprise, Pro
    ''' and Basic in that order. The first match sets the edition globals. With no match, the
    ''' previous gs_Lickey and the Enterprise defaults are restored and False is returned.
    ''' </summary>
    Function gf_ValidateLicenseKey(ByVal pls_Connection As OleDb.OleDbConnection, _
                                   ByVal pls_CoName As String, _
                                   ByVal pls_PrimaryProdCode As String, _
                                   ByVal pls_PrimaryProdName As String, _
                                   ByVal pls_ProdAppendChar As String, _
                                   ByVal pls_LicenseKey As String) As Integer
        'Revisions
        '18.03.2011    BQ2015DVN-1100    Agent2015 does not accept regkey entered by customer
        'Checks what type of license is active

        gvi_NumOfPaidUsers = 1  'Initialize to minimum valid value, returned by function when license key was checked OK
        gs_ProdFlavor = "ENT"      'Assume site licensing:
        gs_ProdCode = pls_PrimaryProdCode & "E"
        gs_ProdName = pls_PrimaryProdName & " Enterprise"
        gs_ProdAppendChars = pls_ProdAppendChar

        'Save original key, since if new key is not valid, the original key should probably
        're-assigned.
        Dim pls_OriginalLicenseKey As String = gs_Lickey
        ' Cleared so that, before the first query, a missing stored row cannot leave the previous
        ' key to be tested.
        gs_Lickey = ""

        Dim pls_ProdCodeEnt As String = pls_PrimaryProdCode & "E"
        Dim pls_ProdCodePro As String = pls_PrimaryProdCode & "P"
        Dim pls_ProdCodeBas As String = pls_PrimaryProdCode & "B"
        Dim pls_ProdCodeLit As String = pls_PrimaryProdCode & "L"

        Dim li_Return As Integer = 999
        Dim li_User As Short = 0
        Dim lo_Command As New OleDb.OleDbCommand
        Dim lo_Var As Object

        'Check Company License

        If pls_LicenseKey = "" Then
            ' The connection is set only here. The later queries run only on this same empty-key
            ' path, so it is always set when they execute.
            lo_Command.Connection = pls_Connection
            lo_Command.CommandText = "SELECT LicKey FROM BQLicense WHERE ProductCode = ?;"
            lo_Command.Parameters.Clear()
            lo_Command.Parameters.AddWithValue("ProductCode", pls_ProdCodeEnt)
            lo_Var = lo_Command.ExecuteScalar
            If Not (lo_Var Is Nothing Or IsDBNull(lo_Var)) Then
                gs_Lickey = CType(lo_Var, String)
            End If
        Else
            ' A supplied key is tested against each edition code in turn instead of being read
            ' from the table.
            gs_Lickey = pls_LicenseKey
        End If

        If gs_Lickey <> "" Then
            ' Same upward search from 0 to 500 as in gf_CheckLicensing.
            For li_User = 0 To 500
                li_Return = IsLicKeyOk(gs_Lickey, CStr(li_User), pls_CoName, pls_ProdCodeEnt, gs_ProdAppendChars)
                If li_Return = 0 Then
                    gvi_NumOfPaidUsers = li_User

                    'set the new value for the titlebar in params.setprog(pv_Application)
                    gs_ProdFlavor = "ENT"
                    gs_ProdCode = pls_ProdCodeEnt
                    gs_ProdName = pls_PrimaryProdName & " Enterprise"
                    gf_ValidateLicenseKey = True
                    GoTo ExitSR12Gosub
                End If
            Next li_User
        End If

        'Check for Pro Company License
        If pls_LicenseKey = "" Then
            lo_Command.CommandText = "SELECT LicKey FROM BQLicense WHERE ProductCode = ?;"
            lo_Command.Parameters.Clear()
            lo_Command.Parameters.AddWithValue("ProductCode", pls_ProdCodePro)
            lo_Var = lo_Command.ExecuteScalar
            If Not (lo_Var Is Nothing Or IsDBNull(lo_Var)) Then
                gs_Lickey = CType(lo_Var, String)
            End If
        Else
            gs_Lickey = pls_LicenseKey
        End If

        If gs_Lickey <> "" Then
            For li_User = 0 To 500
                li_Return = IsLicKeyOk(gs_Lickey, CStr(li_User), pls_CoName, pls_ProdCodePro, gs_ProdAppendChars)
                If li_Return = 0 Then
                    gvi_NumOfPaidUsers = li_User

                    'set the new value for the titlebar in params.setprog(pv_Application)
                    gs_ProdFlavor = "PRO"
                    gs_ProdCode = pls_ProdCodePro
                    gs_ProdName = pls_PrimaryProdName & " Pro"
                    gf_ValidateLicenseKey = True
                    GoTo ExitSR12Gosub
                End If
            Next li_User
        End If

        'Check for Basic license
        If pls_LicenseKey = "" Then
            lo_Command.CommandText = "SELECT LicKey FROM BQLicense WHERE ProductCode = ?;"
            lo_Command.Parameters.Clear()
            lo_Command.Parameters.AddWithValue("ProductCode", pls_ProdCodeBas)
            lo_Var = lo_Command.ExecuteScalar
            If Not (lo_Var Is Nothing Or IsDBNull(lo_Var)) Then
                gs_Lickey = CType(lo_Var, String)
            End If
        Else
            gs_Lickey = pls_LicenseKey
        End If

        If gs_Lickey <> "" Then
            For li_User = 0 To 500
                li_Return = IsLicKeyOk(gs_Lickey, CStr(li_User), pls_CoName, pls_ProdCodeBas, gs_ProdAppendChars)
                If li_Return = 0 Then
                    gvi_NumOfPaidUsers = li_User

                    'set the new value for the titlebar in params.setprog(pv_Application)
                    gs_ProdFlavor = "BAS"
                    gs_ProdCode = pls_ProdCodeBas
                    gs_ProdName = pls_PrimaryProdName & " Basic"
                    gf_ValidateLicenseKey = True
                    GoTo ExitSR12Gosub
                End If
            Next li_User
        End If

        ' Every matching path jumps to the label, so reaching here means no edition accepted the
        ' key. Paid users go back to 1.
        If li_Return <> 0 Then
            gvi_NumOfPaidUsers = 1
            gs_ProdFlavor = "ENT"      'Assume site licensing:
            gs_ProdCode = pls_PrimaryProdCode & "E"
            gs_ProdName = pls_PrimaryProdName & " Enterprise"
            gs_Lickey = pls_OriginalLicenseKey
            gf_ValidateLicenseKey = False
        Else
            gvi_NumOfPaidUsers = 0
            gf_ValidateLicenseKey = False
        End If
ExitSR12Gosub:

    End Function

#End Region

End Module
