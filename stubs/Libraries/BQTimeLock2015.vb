' Stands in for the licence time lock's native library, BQTimeLock2015.dll, whose registration and
' licence key checks TimeLockRegLicProc.vb declares (built only with NATIVE_TIMELOCK; without it the
' calls reach these functions). This stand-in always refuses: IsRegKeyOK and IsLicKeyOk answer 1
' (the key is not OK), gf_WriteRegKey answers 1 (the key is not written); 0, the "valid" answer, is
' never returned. No key, setting, date or environment changes the answer.

Public Module BQTimeLock2015

    ''' <summary>The only answer: not OK.</summary>
    Private Const NotOK As Integer = 1

    Public Function gf_WriteRegKey(ByRef strRegKey As String, ByRef strAppCode As String, ByRef strAppendChars As String) As Integer
        Return NotOK
    End Function

    Public Function IsRegKeyOK(ByRef strRegKey As String, ByRef strCoName As String, ByRef strAppCode As String, ByRef strAppendChars As String) As Integer
        Return NotOK
    End Function

    Public Function IsLicKeyOk(ByRef strLicKey As String, ByRef strNUsers As String, ByRef strCoName As String, ByRef strAppCode As String, ByRef strAppendChars As String) As Integer
        Return NotOK
    End Function

End Module
