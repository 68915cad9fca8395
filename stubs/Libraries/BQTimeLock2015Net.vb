' Stands in for the licence time lock library (BQTimeLock2015Net). This stand-in always refuses:
' whatever it is given, CheckTimeLock answers NotValidated. frmLogin reads an answer above 0 other
' than 999 and 1000 as "the licence key / company name could not be validated" and ends the program;
' 999 and 1000 (evaluation) and 0 or less (valid) are never returned. No key, setting, date or
' environment changes the answer.

Namespace BQTimeLock2015Net

    Public Class BQTimeLock

        ''' <summary>The only answer: the licence could not be validated.</summary>
        Public Const NotValidated As Integer = 1

        Public Function CheckTimeLock(ByVal coName As String, ByVal prodCode As String, ByVal appendChars As String, ByVal prodName As String, ByVal helpFilePath As String, ByVal option1 As Integer, ByVal option2 As Integer, ByVal option3 As String, ByVal connectString As String) As Integer
            Return NotValidated
        End Function

    End Class

End Namespace
