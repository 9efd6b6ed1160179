Imports System.IO
Imports GesErreurSendMail.My.MyProject

''' <summary>GesErreurSendMail's jobs (G1 to G8 of shared/JOBS.md).</summary>
Public Class GesErreurTests

    ''' <summary>A log as SendMail's GestionErreur writes it, naming its mail file.</summary>
    Private Function Journal(dossier As String, dest As String, mail As String) As String
        Dim chemin = Path.Combine(dossier, Unique("SndMail") & ".Err")
        File.WriteAllText(chemin, "L" & vbTab & "SendMail.exe V1.0" & vbCrLf & "L" & vbTab & mail & vbCrLf &
                          "M" & vbTab & "A=" & dest & vbCrLf & "E" & vbTab & "Erreur EnvoiMail4=refus " & dest & vbCrLf)
        Return chemin
    End Function

    Private Function Lignes() As List(Of String())
        Return Forms.FrmErrSnd.LstView.Items.Cast(Of ListViewItem).Select(
            Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()).ToList()
    End Function

    <Fact>
    Public Sub G1_ListeLesJournauxDuDossierTemporaire()
        ' The log goes straight into the temp folder, which the list reads when the form is shown;
        ' the mail path it names need not exist for the row to appear.
        Dim log = Journal(Temp, "g1@example.com", "/nulle/part.mail")
        Forms.FrmErrSnd.Show()
        ' The temp folder may hold other logs, so the row is found by its file name in column 2
        ' rather than by position.
        Dim ligne = Assert.Single(Lignes(), Function(l) l(2) = Path.GetFileName(log))
        ' The date column must equal the log's creation time formatted by the default ToString of
        ' the current culture.
        Assert.Equal(File.GetCreationTime(log).ToString, ligne(0))
        Assert.Equal("g1@example.com", ligne(1))
        Assert.Equal("Erreur EnvoiMail4=refus g1@example.com", ligne(3))
        Forms.FrmErrSnd.Close()
        File.Delete(log)
    End Sub

    <Fact>
    Public Sub G2_G3_ChoixDossierPuisSuppressions()
        ' A fresh folder holds only the two logs written here, so the counts of 2, then 1, then 0
        ' below are exact.
        Dim dossier = Directory.CreateDirectory(Path.Combine(Temp, Unique("g2"))).FullName
        Dim logs = {Journal(dossier, "a@example.com", "/a.mail"), Journal(dossier, "b@example.com", "/b.mail")}
        Dim frm = Forms.FrmErrSnd
        frm.Show()
        ' The dialog opens on the folder in LastFolder; the test closes it with that choice.
        frm.LastFolder = dossier
        ' PerformClick blocks inside the modal folder dialog, so Repondre arms its timer first;
        ' the tick runs within the dialog's loop and closes it with OK.
        Repondre(Sub(f) f.DialogResult = DialogResult.OK)
        frm.ChoixDossierToolStripMenuItem.PerformClick()
        Assert.Equal(dossier, frm.LastFolder)
        Assert.Equal(2, Lignes().Count)

        ' No: nothing is deleted. Yes: the selected log goes.
        frm.LstView.Items(0).Selected = True
        ' Selecting row 0 is followed by the list's Click, as a user click would raise it; OnClick
        ' is not public, so Appeler invokes it by reflection.
        Appeler(frm.LstView, "OnClick", EventArgs.Empty)
        ' The chosen log's path is taken before anything is deleted, so its absence can be checked
        ' after the Yes answer.
        Dim choisi = Path.Combine(dossier, Lignes()(0)(2))
        ' Answering No must leave both rows and both files in place.
        Repondre(Sub(f) f.DialogResult = DialogResult.No)
        frm.SupprimerSelectionToolStripMenuItem.PerformClick()
        Assert.Equal(2, Lignes().Count)
        ' Before the Yes round, the row is selected and clicked again, repeating the steps of the
        ' No round.
        frm.LstView.Items(0).Selected = True
        Appeler(frm.LstView, "OnClick", EventArgs.Empty)
        Repondre(Sub(f) f.DialogResult = DialogResult.Yes)
        frm.SupprimerSelectionToolStripMenuItem.PerformClick()
        Assert.False(File.Exists(choisi))
        Assert.Single(Lignes())

        ' Deleting everything also asks first; after Yes the folder holds no files at all and the
        ' list is empty.
        Repondre(Sub(f) f.DialogResult = DialogResult.Yes)
        frm.SupprimerToutToolStripMenuItem.PerformClick()
        Assert.Empty(Directory.GetFiles(dossier))
        Assert.Empty(Lignes())
        frm.Close()
    End Sub

    <Fact>
    Public Sub G4_DetailDuJournalEtDuFichierMail()
        ' Mail file records: E sender, D each To address, C copy, A attachment, S subject, X
        ' reference, then body text with no letter code.
        Dim mail = Fichier(Unique("g4") & ".mail", "E" & vbTab & "exp@example.com", "D" & vbTab & "d1@example.com", "D" & vbTab & "d2@example.com",
                           "C" & vbTab & "cc@example.com", "A" & vbTab & "/pj/un.pdf", "S" & vbTab & "Sujet G4", "X" & vbTab & "REF4", "Corps G4")
        Dim log = Journal(Temp, "d1@example.com", mail)
        Dim frm = Forms.FrmErrSnd
        frm.Show()
        ' The double-click opens the detail form modally, so the answering action is armed before
        ' OnDoubleClick is raised.
        frm.LstView.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(2).Text = Path.GetFileName(log)).Selected = True
        Dim vu As String() = Nothing
        ' Every field is read while the detail form is still open, then the form is closed so the
        ' double-click call can return.
        Repondre(Sub(f)
                     Dim d = DirectCast(f, GesErreurSendMail.frmErrDetail)
                     vu = {d.TxtExped.Text, d.TxtRef.Text, d.TxtSujet.Text, String.Join(",", d.LstDest.Items.Cast(Of String)),
                           String.Join(",", d.LstCC.Items.Cast(Of String)), String.Join(",", d.LstPJ.Items.Cast(Of String)), d.TxtMail.Text}
                     d.Close()
                 End Sub)
        Appeler(frm.LstView, "OnDoubleClick", EventArgs.Empty)
        ' The two D lines come back joined in file order, and the body keeps a trailing CRLF.
        Assert.Equal({"exp@example.com", "REF4", "Sujet G4", "d1@example.com,d2@example.com", "cc@example.com", "/pj/un.pdf", "Corps G4" & vbCrLf}, vu)
        Assert.Contains("Erreur EnvoiMail4=refus d1@example.com", Forms.frmErrDetail.List1.Items.Cast(Of String))
        frm.Close()

        ' With the mail file deleted, ChargeList alone, without showing the form, puts a notice
        ' and the path in TxtMail and leaves the subject disabled.
        File.Delete(mail)
        Forms.frmErrDetail.ChargeList(log)
        Assert.Equal("Fichier mail non trouvé" & vbCrLf & mail, Forms.frmErrDetail.TxtMail.Text)
        Assert.False(Forms.frmErrDetail.TxtSujet.Enabled)
        File.Delete(log)
    End Sub

    <Fact>
    Public Sub G5_CorrigerReecritLeFichierMail()
        ' The accented subject and body check that rewriting keeps characters outside ASCII
        ' unchanged.
        Dim mail = Fichier(Unique("g5") & ".mail", "E" & vbTab & "exp@example.com", "D" & vbTab & "faux@example", "S" & vbTab & "Référence été", "Corps accentué: café")
        Dim log = Journal(Temp, "faux@example", mail)
        Dim d = Forms.frmErrDetail
        d.ChargeList(log)
        d.Show()
        ' Enter replaces the selected To, and adds a CC when none is selected.
        d.LstDest.SelectedIndex = 0
        d.TxtDest.Text = "vrai@example.com"
        ' ChrW(13) is the Enter character; OnKeyPress is not public, hence the reflection call.
        Appeler(d.TxtDest, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        d.TxtCC.Text = "copie@example.com"
        Appeler(d.TxtCC, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        d.CorrigerToolStripMenuItem.PerformClick()
        d.Close()
        ' The rewritten file keeps the E, D, C, S order with the body last, and the C line follows
        ' the D line.
        Assert.Equal({"E" & vbTab & "exp@example.com", "D" & vbTab & "vrai@example.com", "C" & vbTab & "copie@example.com",
                      "S" & vbTab & "Référence été", "Corps accentué: café"}, File.ReadAllLines(mail))

        ' Reloading the rewritten file shows the sender record still reads back.
        Forms.frmErrDetail.ChargeList(log)
        Assert.Equal("exp@example.com", Forms.frmErrDetail.TxtExped.Text)
        File.Delete(mail)
        File.Delete(log)

        ' An empty subject stays a header: saved twice, the file is written as it was read.
        Dim vide = Fichier(Unique("g5") & ".mail", "E" & vbTab & "exp@example.com", "S" & vbTab, "Corps")
        log = Journal(Temp, "x@example.com", vide)
        ' The second round reads what the first one wrote, so any change made to the bare S line
        ' would show after two saves.
        For n = 1 To 2
            Forms.frmErrDetail.ChargeList(log)
            Forms.frmErrDetail.Show()
            Forms.frmErrDetail.CorrigerToolStripMenuItem.PerformClick()
        Next
        Forms.frmErrDetail.Close()
        Assert.Equal({"E" & vbTab & "exp@example.com", "S" & vbTab, "Corps"}, File.ReadAllLines(vide))
        File.Delete(vide)
        File.Delete(log)
    End Sub

    <Fact>
    Public Sub G6_EnvoyerLanceSendMailPuisSupprimeLeJournal()
        ' Each test has its own port, so a server left by another test cannot receive this mail.
        Using serveur As New ServeurSmtp(2541)
            Regler("127.0.0.1", serveur.Port)
            Dim sujet = Unique("G6-")
            ' A mail file whose name holds spaces, two in a row: Mono joins split arguments with one.
            Dim mail = Fichier(Unique("g6  mail ") & ".mail", "E" & vbTab & "exp@example.com", "D" & vbTab & "dest@example.com", "S" & vbTab & sujet, "Corps")
            Dim log = Journal(Temp, "dest@example.com", mail)
            Forms.FrmErrSnd.Show()
            Forms.frmErrDetail.ChargeList(log)
            Forms.frmErrDetail.Show()
            ' SendMail stays open on a mail file that it can't find: it is ended after 30 s.
            Dim fin As New Threading.ManualResetEvent(False)
            ' The watchdog ends SendMail only if fin is not set within 30 s; it runs on another
            ' thread because the Envoyer click blocks until SendMail exits.
            Dim guet As New Threading.Thread(Sub() If Not fin.WaitOne(30000) Then Arreter("[/\\\\]SendMail.Exe"))
            guet.Start()
            Forms.frmErrDetail.EnvoyerToolStripMenuItem.PerformClick()
            ' Setting fin once the click has returned releases the watchdog without ending
            ' anything.
            fin.Set()
            Assert.Single(serveur.Recus(sujet))
            Assert.False(File.Exists(log))
            Assert.False(File.Exists(mail))
            ' After the send, the log's row must be gone from the error list as well as the files
            ' from disk.
            Assert.DoesNotContain(Lignes(), Function(l) l(2) = Path.GetFileName(log))
            Forms.FrmErrSnd.Close()
        End Using
    End Sub

    <Fact>
    Public Sub G7_SupprimerEffaceJournalEtFichierMail()
        ' FichierMail writes a mail file with a sender, one To address, the subject and one body
        ' line.
        Dim mail = FichierMail("dest@example.com", "G7")
        Dim log = Journal(Temp, "dest@example.com", mail)
        Forms.FrmErrSnd.Show()
        Assert.Contains(Lignes(), Function(l) l(2) = Path.GetFileName(log))
        Dim d = Forms.frmErrDetail
        d.ChargeList(log)
        d.Show()
        ' Supprimer disposes the detail form and removes the log, its mail file and its row.
        d.SupprimerToolStripMenuItem.PerformClick()
        Assert.True(d.IsDisposed)
        Assert.False(File.Exists(log))
        Assert.False(File.Exists(mail))
        Assert.DoesNotContain(Lignes(), Function(l) l(2) = Path.GetFileName(log))
        Forms.FrmErrSnd.Close()
    End Sub

    <Fact>
    Public Sub G8_ParametrerOuvreLesParametresDeSendMail()
        Regler("127.0.0.1", 2548)
        Forms.FrmErrSnd.Show()
        ' Shell waits for SendMail; once its settings window is seen, SendMail is ended.
        Dim vu = False
        ' The watcher polls the window titles for up to 20 s, then ends SendMail whether or not
        ' the title was seen, which lets the blocking click return.
        Dim guet As New Threading.Thread(Sub()
                                            vu = Attendre(Function() Fenetres().Contains("Envoi de Mail par programme V"), 20)
                                            Arreter("[/\\\\]SendMail.Exe")
                                        End Sub)
        guet.Start()
        Forms.FrmErrSnd.ParametrerToolStripMenuItem.PerformClick()
        ' Joining first makes vu final before it is asserted.
        guet.Join()
        Assert.True(vu)
        Forms.FrmErrSnd.Close()
    End Sub

    ''' <summary>The names of the windows on the display.</summary>
    Private Function Fenetres() As String
        ' xwininfo -root -tree prints every window with its title; the whole output is returned as
        ' one string for a Contains check.
        Dim p = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Return p.StandardOutput.ReadToEnd()
    End Function
End Class
