Imports System.Text

Public Class CMD5Cls

    ''' <summary>
    ''' Returns the MD5 digest of the UTF-8 bytes of sText as uppercase hex, two characters per
    ''' byte, so always 32 characters; a null sText makes GetBytes throw.
    ''' </summary>
    Public Function MD5(ByVal sText As String) As String
        Try
            Using hasher As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                Dim sb As New StringBuilder
                For Each b As Byte In hasher.ComputeHash(Encoding.UTF8.GetBytes(sText))
                    sb.Append(b.ToString("X2"))
                Next
                Return sb.ToString
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
