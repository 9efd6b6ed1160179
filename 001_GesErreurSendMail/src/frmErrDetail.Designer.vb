<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrDetail
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErrDetail))
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.LblFileName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtExped = New System.Windows.Forms.TextBox()
        Me.TxtSujet = New System.Windows.Forms.TextBox()
        Me.LstDest = New System.Windows.Forms.ListBox()
        Me.LstCC = New System.Windows.Forms.ListBox()
        Me.LstPJ = New System.Windows.Forms.ListBox()
        Me.TxtRef = New System.Windows.Forms.TextBox()
        Me.TxtMail = New System.Windows.Forms.TextBox()
        Me.TxtDest = New System.Windows.Forms.TextBox()
        Me.TxtCC = New System.Windows.Forms.TextBox()
        Me.TxtPJ = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ActionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorrigerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnvoyerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.HorizontalScrollbar = True
        Me.List1.Location = New System.Drawing.Point(-1, 398)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(639, 186)
        Me.List1.TabIndex = 15
        '
        'LblFileName
        '
        Me.LblFileName.AutoSize = True
        Me.LblFileName.Location = New System.Drawing.Point(-4, 382)
        Me.LblFileName.Name = "LblFileName"
        Me.LblFileName.Size = New System.Drawing.Size(65, 13)
        Me.LblFileName.TabIndex = 14
        Me.LblFileName.Text = "LblFileName"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Expediteur"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Destinataire"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(215, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "CC"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Sujet"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(422, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Piéces jointes"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(363, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Référence Auto"
        '
        'TxtExped
        '
        Me.TxtExped.Location = New System.Drawing.Point(97, 50)
        Me.TxtExped.Name = "TxtExped"
        Me.TxtExped.Size = New System.Drawing.Size(260, 20)
        Me.TxtExped.TabIndex = 1
        '
        'TxtSujet
        '
        Me.TxtSujet.Location = New System.Drawing.Point(97, 76)
        Me.TxtSujet.Name = "TxtSujet"
        Me.TxtSujet.Size = New System.Drawing.Size(521, 20)
        Me.TxtSujet.TabIndex = 6
        '
        'LstDest
        '
        Me.LstDest.FormattingEnabled = True
        Me.LstDest.Location = New System.Drawing.Point(11, 149)
        Me.LstDest.Name = "LstDest"
        Me.LstDest.Size = New System.Drawing.Size(181, 82)
        Me.LstDest.TabIndex = 10
        '
        'LstCC
        '
        Me.LstCC.FormattingEnabled = True
        Me.LstCC.Location = New System.Drawing.Point(218, 149)
        Me.LstCC.Name = "LstCC"
        Me.LstCC.Size = New System.Drawing.Size(181, 82)
        Me.LstCC.TabIndex = 11
        '
        'LstPJ
        '
        Me.LstPJ.FormattingEnabled = True
        Me.LstPJ.Location = New System.Drawing.Point(425, 149)
        Me.LstPJ.Name = "LstPJ"
        Me.LstPJ.Size = New System.Drawing.Size(224, 82)
        Me.LstPJ.TabIndex = 12
        '
        'TxtRef
        '
        Me.TxtRef.Location = New System.Drawing.Point(451, 47)
        Me.TxtRef.Name = "TxtRef"
        Me.TxtRef.Size = New System.Drawing.Size(100, 20)
        Me.TxtRef.TabIndex = 3
        '
        'TxtMail
        '
        Me.TxtMail.Location = New System.Drawing.Point(-1, 264)
        Me.TxtMail.Multiline = True
        Me.TxtMail.Name = "TxtMail"
        Me.TxtMail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtMail.Size = New System.Drawing.Size(650, 115)
        Me.TxtMail.TabIndex = 13
        Me.TxtMail.Text = resources.GetString("TxtMail.Text")
        '
        'TxtDest
        '
        Me.TxtDest.Location = New System.Drawing.Point(11, 237)
        Me.TxtDest.Name = "TxtDest"
        Me.TxtDest.Size = New System.Drawing.Size(181, 20)
        Me.TxtDest.TabIndex = 16
        '
        'TxtCC
        '
        Me.TxtCC.Location = New System.Drawing.Point(218, 237)
        Me.TxtCC.Name = "TxtCC"
        Me.TxtCC.Size = New System.Drawing.Size(181, 20)
        Me.TxtCC.TabIndex = 17
        '
        'TxtPJ
        '
        Me.TxtPJ.Location = New System.Drawing.Point(425, 237)
        Me.TxtPJ.Name = "TxtPJ"
        Me.TxtPJ.Size = New System.Drawing.Size(224, 20)
        Me.TxtPJ.TabIndex = 18
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActionToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(651, 24)
        Me.MenuStrip1.TabIndex = 19
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ActionToolStripMenuItem
        '
        Me.ActionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupprimerToolStripMenuItem, Me.CorrigerToolStripMenuItem, Me.EnvoyerToolStripMenuItem})
        Me.ActionToolStripMenuItem.Name = "ActionToolStripMenuItem"
        Me.ActionToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.ActionToolStripMenuItem.Text = "Action"
        '
        'SupprimerToolStripMenuItem
        '
        Me.SupprimerToolStripMenuItem.Name = "SupprimerToolStripMenuItem"
        Me.SupprimerToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.SupprimerToolStripMenuItem.Text = "Supprimer"
        '
        'CorrigerToolStripMenuItem
        '
        Me.CorrigerToolStripMenuItem.Name = "CorrigerToolStripMenuItem"
        Me.CorrigerToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.CorrigerToolStripMenuItem.Text = "Corriger"
        '
        'EnvoyerToolStripMenuItem
        '
        Me.EnvoyerToolStripMenuItem.Name = "EnvoyerToolStripMenuItem"
        Me.EnvoyerToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.EnvoyerToolStripMenuItem.Text = "Envoyer"
        '
        'frmErrDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(651, 590)
        Me.Controls.Add(Me.TxtPJ)
        Me.Controls.Add(Me.TxtCC)
        Me.Controls.Add(Me.TxtDest)
        Me.Controls.Add(Me.TxtMail)
        Me.Controls.Add(Me.TxtRef)
        Me.Controls.Add(Me.LstPJ)
        Me.Controls.Add(Me.LstCC)
        Me.Controls.Add(Me.LstDest)
        Me.Controls.Add(Me.TxtSujet)
        Me.Controls.Add(Me.TxtExped)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblFileName)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmErrDetail"
        Me.Text = "frmErrDetail"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents LblFileName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtExped As System.Windows.Forms.TextBox
    Friend WithEvents TxtSujet As System.Windows.Forms.TextBox
    Friend WithEvents LstDest As System.Windows.Forms.ListBox
    Friend WithEvents LstCC As System.Windows.Forms.ListBox
    Friend WithEvents LstPJ As System.Windows.Forms.ListBox
    Friend WithEvents TxtRef As System.Windows.Forms.TextBox
    Friend WithEvents TxtMail As System.Windows.Forms.TextBox
    Friend WithEvents TxtDest As System.Windows.Forms.TextBox
    Friend WithEvents TxtCC As System.Windows.Forms.TextBox
    Friend WithEvents TxtPJ As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ActionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrigerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnvoyerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
