' Stand-in for audio CD drive access (a device). No such drive exists on these machines: Open and
' IsCDReady answer False and GetCDDBQuery throws; the program's callers handle both.
Namespace Global.Ripper

    Public Class CDDrive

        Public Function Open(ByVal drive As Char) As Boolean
            Return False
        End Function

        Public Function IsCDReady() As Boolean
            Return False
        End Function

        Public Function LockCD() As Boolean
            Return False
        End Function

        Public Function UnLockCD() As Boolean
            Return False
        End Function

        Public Function Refresh() As Boolean
            Return False
        End Function

        Public Function GetCDDBQuery() As String
            Throw New System.IO.IOException("No audio CD drive is open.")
        End Function
    End Class

End Namespace
