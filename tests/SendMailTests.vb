Imports System.IO
Imports Microsoft.Win32

''' <summary>SendMail's jobs (S1 to S7 of shared/JOBS.md).</summary>
Public Class SendMailTests

    <Fact>
    Public Sub S1_EnvoieLeFichierMailEtLeSupprime()
        Using serveur As New ServeurSmtp(2531)
            Regler("127.0.0.1", serveur.Port)
            Dim sujet = Unique("S1-")
            Dim pj = Fichier(Unique("pj") & ".txt", "piece jointe")
            Dim absente = Path.Combine(Temp, Unique("absente") & ".txt")
            ' B is a blind copy, T AR asks for a return receipt, and one A line names a file that
            ' was never written; the body has two lines.
            Dim mail = Fichier(Unique("s1") & ".mail", "E" & vbTab & "exp@example.com", "D" & vbTab & "un@example.com",
                               "D" & vbTab & "deux@example.com", "C" & vbTab & "copie@example.com", "B" & vbTab & "cache@example.com",
                               "S" & vbTab & sujet, "A" & vbTab & pj, "A" & vbTab & absente, "T" & vbTab & "AR",
                               "Premiere ligne", "Seconde ligne")
            ' SendMail gets the mail path as its only argument and must exit on its own within 30
            ' s.
            Dim p = Lancer("SendMail.Exe", mail)
            Assert.True(p.WaitForExit(30000))
            Dim recu = Assert.Single(serveur.Recus(sujet))
            Assert.Contains("To: un@example.com, deux@example.com", recu)
            Assert.Contains("Cc: copie@example.com", recu)
            ' The server's X-RcptTo lists every envelope recipient, To then Cc then the blind
            ' copy, which appears in no header.
            Assert.Contains("X-RcptTo: un@example.com, deux@example.com, copie@example.com, cache@example.com", recu)
            ' The two body lines arrive joined by LF.
            Assert.Contains("Premiere ligne" & vbLf & "Seconde ligne", recu)
            Assert.Contains("filename=" & Path.GetFileName(pj), recu)
            ' The missing attachment does not stop the send; a notice with its path appears in the
            ' message.
            Assert.Contains("Fichier n existe pas=" & absente, recu)
            Assert.Contains("Return-Receipt-To: ""EXP"" <exp@example.com>", recu)
            ' A mail file that was sent is deleted.
            Assert.False(File.Exists(mail))
        End Using
    End Sub

    <Fact>
    Public Sub S2_ParametresRefusesPuisEnregistres()
        ' AUCUN is a marker: any save would overwrite it, so reading it back after each refusal
        ' shows nothing was saved.
        Regler("AUCUN", 25)
        SendMail.My.MyProject.Forms.Form1.Show()
        Dim param = SendMail.My.MyProject.Forms.frmParam
        param.Show()
        param.ServeurTxt.Text = "127.0.0.1"
        param.PortTxt.Text = "2532"
        param.ChkSecure.Checked = True
        Dim messages As New List(Of String)
        ' A user name under 5 characters, an empty password, two passwords that differ: each is
        ' refused with a message, and nothing is saved.
        For Each essai In {({"abcd", "secret", "secret"}), ({"utilisateur", "", ""}), ({"utilisateur", "secret", "autre"})}
            param.TxtUser.Text = essai(0)
            param.TxtMp1.Text = essai(1)
            param.TxtMp2.Text = essai(2)
            ' Each refusal opens a modal message box; the action records the form's type and
            ' dismisses it, so three entries mean three messages.
            Repondre(Sub(f)
                         messages.Add(f.GetType().Name)
                         f.DialogResult = DialogResult.OK
                     End Sub)
            param.OkBtn.PerformClick()
            Using k = Registry.CurrentUser.OpenSubKey("Software\Elletia\SendMail")
                Assert.Equal("AUCUN", k.GetValue("Serveur"))
            End Using
        Next
        Assert.Equal(3, messages.Count)

        ' A valid user and a password with spaces and an accent: Ok saves and disposes frmParam.
        param.TxtUser.Text = "utilisateur"
        param.TxtMp1.Text = "Mot de passe é 1"
        param.TxtMp2.Text = "Mot de passe é 1"
        param.OkBtn.PerformClick()
        Assert.True(param.IsDisposed)
        Using k = Registry.CurrentUser.OpenSubKey("Software\Elletia\SendMail")
            Assert.EndsWith("\SendMail.Exe", k.GetValue("Programme"))
        End Using

        ' Form1_Load reads the settings back, the password through DeCrypeMP.
        Dim form1 = SendMail.My.MyProject.Forms.Form1
        form1.Show()
        ' Showing Form1 runs Form1_Load, which reads back what frmParam saved.
        Assert.Equal("127.0.0.1", form1.ServeurSmtp)
        Assert.Equal(2532, form1.PortSmtp)
        Assert.True(form1.ChkSecure)
        Assert.Equal("utilisateur", form1.UserName)
        ' The password must survive its round trip through the stored form and DeCrypeMP exactly.
        Assert.Equal("Mot de passe é 1", form1.UserPW)
        form1.Close()
    End Sub

    <Fact>
    Public Sub S3_EnvoiAuthentifieEnStartTls()
        Using serveur As New ServeurSmtp(2533, "utilisateur MotDePasse3")
            Regler("localhost", serveur.Port)
            SendMail.My.MyProject.Forms.Form1.Show()
            Dim param = SendMail.My.MyProject.Forms.frmParam
            param.Show()
            param.ChkSecure.Checked = True
            param.TxtUser.Text = "utilisateur"
            param.TxtMp1.Text = "MotDePasse3"
            param.TxtMp2.Text = "MotDePasse3"
            ' The credentials are saved through frmParam, so SendMail reads them back as it would
            ' after a user's save.
            param.OkBtn.PerformClick()

            Dim sujet = Unique("S3-")
            Dim mail = FichierMail("dest@example.com", sujet)
            Assert.True(Lancer("SendMail.Exe", mail).WaitForExit(30000))
            Assert.Single(serveur.Recus(sujet))
            Assert.False(File.Exists(mail))
        End Using
    End Sub

    <Fact>
    Public Sub S4_UnEssaiQuiReussitEnvoieUneFoisEtFerme()
        Regler("127.0.0.1", 2534)
        Dim sujet = Unique("S4-")
        Dim mail = FichierMail("dest@example.com", sujet)
        Dim p = Lancer("SendMail.Exe", mail)
        ' SendMail starts before any server listens, so its first try fails; the server comes up
        ' within the retry window, and a single message shows it was sent only once.
        Threading.Thread.Sleep(2000)
        Using serveur As New ServeurSmtp(2534)
            Assert.True(p.WaitForExit(20000))
            Assert.Single(serveur.Recus(sujet))
            Assert.False(File.Exists(mail))
        End Using
    End Sub

    <Fact>
    Public Sub S4_ParametrageRelanceLesEssaisAvecLesNouveauxParametres()
        Using serveur As New ServeurSmtp(2538)
            ' The settings point at 2539, where nothing listens, while the server waits on 2538.
            Regler("127.0.0.1", 2539)
            Dim sujet = Unique("S4-")
            Dim mail = FichierMail("dest@example.com", sujet)
            Dim form1 = EchecDansLaFenetre(mail)
            ' After the failed send, the retry timer is running.
            Assert.True(form1.Timer1.Enabled)
            ' BtnParame opens frmParam modally; the action puts in the server's port and confirms.
            Repondre(Sub(f)
                         Dim param = DirectCast(f, SendMail.frmParam)
                         param.PortTxt.Text = serveur.Port.ToString
                         param.OkBtn.PerformClick()
                     End Sub)
            form1.BtnParame.PerformClick()
            ' Form1 disposes itself once the retry with the new port succeeds.
            Assert.True(Attendre(Function() form1.IsDisposed, 15))
            Assert.Single(serveur.Recus(sujet))
            Assert.False(File.Exists(mail))
            SendMail.My.MyProject.Forms.frmParam.Close()
        End Using
    End Sub

    <Fact>
    Public Sub S4_AbandonEssaiArreteLesEssais()
        Regler("127.0.0.1", 2539)
        Dim mail = FichierMail("dest@example.com", Unique("S4-"))
        Dim form1 = EchecDansLaFenetre(mail)
        ' Abandon stops the retries; the last row of LstV records it after one try, and the mail
        ' file is kept.
        form1.BtnAbandon.PerformClick()
        Assert.True(Attendre(Function() Not form1.Timer1.Enabled, 10))
        Assert.Equal("Abandon aprés 1 essais", form1.LstV.Items(form1.LstV.Items.Count - 1).SubItems(1).Text)
        Assert.True(File.Exists(mail))
        form1.Close()
        File.Delete(mail)
    End Sub

    ''' <summary>Shows Form1 as the program does, then hands it the mail file as Form1_Load does
    ''' (the test host has no mail file on its command line): the first send fails.</summary>
    Private Function EchecDansLaFenetre(mail As String) As SendMail.Form1
        Dim form1 = SendMail.My.MyProject.Forms.Form1
        form1.Show()
        ' Cmd is not public, so the mail path that Form1_Load would take from the command line is
        ' set by reflection.
        form1.GetType().GetField("Cmd", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(form1, mail)
        ' ReadFile must accept the file; EnvoiMail must then fail, so Form1 is left in its retry
        ' state.
        Assert.True(Appeler(form1, "ReadFile", mail))
        Assert.False(Appeler(form1, "EnvoiMail", mail))
        Return form1
    End Function

    <Fact>
    Public Sub S5_AdresseCorrigeeDansLaFenetre()
        Using serveur As New ServeurSmtp(2535)
            Regler("127.0.0.1", serveur.Port)
            ' A malformed address (error 13), then a mailbox that the server refuses.
            For Each adresse In {"pas une adresse", "refuse@example.com"}
                Dim sujet = Unique("S5-")
                Dim mail = FichierMail(adresse, sujet)
                Dim form1 = EchecDansLaFenetre(mail)
                Assert.True(form1.TxtDest.Visible)
                Assert.Equal(adresse, form1.TxtDest.Text)

                form1.TxtDest.Text = "corrige@example.com"
                ' Ok sends to the edited address and closes Form1.
                form1.BtnOk.PerformClick()
                Assert.True(form1.IsDisposed)
                Assert.Contains("X-RcptTo: corrige@example.com", Assert.Single(serveur.Recus(sujet)))
                Assert.False(File.Exists(mail))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub S6_EchecAvecXLaisseUnJournalEtLanceLaGestionDErreur()
        Regler("127.0.0.1", 2536)
        ' Logs already in the temp folder are noted, so the new one is found by difference.
        Dim avant = Directory.GetFiles(Temp, "SndMail*.Err")
        Dim mail = FichierMail("dest6@example.com", "S6", "X" & vbTab & "REF6")
        Assert.True(Lancer("SendMail.Exe", mail).WaitForExit(30000))
        Dim journal = Assert.Single(Directory.GetFiles(Temp, "SndMail*.Err").Except(avant))
        Dim texte = File.ReadAllText(journal)
        File.Delete(journal)
        Assert.Contains("M" & vbTab & "A=dest6@example.com", texte)
        Assert.Contains("E" & vbTab & "Erreur EnvoiMail", texte)
        Assert.Contains("L" & vbTab & mail, texte)
        ' Attendre repeats pkill for up to 10 s until a GesErreurSendMail process is found and
        ' ended, showing SendMail started it after writing the log.
        Assert.True(Attendre(Function() Arreter("GesErreurSendMail.Exe"), 10))
        File.Delete(mail)
    End Sub

    <Fact>
    Public Sub S7_FichierAbsentLaisseLaFenetreOuverte()
        Regler("127.0.0.1", 2537)
        Dim p = Lancer("SendMail.Exe", Path.Combine(Temp, Unique("absent") & ".mail"))
        ' SendMail still running after 4 s shows its window stays open on a missing mail file; it
        ' is killed because it will not exit.
        Assert.False(p.WaitForExit(4000))
        p.Kill()
    End Sub
End Class
