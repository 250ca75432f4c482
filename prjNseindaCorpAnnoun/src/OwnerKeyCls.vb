''' <summary>
''' Derives a 16-character key from an MD5 hex digest of the upper-cased registered name followed by
''' the app characters, and checks a key by rebuilding it the same way and comparing it exactly,
''' case included. Each of the first 16 hex byte pairs is reduced modulo 32 and picks one of the 32
''' characters of VALID_CHARS; for example, pair FF gives 255 mod 32 = 31, which selects Y.
''' </summary>
Public Class OwnerKeyCls

    Private Const VALID_CHARS = "0123456789ABCDEFGHJKLMNPQRTUVWXY"
    Private Const RANDOM_LOWER As Long = 0
    Private Const RANDOM_UPPER As Long = 31

    Public Function GenerateKey(ByVal sRegisteredName As String, ByVal sAppChars As String) As String
        Dim h As New CMD5Cls
        Dim i, j As Long
        Dim s As String
        Dim sKey As String
        Try
            s = h.MD5(sRegisteredName.ToUpper & sAppChars)

            sKey = String.Empty
            For j = 1 To 16
                i = CLng("&H" & Mid(s, j * 2 - 1, 2)) Mod 32
                sKey = sKey & Mid(VALID_CHARS, i + 1, 1)
            Next

            Return sKey
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function IsKeyOK(ByVal sKey As String, ByVal sRegisteredName As String, ByVal sAppChars As String) As Boolean
        Dim h As New CMD5Cls
        Dim i, j As Long
        Dim s, sNewKey As String
        Try

            s = h.MD5(sRegisteredName.ToUpper & sAppChars)

            sNewKey = String.Empty
            For j = 1 To 16
                i = CLng("&H" & Mid(s, j * 2 - 1, 2)) Mod 32
                sNewKey = sNewKey & Mid(VALID_CHARS, i + 1, 1)
            Next

            Return sNewKey = sKey

        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
