' Sends one e-mail described by a text file whose path arrives on the command line, logging each
' step to the LstV list view. Form1_Load reads SMTP settings and the password from the current
' user's registry key. ReadFile then parses the file into the sender, recipient collections,
' subject, body and attachment paths, and EnvoiMail builds and sends the message. A successful
' send deletes the file and closes the form. A failure keeps the window open and either asks for a
' corrected recipient through TxtDest and BtnOk, or lets Timer1 retry until five attempts or
' BtnAbandon; in automatic mode it instead dumps the log through GestionErreur and closes.
Imports System.Net.Mail
Imports System.IO


Public Class Form1
    ''' <summary>
    ''' Settings loaded from the registry in Form1_Load and read by EnvoiMail on each attempt.
    ''' </summary>
    Public ServeurSmtp As String
    Public PortSmtp As Integer
    Public ChkSecure As Boolean
    Public UserName As String
    Public UserPW As String
    ''' <summary>
    ''' True only while the settings dialog opened by BtnParame_Click is showing.
    ''' </summary>
    Public Encours As Boolean
    ''' <summary>
    ''' Path of the mail file from the command line, surrounding quotes removed; it is deleted only
    ''' after a successful send, and cleared when no SMTP server is configured.
    ''' </summary>
    Private Cmd As String
    'Proprié du fichier batch qui contient le mail
    Private Expediteur As String
    Private AdrRetour As String

    ''' <summary>
    ''' Filled by ReadFile. VB Collection indices start at 1, which EnvoiMail relies on when it
    ''' takes Item(1) as the first To address.
    ''' </summary>
    Private cDestinataire As New Collection
    Private cDestinataireCC As New Collection
    Private cDestinataireBcc As New Collection

    Private Sujet As String
    Private Texte As String

    ''' <summary>
    ''' Built by splitting the tab-joined list that ReadFile collects; stays Nothing when the file
    ''' lists no usable attachment.
    ''' </summary>
    Private Attachements() As String

    'Propres au programme
    Private AppelAutomatique As Boolean 'Vrai Plantage
    Private AccuseRec As Boolean 'Accusé de réception
    Private AttachementsExist As Boolean
    ''' <summary>
    ''' True means keep the window open for the user. EnvoiMail sets it False at each attempt and
    ''' True on failure, and Form1_Load closes the form when it ends False.
    ''' </summary>
    Private AfficheEcran As Boolean
    ''' <summary>
    ''' Counts send attempts across the first call, BtnOk resends and every Timer1 retry;
    ''' Timer1_Tick gives up once it reaches 5.
    ''' </summary>
    Private NbrEssai As Integer
    ''' <summary>
    ''' One line per missing attachment, appended to the body before sending.
    ''' </summary>
    Private MsgPJ As String
    Private BodyHtml As Boolean
    Private RegKeyCurrentUser As Microsoft.Win32.RegistryKey
    Private Abandon As Boolean
    ''' <summary>
    ''' Adds one log row: Col1 is a type letter (L, M or E here) and Col2 the text; GestionErreur
    ''' later writes these rows out tab-separated.
    ''' </summary>
    Private Sub LstvAdd(ByVal Col1 As String, ByVal Col2 As String)
        Dim myItem As New ListViewItem
        myItem.Text = Col1
        myItem.SubItems.Add(Col2)
        LstV.Items.Add(myItem)
    End Sub
    ''' <summary>
    ''' Builds the message from the fields ReadFile filled and sends it once, returning True on
    ''' success. FileName is not read. The attempt counter and AfficheEcran are updated here so the
    ''' caller and Timer1_Tick can decide whether to close, retry or wait for the user.
    ''' </summary>
    Private Function EnvoiMail(ByVal FileName As String) As Boolean
        Dim client As New SmtpClient
        Dim msg As MailMessage = Nothing
        Dim i As Integer

        NbrEssai += 1
        AfficheEcran = False
        Try
            LstvAdd("L", "New Message")
            ' The constructor takes the first To address, so the loop below starts at index 2; an
            ' empty cDestinataire makes Item(1) throw into the general Catch.
            msg = New MailMessage(Expediteur, cDestinataire.Item(1), Sujet, Texte & vbCrLf)
            If cDestinataire.Count > 1 Then
                For i = 2 To cDestinataire.Count
                    msg.To.Add(cDestinataire.Item(i).ToString.Trim)
                Next
            End If

            If cDestinataireCC.Count > 0 Then
                For i = 1 To cDestinataireCC.Count
                    msg.CC.Add(cDestinataireCC.Item(i).ToString.Trim)
                Next
            End If

            If cDestinataireBcc.Count > 0 Then
                For i = 1 To cDestinataireBcc.Count
                    msg.Bcc.Add(cDestinataireBcc.Item(i).ToString.Trim)
                Next
            End If
            LstvAdd("L", "New Client ServeurSmtp=" & ServeurSmtp & " Port=" & PortSmtp & " attente=" & TempAttente & "s")
            MsgPJ = ""
            ' Missing attachment files do not stop the send: they are logged and listed in MsgPJ
            ' instead.
            If AttachementsExist Then
                For Each attachment As String In Attachements
                    If IO.File.Exists(attachment) Then
                        Dim MyPJ As New Attachment(attachment)
                        LstvAdd("M", "Attachement=" & attachment)
                        msg.Attachments.Add(MyPJ)
                    Else
                        LstvAdd("L", "Fichier n existe pas=" & attachment)
                        MsgPJ = MsgPJ & "Fichier n existe pas=" & attachment & vbCrLf
                    End If
                Next
            Else
                LstvAdd("L", "Aucun attachement")
            End If
            LstvAdd("L", "Envoi mail")
            ' Each missing-file entry starts with a 21-character prefix, so even one missing
            ' attachment passes this test and the list is added after the body.
            If MsgPJ.Length > 10 Then
                msg.Body = msg.Body & vbCrLf & vbCrLf & "Erreur sur les fichiers joints suivants :" & vbCrLf & MsgPJ
            End If

            msg.IsBodyHtml = BodyHtml
            ' ReadFile resets AdrRetour to empty, so Reply-To is added only when the file had an R
            ' line.
            If AdrRetour.Length > 0 Then msg.ReplyToList.Add(AdrRetour)
            ' Set by a T line reading AR: adds read-receipt and bounce headers, with the sender in
            ' display-name form from RetourAdresseAR.
            If AccuseRec = True Then
                msg.Headers.Add("Return-Receipt-To", RetourAdresseAR(Expediteur))
                msg.Headers.Add("Errors-To", Expediteur)
                msg.Headers.Add("Return-Path", Expediteur)
            End If

            client.Host = ServeurSmtp
            client.Port = PortSmtp
            ' TempAttente is in seconds and Timeout in milliseconds: the registry default of 10
            ' gives 10000.
            client.Timeout = TempAttente * 1000
            ' Without ChkSecure the client connects with neither SSL nor credentials.
            If ChkSecure Then
                ' UseDefaultCredentials stays False: Credentials carries UserName/UserPW.
                client.EnableSsl = True
                client.Credentials = New Net.NetworkCredential(UserName, UserPW) 'parce que les mails partent via notre serveur exchange.
            End If
            client.Send(msg)
            client.Dispose()
            EnvoiMail = True
        Catch ex As SmtpFailedRecipientException
            LstvAdd("E", "Erreur EnvoiMail1=" & ex.Message)
            ' Mono reports each refused recipient in InnerExceptions, its address without brackets.
            If TypeOf ex Is SmtpFailedRecipientsException Then ex = CType(ex, SmtpFailedRecipientsException).InnerExceptions(0)
            If ex.StatusCode = SmtpStatusCode.MailboxUnavailable Then
                'Saisie du mail du destinataire en erreurs
                Try
                    TxtDest.Text = ex.FailedRecipient.Trim("<"c, ">"c)
                Catch ex2 As Exception
                    LstvAdd("E", "Erreur EnvoiMail2=" & ex.Message)
                    LstvAdd("E", "Erreur EnvoiMail2=" & ex.FailedRecipient)
                End Try
                TxtDest.Visible = True
                BtnOk.Visible = True
            Else
                Timer1.Enabled = True
            End If
            AfficheEcran = True
            EnvoiMail = False
        Catch ex As Exception
            ' Err.Number 13 is VB's type-mismatch code; the user is then asked for the recipient,
            ' prefilled only when exactly one was given.
            If Err.Number = 13 Then
                LstvAdd("E", "Erreur EnvoiMail3=" & Err.Number & " " & Err.Description)
                If cDestinataire.Count = 1 Then
                    TxtDest.Text = cDestinataire.Item(1).ToString
                Else
                    TxtDest.Text = ""
                End If
                TxtDest.Visible = True
                BtnOk.Visible = True
            Else
                ' Any other error is logged, with its inner exception when present, and left to
                ' Timer1 retries.
                LstvAdd("E", "Erreur EnvoiMail4=" & ex.Message)
                If Not IsNothing(ex.InnerException) Then
                    LstvAdd("E", "Erreur EnvoiMail5=" & ex.InnerException.Message)
                End If
                Timer1.Enabled = True
            End If
            AfficheEcran = True
            EnvoiMail = False
        End Try
        Try
            ' Releases the attachments' files, which each attempt opens again. Mono's
            ' MailMessage.Dispose leaves them open.
            If msg IsNot Nothing Then msg.Attachments.Dispose()
            client.Dispose()
        Catch Ex As Exception
            LstvAdd("E", "Erreur smtp.Dispose=" & Ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Formats the sender for Return-Receipt-To: the part before the @ is uppercased and quoted as
    ''' display name, followed by the full address in angle brackets. An address without @ gives
    ''' IndexOf -1, so Substring throws into the Catch.
    ''' </summary>
    Private Function RetourAdresseAR(ByVal AdrMail As String) As String
        Try
            Return String.Format("""{0}"" <{1}>", AdrMail.Substring(0, AdrMail.IndexOf("@")).ToUpper, AdrMail)
        Catch ex As Exception
            Return "AdrMail"
        End Try
    End Function
    ''' <summary>
    ''' Parses the mail file line by line. A line whose second character is a tab is a field: its
    ''' first character picks the field and the text from index 2 is its value. Every other line is
    ''' appended to the body with CRLF. Returns False, with the error logged and AfficheEcran set,
    ''' when opening or reading fails.
    ''' </summary>
    Private Function ReadFile(ByVal FileName As String) As Boolean
        Dim NumFichier As Integer
        Dim Buff As String

        Dim TbPieceJointe As String
        Dim DestinataireCC As String
        Dim DestinataireBCC As String
        Dim Destinataire As String
        Cursor.Current = Cursors.WaitCursor
        My.Application.DoEvents()

        NumFichier = FreeFile()
        Dim Etape As Long
        Etape = 0
        Try
            AppelAutomatique = False
            BodyHtml = False
            AccuseRec = False
            Etape += 1
            FileOpen(NumFichier, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
            Etape += 1
            TbPieceJointe = ""
            AdrRetour = ""
            While Not EOF(NumFichier)
                Buff = LineInput(NumFichier)
                Etape += 1

                If Mid(Buff, 2, 1) = vbTab Then
                    Select Case Buff(0)
                        Case "F", "G", "U", "V"
                            'Non utilisés
                        Case "A"
                            'Pièces jointes
                            If Buff.Length > 6 Then
                                ' Reached only for lines longer than 6 characters, so values of 4
                                ' characters or fewer are dropped; accepted paths are joined with
                                ' tabs and split into Attachements after the loop.
                                LstvAdd("M", "Piece=" & Buff.Substring(2, Buff.Length - 2))
                                AttachementsExist = True
                                If String.IsNullOrEmpty(TbPieceJointe) = True Then
                                    TbPieceJointe = Buff.Substring(2, Buff.Length - 2)
                                Else
                                    TbPieceJointe = TbPieceJointe & vbTab & Buff.Substring(2, Buff.Length - 2)
                                End If
                            End If
                        Case "B"
                            'Adresses Mails en copie caché
                            DestinataireBCC = Buff.Substring(2, Buff.Length - 2)
                            cDestinataireBcc.Add(DestinataireBCC)
                            LstvAdd("M", "CCC=" & DestinataireBCC)
                        Case "C"
                            'Adresses Mails en copie 
                            DestinataireCC = Buff.Substring(2, Buff.Length - 2)
                            cDestinataireCC.Add(DestinataireCC)
                            LstvAdd("M", "CC=" & DestinataireCC)

                        Case "D"
                            'Adresses mails du destinataire 
                            Destinataire = Buff.Substring(2, Buff.Length - 2)
                            ' Each repeated D, C or B line adds one more address; nothing here
                            ' clears these collections.
                            cDestinataire.Add(Destinataire)
                            LstvAdd("M", "A=" & Destinataire)
                        Case "E"
                            'Adresse mail de l'envoyeur
                            Expediteur = Buff.Substring(2, Buff.Length - 2)
                            LstvAdd("M", "From=" & Expediteur)
                        Case "H"
                            'Html si = HTML
                            BodyHtml = (Buff.Substring(2, Buff.Length - 2) = "HTML")
                        Case "R"
                            'Adresse de retour
                            AdrRetour = Buff.Substring(2, Buff.Length - 2)
                        Case "S"
                            Sujet = Buff.Substring(2, Buff.Length - 2)
                            LstvAdd("M", "Objet=" & Sujet)
                        Case "T"
                            'Accusé de lecture
                            If Buff.Substring(2, Buff.Length - 2) = "AR" Then
                                AccuseRec = True
                            End If
                        Case "X"
                            'Appel automatique : en cas d'erreur lance la gestion d'erreur
                            AppelAutomatique = True
                        Case "W"
                            'Temps d'attente de l'envoi en secondes
                            Dim Tmp As String
                            Tmp = Buff.Substring(2, Buff.Length - 2)
                            If IsNumeric(Tmp) Then
                                ' W can only raise the timeout above the registry value: with 10
                                ' loaded, a value of 30 gives 30, while 5 leaves 10.
                                If TempAttente < Val(Tmp) Then
                                    TempAttente = Val(Tmp)
                                End If
                            End If
                    End Select
                Else
                    ' Texte accumulates across the whole file and is not reset here.
                    Texte = Texte & Buff & vbCrLf
                    LstvAdd("M", Buff)
                End If
                ' Lets the window repaint while a long file is read.
                My.Application.DoEvents()
            End While
            FileClose(NumFichier)
            If TbPieceJointe.Length > 0 Then
                ' Split on the same tab used to join them, one entry per accepted A line.
                Attachements = Split(TbPieceJointe, vbTab)
            End If
            ReadFile = True
            Cursor.Current = Cursors.Default
            Exit Function
        Catch ex As Exception
            ' Etape is 1 before the open, 2 after it, then +1 per line read. Etape=5 therefore
            ' means the failure came after the third line was read.
            LstvAdd("E", " ReadFile Etape=" & CStr(Etape) & "Erreur=" & Err.Number & " " & Err.Description)
            FileClose(NumFichier)
            ReadFile = False
            AfficheEcran = True
        End Try
    End Function
    ''' <summary>
    ''' Hands the log to an external error program. It writes a line naming this executable and its
    ''' version, then every LstV row as type, tab, text, to a new .Err file in the temp folder. It
    ''' then brings the window titled Gestion Erreur SendMail to the front, or starts
    ''' GesErreurSendMail.Exe from the application folder when no such window exists.
    ''' </summary>
    Private Sub GestionErreur()
        Dim intFichier As Integer
        Dim NomFichier As String
        Dim i As Integer
        Dim NomProgramme As String
        Dim MyDate As Long

        intFichier = FreeFile()
        NomProgramme = My.Application.Info.DirectoryPath & "\GesErreurSendMail.Exe"
        Try
            ' Names the file by milliseconds since midnight: 13:05:07.250 gives 47107250, so the
            ' file is SndMail47107250.Err.
            MyDate = Now.Hour * 60 * 60 * 1000 +
                Now.Minute * 60 * 1000 +
                Now.Second * 1000 +
                Now.Millisecond

            NomFichier = My.Computer.FileSystem.SpecialDirectories.Temp & "\SndMail" & CStr(MyDate) & ".Err"
            FileOpen(intFichier, NomFichier, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
            PrintLine(intFichier, "L" & vbTab & My.Application.Info.DirectoryPath & "\" & My.Application.Info.ProductName & ".exe V" & My.Application.Info.Version.ToString)
            For i = 0 To LstV.Items.Count - 1
                PrintLine(intFichier, LstV.Items(i).SubItems(0).Text & vbTab & LstV.Items(i).SubItems(1).Text)
            Next
        Catch ex As Exception
            PrintLine(intFichier, ex.Message)
        End Try
        Try
            FileClose(intFichier)
        Catch ex As Exception

        End Try

        Try
            ' AppActivate throws when no window has this title, and that is what leads to starting
            ' the program.
            AppActivate("Gestion Erreur SendMail")
        Catch ex As Exception
            Try
                If My.Computer.FileSystem.FileExists(NomProgramme) Then
                    Shell(NomProgramme, AppWinStyle.NormalFocus)
                Else
                    Shell("D:\Mes Documents\Visual Studio 2005\Projects\SendMail\GesErreurSendMail\obj\Release\GesErreurSendMail.exe", AppWinStyle.NormalFocus)
                End If
            Catch ex2 As Exception
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Reads a binary registry value and decodes its bytes as UTF-16 text; any failure to read or
    ''' decode yields an empty string.
    ''' </summary>
    Public Function LireMot(ByVal NomClef As String) As String
        LireMot = ""
        Dim Blocregistre() As Byte
        Dim pw As String

        Try
            Blocregistre = RegKeyCurrentUser.GetValue(NomClef, "")
        Catch
            Return ""
        End Try

        Try
            pw = System.Text.Encoding.Unicode.GetString(Blocregistre)
        Catch
            Return ""
        End Try
        Return pw
    End Function

    ''' <summary>
    ''' Resends after the user corrects the recipient: the typed address replaces every To address
    ''' while CC and BCC stay. The file is deleted on success, and the form closes when the attempt
    ''' left AfficheEcran False.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        TxtDest.Visible = False
        BtnOk.Visible = False
        cDestinataire.Clear()
        cDestinataire.Add(TxtDest.Text)
        If EnvoiMail(Cmd) Then
            File.Delete(Cmd)
        End If
        If AfficheEcran = False Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Releases the registry key opened in Form1_Load.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RegKeyCurrentUser.Close()
    End Sub

    ''' <summary>
    ''' Startup: loads settings, resolves the command-line file, then sends at once, opens the
    ''' settings form or leaves the log on screen.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            NomRegKey = "Software\Elletia\SendMail"
            ' CreateSubKey opens the key or creates it on first run; if it fails,
            ' RegKeyCurrentUser stays Nothing and the next block's Catch closes the form.
            RegKeyCurrentUser = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(NomRegKey)
        Catch ex As Exception
        End Try
        Try
            StrClef = "BG4eGwbgijBsBP3NmKzyaGdmKV6brrvJphQsodM"
            StrId = "11213410122516142017183129362322330928262401133705303203083507270615190402"

            ' Defaults for missing values: AUCUN marks an unconfigured server, then port 25, no
            ' SSL and a 10-second timeout.
            ServeurSmtp = RegKeyCurrentUser.GetValue("Serveur", "AUCUN")
            PortSmtp = RegKeyCurrentUser.GetValue("Port", "25")
            ChkSecure = RegKeyCurrentUser.GetValue("ChkSecure", False)
            UserName = RegKeyCurrentUser.GetValue("UserName", "")
            If UserName = Nothing Then UserName = ""
            TempAttente = RegKeyCurrentUser.GetValue("TempAttente", 10)

        Catch ex As Exception
            MsgBox("Form1_Load1 Erreur " & ex.Message)
            Close()
            Return
        End Try
        Try
            ' The password may be stored as binary, read through LireMot, or as a string;
            ' GetValueKind throws when the value is absent, which leaves it empty.
            If RegKeyCurrentUser.GetValueKind("UserPW") = Microsoft.Win32.RegistryValueKind.Binary Then
                UserPW = LireMot("UserPW")
            Else
                UserPW = RegKeyCurrentUser.GetValue("UserPW", "")
            End If
            If UserPW = Nothing Then UserPW = ""
        Catch ex As Exception
            UserPW = ""
        End Try
        Try
            ' A non-empty password is passed through DeCrypeMP; a failure there closes the form.
            If UserPW.Length > 0 Then
                UserPW = DeCrypeMP(UserPW)
            End If
        Catch ex As Exception
            MsgBox("Form1_Load2 Erreur " & ex.Message)
            Close()
            Return
        End Try


        Try
            Cmd = Command()
            If Cmd.Length > 0 Then
                ' Quotes around the whole argument are removed, so a quoted path containing spaces
                ' becomes a plain path.
                If Cmd.Substring(0, 1) = ControlChars.Quote And Cmd.Substring(Cmd.Length - 1, 1) = ControlChars.Quote Then
                    Cmd = Cmd.Substring(1, Cmd.Length - 2)
                End If
            End If
            LstV.Columns.Add("Type", 20)
            LstV.Columns.Add("Texte", 500)
            LstvAdd("L", Cmd)
            ' With no server configured nothing is sent; the empty Cmd then leads to the settings
            ' form below.
            If ServeurSmtp = "AUCUN" Then
                Cmd = ""
            End If
            If IO.File.Exists(Cmd) Then
                If ReadFile(Cmd) Then
                    If EnvoiMail(Cmd) Then
                        ' Deleted only after a successful send, so a failed mail stays on disk.
                        File.Delete(Cmd)
                    End If
                End If
            Else
                ' Arguments shorter than 6 characters, including none, open the settings form;
                ' longer ones naming no existing file are logged and kept on screen.
                If Cmd.Length < 6 Then
                    frmParam.Show()
                    Me.Hide()
                Else
                    LstvAdd("L", Cmd & " fichier n existe pas")
                    AfficheEcran = True
                End If
            End If
        Catch ex As Exception
            Cmd = ""
            LstvAdd("E", "Erreur Command " & Err.Number & " " & Err.Description)
            AfficheEcran = True
        End Try
        ' In automatic mode any failure dumps the log and closes at once, without waiting for
        ' Timer1 or the user. Otherwise the form closes unless AfficheEcran was set.
        If AfficheEcran Then
            If AppelAutomatique Then
                GestionErreur()
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub 'si form est réduit
        On Error Resume Next
        ' Column 1 takes the remaining width less a 10-pixel margin: a 600-pixel list with a
        ' 20-pixel Type column gives 570. Errors are ignored, such as when the columns do not
        ' exist yet.
        LstV.Columns.Item(1).Width = LstV.Width - LstV.Columns.Item(0).Width - 10
    End Sub

    ''' <summary>
    ''' Retry loop after a failed attempt. NbrEssai already counts the first attempt, so with 5 as
    ''' limit there are at most four timer retries; Abandon ends the loop on the next tick. The
    ''' logged number is the attempt about to run.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        My.Application.DoEvents()
        If NbrEssai >= 5 Or Abandon Then
            LstvAdd("L", "Abandon aprés " & NbrEssai & " essais")
            Timer1.Enabled = False
            ' Giving up hides the abandon and settings buttons, leaving only the log.
            BtnAbandon.Visible = False
            BtnParame.Visible = False

        Else
            LstvAdd("L", NbrEssai + 1 & "em essai envoi mail")
            If EnvoiMail(Cmd) Then
                Timer1.Enabled = False
                File.Delete(Cmd)
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Timer1 is paused while the settings dialog is open so no retry runs during editing, then
    ''' restarted.
    ''' </summary>
    Private Sub BtnParame_Click(sender As Object, e As EventArgs) Handles BtnParame.Click
        Encours = True
        Timer1.Enabled = False
        frmParam.ShowDialog()
        ' frmParam ends the dialog by Hide, which leaves this form disabled under Mono.
        Me.Enabled = True
        Timer1.Enabled = True
        Encours = False
    End Sub

    ''' <summary>
    ''' Only sets the flag; the retry loop stops at its next tick.
    ''' </summary>
    Private Sub BtnAbandon_Click(sender As Object, e As EventArgs) Handles BtnAbandon.Click
        Abandon = True
        BtnAbandon.Visible = False

    End Sub

End Class
