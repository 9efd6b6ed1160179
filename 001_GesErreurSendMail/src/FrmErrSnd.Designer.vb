<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmErrSnd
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
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LstView = New System.Windows.Forms.ListView()
        Me.Stb = New System.Windows.Forms.StatusStrip()
        Me.StbPanel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerToutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChoixDossierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParametrerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Stb.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(0, 0)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'LstView
        '
        Me.LstView.Location = New System.Drawing.Point(0, 27)
        Me.LstView.Name = "LstView"
        Me.LstView.Size = New System.Drawing.Size(636, 545)
        Me.LstView.TabIndex = 1
        Me.LstView.UseCompatibleStateImageBehavior = False
        Me.LstView.View = System.Windows.Forms.View.Details
        '
        'Stb
        '
        Me.Stb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StbPanel1})
        Me.Stb.Location = New System.Drawing.Point(0, 575)
        Me.Stb.Name = "Stb"
        Me.Stb.Size = New System.Drawing.Size(636, 22)
        Me.Stb.TabIndex = 2
        Me.Stb.Text = "StatusStrip1"
        '
        'StbPanel1
        '
        Me.StbPanel1.Name = "StbPanel1"
        Me.StbPanel1.Size = New System.Drawing.Size(59, 17)
        Me.StbPanel1.Text = "StbPanel1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(636, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "Actions"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupprimerSelectionToolStripMenuItem, Me.SupprimerToutToolStripMenuItem, Me.ChoixDossierToolStripMenuItem, Me.ParametrerToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(59, 20)
        Me.ToolStripMenuItem1.Text = "Actions"
        '
        'SupprimerSelectionToolStripMenuItem
        '
        Me.SupprimerSelectionToolStripMenuItem.Name = "SupprimerSelectionToolStripMenuItem"
        Me.SupprimerSelectionToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.SupprimerSelectionToolStripMenuItem.Text = "Supprimer Selection"
        '
        'SupprimerToutToolStripMenuItem
        '
        Me.SupprimerToutToolStripMenuItem.Name = "SupprimerToutToolStripMenuItem"
        Me.SupprimerToutToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.SupprimerToutToolStripMenuItem.Text = "Supprimer tout"
        '
        'ChoixDossierToolStripMenuItem
        '
        Me.ChoixDossierToolStripMenuItem.Name = "ChoixDossierToolStripMenuItem"
        Me.ChoixDossierToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ChoixDossierToolStripMenuItem.Text = "Choix Dossier"
        '
        'ParametrerToolStripMenuItem
        '
        Me.ParametrerToolStripMenuItem.Name = "ParametrerToolStripMenuItem"
        Me.ParametrerToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ParametrerToolStripMenuItem.Text = "Parametrer SendMail"
        '
        'FrmErrSnd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(636, 597)
        Me.Controls.Add(Me.Stb)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.LstView)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmErrSnd"
        Me.Text = "Gestion Erreur SendMail"
        Me.Stb.ResumeLayout(False)
        Me.Stb.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LstView As System.Windows.Forms.ListView
    Friend WithEvents Stb As System.Windows.Forms.StatusStrip
    Friend WithEvents StbPanel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerToutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChoixDossierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ParametrerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
