''' <summary>
''' Shows one failed mail send and lets the user correct it. ChargeList reads an error file, lists
''' its tab-tagged lines, and takes the first one naming a .mail file; it then splits that mail
''' file's one-letter headers into the sender, recipient, CC, attachment, subject and reference
''' controls, and keeps the hidden-copy, HTML, return and receipt headers in fields. Each list has a
''' textbox and an index field, so pressing Enter either replaces the selected entry or appends a
''' new one. Corriger rebuilds the mail file from the controls and fields. Envoyer runs
''' FrmErrSnd.PgmSendMail on the mail file and then deletes the error file, while Supprimer deletes
''' both files. ChargeList must run first, because it sets NomFichier, the label and the fields that
''' the menu actions read.
''' </summary>
Public Class frmErrDetail
    ''' <summary>
    ''' Error file path given to ChargeList; Supprimer and Envoyer delete it.
    ''' </summary>
    Dim NomFichier As String
    ''' <summary>
    ''' Index of the list entry being edited, or -1 when the next Enter should append instead of
    ''' replace; CcInd and PjInd work the same way.
    ''' </summary>
    Dim DestInd As Integer
    Dim CcInd As Integer
    Dim PjInd As Integer
    ''' <summary>
    ''' Holds whole "B" lines, tag and tab included, each ending in CrLf, so Corriger can write them
    ''' back unchanged.
    ''' </summary>
    Dim CopieCache As String
    Dim IsHtml As Boolean
    ''' <summary>
    ''' Keeps the whole "R" line including its tag, not only the value, and Corriger writes it back
    ''' as is.
    ''' </summary>
    Dim AdrRetour As String
    Dim IsAccuseRec As Boolean
    Public Sub ChargeList(ByVal FileName As String)

        'Affiche le détail de l'erreur
        Dim HFile As Integer

        Dim FileLine As String
        HFile = FreeFile()
        NomFichier = FileName

        Try
            LblFileName.Text = ""
            'Dans un premier temps on liste le contenu des fichiers
            If My.Computer.FileSystem.FileExists(FileName) Then
                List1.Items.Clear()

                FileOpen(HFile, FileName, OpenMode.Input)

                Do While Not EOF(HFile)
                    FileLine = LineInput(HFile)
                    ' Only lines whose second character is a tab are kept, minus their first two
                    ' characters; for example "A<tab>report.pdf" adds "report.pdf", while lines
                    ' starting with "M" are skipped.
                    If FileLine.Length > 1 Then
                        If FileLine.Substring(1, 1) = vbTab AndAlso FileLine.Substring(0, 1) <> "M" Then
                            'On ajoute pas le Message ou une fichier Zip
                            If FileLine.ToUpper.Contains(".MAIL") Then
                                If LblFileName.Text.Length = 0 Then
                                    LblFileName.Text = FileLine.Substring(2, FileLine.Length - 2)
                                End If
                            End If
                            List1.Items.Add(FileLine.Substring(2, FileLine.Length - 2))
                        End If
                    End If
                    ' Lets the form repaint and react while a long file is read.
                    My.Application.DoEvents()
                Loop
                FileClose(HFile)
            End If

            'RAZ listes et txt
            LstDest.Items.Clear()
            LstCC.Items.Clear()
            LstPJ.Items.Clear()

            TxtMail.Text = ""
            TxtExped.Text = ""
            TxtSujet.Text = ""
            TxtRef.Text = ""
            TxtDest.Text = ""
            TxtCC.Text = ""
            TxtPJ.Text = ""
            ' Reset before each load because CopieCache is appended to and the flags are only ever
            ' set to True, so values from the previous file would otherwise carry over.
            DestInd = -1
            CcInd = -1
            PjInd = -1
            CopieCache = ""
            IsHtml = False
            AdrRetour = ""
            IsAccuseRec = False

            ' When the error file is missing or has no .mail line, the label stays empty, the test
            ' fails, and the Else branch disables the editors.
            If My.Computer.FileSystem.FileExists(LblFileName.Text) Then
                List1.Items.Add("---------Contenu fichier Mail----------------")

                HFile = FreeFile()
                FileOpen(HFile, LblFileName.Text, OpenMode.Input)

                Do While Not EOF(HFile)
                    FileLine = LineInput(HFile)
                    ' Lines of 2 characters or more can be headers, as SendMail reads them: a
                    ' letter and a tab alone is a header with an empty value.
                    If FileLine.Length > 1 Then
                        Select Case FileLine.Chars(1)
                            Case vbTab
                                Select Case FileLine.Chars(0)
                                    ' These tags are recognised but not stored anywhere, so saving
                                    ' with Corriger drops them from the file.
                                    Case "F", "G", "U", "V", "W"
                                    Case "E"
                                        ' E, S and X keep the last occurrence, while D, C and A
                                        ' add one list entry per line.
                                        TxtExped.Text = FileLine.Substring(2, FileLine.Length - 2)
                                    Case "D"
                                        LstDest.Items.Add(FileLine.Substring(2, FileLine.Length - 2))
                                    Case "C"
                                        LstCC.Items.Add(FileLine.Substring(2, FileLine.Length - 2))
                                    Case "A"
                                        LstPJ.Items.Add(FileLine.Substring(2, FileLine.Length - 2))
                                    Case "S"
                                        TxtSujet.Text = FileLine.Substring(2, FileLine.Length - 2)
                                    Case "X"
                                        TxtRef.Text = FileLine.Substring(2, FileLine.Length - 2)
                                    Case "B"
                                        CopieCache &= FileLine & vbCrLf
                                    Case "H"
                                        ' Only the presence of H and T is kept; their values are
                                        ' discarded and Corriger writes fixed text instead.
                                        IsHtml = True
                                    Case "R"
                                        AdrRetour = FileLine
                                    Case "T"
                                        IsAccuseRec = True
                                End Select
                            ' Lines with no tab in second place are body text. A tab-tagged line
                            ' with an unlisted letter matches no inner case and is dropped from
                            ' both the body and the headers.
                            Case Else
                                TxtMail.Text = TxtMail.Text & FileLine & vbCrLf
                        End Select
                    Else
                        TxtMail.Text = TxtMail.Text & FileLine & vbCrLf
                    End If
                    ' Every line of the mail file, header or body, is echoed below the separator.
                    List1.Items.Add(FileLine)
                    My.Application.DoEvents()
                Loop
                FileClose(HFile)
                TxtExped.Enabled = True
                TxtRef.Enabled = True
                TxtSujet.Enabled = True
                LstCC.Enabled = True
                LstDest.Enabled = True
                LstPJ.Enabled = True
            Else
                TxtMail.Text = "Fichier mail non trouvé" & vbCrLf & LblFileName.Text
                TxtExped.Enabled = False
                TxtRef.Enabled = False
                TxtSujet.Enabled = False
                LstCC.Enabled = False
                LstDest.Enabled = False
                LstPJ.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message(), MsgBoxStyle.Critical, "ChargeList")
        End Try
    End Sub

    Private Sub frmErrDetail_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            ' on adapte la longueur du Listbox de recherche et du message d'erreur
            Try
                ' The list fills down to the bottom edge, List1 and TxtMail follow the form width,
                ' and LstPJ stretches from its left edge.
                Me.List1.Height = Me.Height - Me.List1.Top - 40
                Me.List1.Width = Me.Width - 20
                Me.TxtMail.Width = Me.Width - 20
                Me.LstPJ.Width = Me.Width - Me.LstPJ.Left - 20
            Catch ex As Exception
                MsgBox(ex.Message(), MsgBoxStyle.Critical, "frmErrDetail_Resize")
            End Try
        End If
    End Sub

    Private Sub Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExped.GotFocus, TxtMail.GotFocus, TxtRef.GotFocus, TxtSujet.GotFocus, TxtDest.GotFocus, TxtCC.GotFocus, TxtPJ.GotFocus
        ' Late-bound call on Object; each handled control is a TextBox, so SelectAll exists.
        sender.SelectAll()
    End Sub

    Private Sub LstDest_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDest.SelectedIndexChanged
        ' ClearSelected in the KeyPress handlers raises this event with -1, so the guard keeps the
        ' textbox and the index untouched.
        If LstDest.SelectedIndex > -1 Then
            TxtDest.Text = LstDest.SelectedItem.ToString
            DestInd = LstDest.SelectedIndex
        End If
    End Sub

    Private Sub LstCC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCC.SelectedIndexChanged
        If LstCC.SelectedIndex > -1 Then
            TxtCC.Text = LstCC.SelectedItem.ToString
            CcInd = LstCC.SelectedIndex
        End If
    End Sub

    Private Sub LstPJ_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstPJ.SelectedIndexChanged
        If LstPJ.SelectedIndex > -1 Then
            TxtPJ.Text = LstPJ.SelectedItem.ToString
            PjInd = LstPJ.SelectedIndex
        End If
    End Sub

    Private Sub TxtDest_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDest.KeyPress
        ' Enter commits the textbox even when it is empty. For example, select entry 2, edit it,
        ' and press Enter: Items(2) is replaced and DestInd returns to -1, so the next Enter
        ' appends.
        If e.KeyChar = ControlChars.Cr Then 'Valid
            If DestInd > -1 Then
                Try
                    ' Clearing the selection first fires SelectedIndexChanged with -1, which is
                    ' ignored, so DestInd is still valid on the next line.
                    LstDest.ClearSelected()
                    LstDest.Items(DestInd) = TxtDest.Text
                    TxtDest.Text = ""
                    DestInd = -1
                Catch ex As Exception
                    MsgBox(ex.Message())
                End Try
            Else
                LstDest.Items.Add(TxtDest.Text)
                TxtDest.Text = ""
            End If
        End If
    End Sub

    Private Sub TxtCC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCC.KeyPress
        ' Same commit rule as TxtDest_KeyPress, applied to the CC list with CcInd.
        If e.KeyChar = ControlChars.Cr Then 'Valid
            If CcInd > -1 Then
                Try
                    LstCC.ClearSelected()
                    LstCC.Items(CcInd) = TxtCC.Text
                    TxtCC.Text = ""
                    CcInd = -1
                Catch ex As Exception
                    MsgBox(ex.Message())
                End Try
            Else
                LstCC.Items.Add(TxtCC.Text)
                TxtCC.Text = ""
            End If
        End If
    End Sub

    Private Sub TxtPJ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPJ.KeyPress
        ' Same commit rule, applied to the attachment list with PjInd.
        If e.KeyChar = ControlChars.Cr Then 'Valid
            If PjInd > -1 Then
                Try
                    LstPJ.ClearSelected()
                    LstPJ.Items(PjInd) = TxtPJ.Text
                    TxtPJ.Text = ""
                    PjInd = -1
                Catch ex As Exception
                    MsgBox(ex.Message())
                End Try
            Else
                LstPJ.Items.Add(TxtPJ.Text)
                TxtPJ.Text = ""
            End If
        End If
    End Sub

    Private Sub SupprimerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupprimerToolStripMenuItem.Click
        Try
            ' If the first delete throws, the second is skipped, but the form still closes and the
            ' list still reloads.
            My.Computer.FileSystem.DeleteFile(NomFichier)
            My.Computer.FileSystem.DeleteFile(LblFileName.Text)
        Catch ex As Exception
            MsgBox(ex.Message(), MsgBoxStyle.Critical, "SupprimerToolStripMenuItem_Click")
        End Try
        Me.Close()

        ' on recharge la liste des erreurs
        FrmErrSnd.ChargeList(FrmErrSnd.LastFolder)
    End Sub

    Private Sub CorrigerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CorrigerToolStripMenuItem.Click
        'Sauvegarde du fichier
        Dim STmp As String
        ' Header order written: E, then every D, C and A, then the B lines, H, R, T, S, an
        ' optional X, and finally the body, whose lines already end in CrLf from ChargeList.
        STmp = "E" & vbTab & TxtExped.Text & vbCrLf
        For i = 0 To LstDest.Items.Count - 1
            STmp &= "D" & vbTab & LstDest.Items(i).ToString & vbCrLf
        Next
        For i = 0 To LstCC.Items.Count - 1
            STmp &= "C" & vbTab & LstCC.Items(i).ToString & vbCrLf
        Next
        For i = 0 To LstPJ.Items.Count - 1
            STmp &= "A" & vbTab & LstPJ.Items(i).ToString & vbCrLf
        Next
        'CopieCache et Html Expedieu
        If CopieCache.Length > 0 Then STmp &= CopieCache
        ' H and T get fixed values because ChargeList kept only the flags.
        If IsHtml = True Then STmp &= "H" & vbTab & "HTML" & vbCrLf
        If AdrRetour.Length > 0 Then STmp &= AdrRetour & vbCrLf
        If IsAccuseRec = True Then STmp &= "T" & vbTab & "AR" & vbCrLf

        STmp &= "S" & vbTab & TxtSujet.Text & vbCrLf
        If TxtRef.TextLength > 0 Then STmp &= "X" & vbTab & TxtRef.Text & vbCrLf
        STmp &= TxtMail.Text

        ' Written by FileOpen and Print, as ChargeList and SendMail read it with FileOpen and
        ' LineInput: the same encoding, and no byte-order mark before the first letter.
        Dim HFile As Integer = FreeFile()
        ' Output mode replaces the whole mail file, and Print adds no line break after STmp.
        FileOpen(HFile, LblFileName.Text, OpenMode.Output)
        Print(HFile, STmp)
        FileClose(HFile)
    End Sub

    Private Sub EnvoyerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnvoyerToolStripMenuItem.Click
        Dim sCmd As String

        ' The mail path is quoted so that a path containing spaces reaches the program as one
        ' argument.
        sCmd = FrmErrSnd.PgmSendMail + " """ + LblFileName.Text + """"

        Try
            ' With Wait set to True, this blocks until the program exits. On failure, Exit Sub
            ' leaves the form open and both files in place.
            Shell(sCmd, AppWinStyle.NormalFocus, True)
        Catch ex As Exception
            MsgBox("Erreur à l'éxecution de " & sCmd & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ParametrerToolStripMenuItem_Click")
            Exit Sub
        End Try
        Me.Close()

        'Suppression des fichiers
        Try
            ' Only the error file is deleted here; the mail file stays on disk.
            My.Computer.FileSystem.DeleteFile(NomFichier)
        Catch ex As Exception
            ' A failed delete returns before the reload, so the error list is not refreshed.
            MsgBox("Erreur à la suppression de " & NomFichier & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ParametrerToolStripMenuItem_Click")
            Exit Sub
        End Try

        ' on recharge la liste des erreurs
        FrmErrSnd.ChargeList(FrmErrSnd.LastFolder)
    End Sub
End Class
