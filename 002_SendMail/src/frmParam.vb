Public Class frmParam
    Dim Secure As Boolean
    Dim RegKeyCurrentUser As Microsoft.Win32.RegistryKey

    Private Sub FrmParam_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RegKeyCurrentUser.Close()
        Form1.Close()
    End Sub

    Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click
        TempAttente = NumericUpDown.Value
        If ChkSecure.Checked Then   'Smtp requiert une authentification
            'controle nom utilisateur et mot de passe
            If TxtUser.TextLength < 5 Then
                MsgBox("Nom utilisateur obligatoire")
                Exit Sub
            End If
            If TxtMp1.TextLength < 1 Then
                MsgBox("mot de passe obligatoire")
                Exit Sub
            End If
            If TxtMp1.Text <> TxtMp2.Text Then
                MsgBox("Les mots de passe sont différent")
                Exit Sub
            End If
        End If
        'Enregistrement des parametres les mots de passe seront cryptés
        ' Reopened here: under Mono, Form1 closing its own handle on this key also closes this one.
        RegKeyCurrentUser = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(NomRegKey)
        RegKeyCurrentUser.SetValue("Serveur", ServeurTxt.Text, Microsoft.Win32.RegistryValueKind.String)
        RegKeyCurrentUser.SetValue("Port", PortTxt.Text, Microsoft.Win32.RegistryValueKind.String)
        RegKeyCurrentUser.SetValue("ChkSecure", ChkSecure.Checked)
        RegKeyCurrentUser.SetValue("TempAttente", TempAttente, Microsoft.Win32.RegistryValueKind.DWord)
        'User id et mot de passe
        If ChkSecure.Checked Then
            RegKeyCurrentUser.SetValue("UserName", TxtUser.Text, Microsoft.Win32.RegistryValueKind.String)
            Try
                ' Le mot de passe codé, en octets UTF-16 comme LireMot le relit
                Dim MotCode As Byte() = System.Text.Encoding.Unicode.GetBytes(CrypeMP(TxtMp1.Text))
                RegKeyCurrentUser.SetValue("UserPW", MotCode, Microsoft.Win32.RegistryValueKind.Binary)
            Catch ex As Exception
                MsgBox("Save Mot de passe Erreur :" & ex.Message)
            End Try
            TxtMp2.Text = TxtMp1.Text
        Else
            If Secure Then
                Try
                    RegKeyCurrentUser.DeleteValue("UserName")
                    RegKeyCurrentUser.DeleteValue("UserPW")
                Catch ex As Exception
                End Try
            End If
        End If
        ' What the registry now holds, for the next save while the form is only hidden.
        Secure = ChkSecure.Checked
        RegKeyCurrentUser.SetValue("Programme", My.Application.Info.DirectoryPath & "\SendMail.Exe")
        If Form1.Encours Then
            'mise a jour parametre reseau
            Form1.ServeurSmtp = ServeurTxt.Text
            Form1.PortSmtp = PortTxt.Text
            'Smtp requiert une authentification
            Form1.ChkSecure = ChkSecure.Checked
            'Adresse d'expediteur
            Form1.UserName = TxtUser.Text
            Form1.UserPW = TxtMp2.Text
            Me.Hide()
        Else
            Me.Close()
        End If
    End Sub
    Private Sub FrmParam_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Temp attente
        NumericUpDown.Value = TempAttente
        Try     'affiche version
            Me.Text = "Envoi de Mail par programme V" & My.Application.Info.Version.ToString
        Catch ex As Exception
        End Try
        'Ouverture de la clef Registry
        RegKeyCurrentUser = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(NomRegKey)

        ServeurTxt.Text = Form1.ServeurSmtp
        PortTxt.Text = Form1.PortSmtp
        Secure = Form1.ChkSecure
        ChkSecure.Checked = Secure
        TxtUser.Text = Form1.UserName
        TxtMp1.Text = Form1.UserPW
        TxtMp2.Text = Form1.UserPW
    End Sub

    Private Sub ChkSecure_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSecure.CheckedChanged
        GrpUserMP.Enabled = ChkSecure.Checked
        TxtUser.Enabled = ChkSecure.Checked
        TxtMp1.Enabled = ChkSecure.Checked
        TxtMp2.Enabled = ChkSecure.Checked
    End Sub

    Private Sub Txt_Select(sender As Object, e As EventArgs) Handles ServeurTxt.GotFocus, ServeurTxt.Click,
        PortTxt.GotFocus, PortTxt.Click, TxtUser.GotFocus, TxtUser.Click, TxtMp1.GotFocus, TxtMp1.Click,
        TxtMp2.GotFocus, TxtMp2.Click
        sender.SelectAll()
    End Sub
End Class
