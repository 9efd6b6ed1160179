''' <summary>
''' Hides a password in a copy of StrClef by writing each character at a 1-based position read two
''' digits at a time from StrId, then writes the length as two digits at positions 38–39. DeCrypeMP
''' reads characters back from those same positions, so StrClef and StrId must be set before either
''' call.
''' </summary>
Module SendMail
    Public StrClef As String
    Public StrId As String
    Public NomRegKey As String
    Public TempAttente As Integer

    Public Function CrypeMP(MPAvant As String) As String
        Dim i, Place, PosId As Integer
        Dim StrCrypter As String
        PosId = 0
        StrCrypter = StrClef
        For i = 0 To MPAvant.Length - 1
            ' For example, StrId starting "05" puts the first character at position 5.
            Place = Val(StrId.Substring(PosId, 2))
            PosId = PosId + 2
            Mid(StrCrypter, Place, 1) = MPAvant.Substring(i, 1)
        Next
        Mid(StrCrypter, 38, 2) = Format(MPAvant.Length, "00")
        CrypeMP = StrCrypter
    End Function

    Public Function DeCrypeMP(MPAvant As String) As String
        Dim Longueur, i, Place, PosId As Integer
        Dim StrDeCrypter As String
        Try
            PosId = 0
            ' Input of 38 characters or fewer, or any exception, returns an empty string.
            If MPAvant.Length > 38 Then
                Longueur = Val(MPAvant.Substring(37, 2))
                StrDeCrypter = ""
                For i = 0 To Longueur - 1
                    ' Subtracting 1 turns the 1-based Mid position into a 0-based Substring index.
                    Place = Val(StrId.Substring(PosId, 2)) - 1
                    PosId = PosId + 2
                    StrDeCrypter = StrDeCrypter + MPAvant.Substring(Place, 1)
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
