' Lists the SndMail*.Err files of a folder (the temp folder at first) in a list view, showing each
' file's creation time, recipient, file name and error text. ChargeList rebuilds the list and
' calls ExtracDest for each file; ExtracDest returns the recipient and leaves the error text in
' the shared StrErreur field. LastFolder holds the folder on show, and the detail and delete
' actions join it to the file-name column to get a path. Encours blocks reloads while a deletion
' runs, and each delete handler clears it and then reloads. Load reads a program path from the
' current-user registry, and the settings menu item runs that program.
Imports Microsoft.Win32
Public Class FrmErrSnd

    Dim IndexItem As Integer
    Dim Encours As Boolean
    Public LastFolder As String
    Dim StrErreur As String
    Public PgmSendMail As String
    Dim RegKeyCurrentUser As RegistryKey

    ''' <summary>
    ''' Reads the file line by line and looks only at lines longer than 9 characters. A line whose
    ''' third and fourth characters are "A=" gives the recipient, for example "  A=recipient" gives
    ''' "recipient". A line that starts with "E" followed by a tab gives the error text. The loop
    ''' stops once both are found; until then, a later matching line overwrites an earlier one.
    ''' </summary>
    Private Function ExtracDest(ByVal FileName As String) As String
        Dim NumFichier As Integer = FreeFile()

        ExtracDest = ""
        ' Reset for each file so that a file with no error line does not show the previous file's
        ' error text.
        StrErreur = ""
        Try
            If My.Computer.FileSystem.FileExists(FileName) Then
                FileOpen(NumFichier, FileName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                While Not EOF(NumFichier)
                    Dim Ligne As String = LineInput(NumFichier)
                    ' The length guard keeps the Substring calls below within the line.
                    If Ligne.Length > 9 Then
                        If Ligne.Substring(2, 2) = "A=" Then
                            ExtracDest = Ligne.Substring(4, Ligne.Length - 4)
                            If StrErreur.Length > 0 Then
                                Exit While
                            End If
                        End If
                        If Ligne.Substring(0, 1) = "E" And Ligne.Substring(1, 1) = vbTab Then
                            StrErreur = Ligne.Substring(2, Ligne.Length - 2)
                            If ExtracDest.Length > 0 Then
                                Exit While
                            End If
                        End If
                        My.Application.DoEvents()
                    End If
                End While
                FileClose(NumFichier)
            End If
        Catch ex As Exception
            ' On failure, the exception message is returned in place of the recipient, so it
            ' appears in the Destinataire column.
            ExtracDest = "Erreur ExtracDest = " & ex.Message
        End Try
    End Function


    Public Sub ChargeList(ByVal Dossier As String)
        Try
            ' Reloading is skipped while a deletion has set Encours.
            If Encours Then
                Exit Sub
            End If
            LastFolder = Dossier
            LstView.Items.Clear()
            ' With no row selected, deleting the selection does nothing until a row is clicked
            ' again.
            IndexItem = -1
            For Each foundFile As String In My.Computer.FileSystem.GetFiles _
                (Dossier, FileIO.SearchOption.SearchTopLevelOnly, "SndMail*.Err")

                ' Creates the new ListViewItem
                Dim itm As ListViewItem
                itm = New ListViewItem
                itm.Text = My.Computer.FileSystem.GetFileInfo(foundFile).CreationTime

                ' ExtracDest must run before StrErreur is read two lines below, because it fills
                ' that field.
                itm.SubItems.Add(ExtracDest(foundFile))
                itm.SubItems.Add(My.Computer.FileSystem.GetFileInfo(foundFile).Name)
                itm.SubItems.Add(StrErreur)

                LstView.Items.Add(itm)

            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "ChargeList")
        End Try
    End Sub


    Private Sub FrmErrSnd_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub FrmErrSnd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Column order matches the subitem order built in ChargeList, so subitem 2 is the file
        ' name used to build every path.
        LstView.Columns.Add("Date", 120)
        LstView.Columns.Add("Destinataire", 150)
        LstView.Columns.Add("Fichier", 150)
        LstView.Columns.Add("Erreur", 150)

        StbPanel1.Text = Now

        ChargeList(My.Computer.FileSystem.SpecialDirectories.Temp)


        ' CreateSubKey opens the key or creates it if missing, and GetValue returns "" when the
        ' value is absent.
        RegKeyCurrentUser = Registry.CurrentUser.CreateSubKey("Software\Elletia\SendMail")
        PgmSendMail = RegKeyCurrentUser.GetValue("Programme", "")
        RegKeyCurrentUser.Close()

    End Sub

    Private Sub FrmErrSnd_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Skipped while minimized, since sizes taken from the shrunken window would be
        ' meaningless.
        If WindowState <> FormWindowState.Minimized Then
            Try
                LstView.Height = Me.Height - Stb.Height - LstView.Top - 40
                LstView.Width = Me.Width - 20
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "FrmErrSnd_Resize")
            End Try
        End If
    End Sub


    Private Sub LstView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstView.Click
        ' The stored index is what the delete-selection handler uses, not the list's current
        ' selection.
        IndexItem = LstView.SelectedItems(0).Index
    End Sub

    Private Sub LstView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstView.DoubleClick
        Dim itm As ListViewItem
        Dim sFileName As String
        For Each itm In LstView.SelectedItems
            ' The detail form loads the file before it is shown modally, once for each selected
            ' row.
            sFileName = LastFolder & "\" & itm.SubItems(2).Text
            Try
                If My.Computer.FileSystem.FileExists(sFileName) Then
                    frmErrDetail.ChargeList(sFileName)
                    frmErrDetail.ShowDialog()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "LstView_DoubleClick")
            End Try
        Next
    End Sub

    Private Sub SupprimerToutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupprimerToutToolStripMenuItem.Click
        Dim itm As ListViewItem
        Dim sFileName As String

        ' Set before the confirmation so that no reload can happen while files are being deleted.
        Encours = True
        If MsgBox("Voulez vous tout supprimer", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then

            For Each itm In LstView.Items()
                sFileName = LastFolder & "\" & itm.SubItems(2).Text
                Try
                    My.Computer.FileSystem.DeleteFile(sFileName)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SupprimerToutToolStripMenuItem_Click")
                    ' Stops at the first file that cannot be deleted; files after it are kept.
                    Exit For
                End Try
            Next
        End If
        Encours = False
        ' Reloads even when the user answered No, which refreshes the list from disk.
        ChargeList(LastFolder)

    End Sub

    Private Sub SupprimerSelectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupprimerSelectionToolStripMenuItem.Click
        Dim SFileName As String

        If IndexItem < 0 Then
            Exit Sub
        End If
        Encours = True

        If MsgBox("Voulez vous supprimer cette ligne", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            ' Path comes from the row index recorded at the last click.
            SFileName = LastFolder & "\" & LstView.Items(Me.IndexItem).SubItems(2).Text
            Try
                My.Computer.FileSystem.DeleteFile(SFileName)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SupprimerSelectionToolStripMenuItem_Click")
            End Try
        End If
        Encours = False
        ChargeList(LastFolder)

    End Sub

    Private Sub ChoixDossierToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChoixDossierToolStripMenuItem.Click

        ' The dialog starts at the current folder. If it is cancelled, the same folder is
        ' reloaded.
        FolderBrowserDialog1.SelectedPath = LastFolder
        FolderBrowserDialog1.ShowDialog()
        ChargeList(FolderBrowserDialog1.SelectedPath)


    End Sub

    Private Sub ParametrerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParametrerToolStripMenuItem.Click

        Try
            ' The call waits until the launched program exits. A missing or empty path raises an
            ' error, which is reported below.
            Shell(PgmSendMail, vbNormalFocus, True)
        Catch ex As Exception
            MsgBox("Erreur à l'éxecution de " & PgmSendMail & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ParametrerToolStripMenuItem_Click")
        End Try

    End Sub
End Class
