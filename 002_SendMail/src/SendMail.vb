Imports Microsoft.Win32

Module SendMail
    Public StrClef As String
    Public StrId As String
    Public NomRegKey As String
    Public TempAttente As Integer

    Public Function CrypeMP(MPAvant As String) As String
        Dim a, b, c, D As Integer
        Dim StrCrypter As String
        D = 0
        StrCrypter = StrClef
        For b = 0 To MPAvant.Length - 1
            c = Val(StrId.Substring(D, 2))
            D = D + 2
            Mid(StrCrypter, c, 1) = MPAvant.Substring(b, 1)
        Next
        Mid(StrCrypter, 38, 2) = Format(MPAvant.Length, "00")
        CrypeMP = StrCrypter
    End Function

    Public Function DeCrypeMP(MPAvant As String) As String
        Dim a, b, c, D As Integer
        Dim StrDeCrypter As String
        Try
            D = 0
            If MPAvant.Length > 38 Then
                a = Val(MPAvant.Substring(37, 2))
                StrDeCrypter = ""
                For b = 0 To a - 1
                    c = Val(StrId.Substring(D, 2)) - 1
                    D = D + 2
                    StrDeCrypter = StrDeCrypter + MPAvant.Substring(c, 1)
                Next
            Else
                StrDeCrypter = ""
            End If
        Catch ex As Exception
            StrDeCrypter = ""
        End Try
        DeCrypeMP = StrDeCrypter
    End Function
End Module
