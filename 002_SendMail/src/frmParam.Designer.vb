<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParam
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
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ServeurTxt = New System.Windows.Forms.TextBox()
        Me.PortTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkSecure = New System.Windows.Forms.CheckBox()
        Me.TxtUser = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtMp1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtMp2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GrpUserMP = New System.Windows.Forms.GroupBox()
        CType(Me.NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpUserMP.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Serveur :"
        '
        'ServeurTxt
        '
        Me.ServeurTxt.Location = New System.Drawing.Point(94, 25)
        Me.ServeurTxt.Name = "ServeurTxt"
        Me.ServeurTxt.Size = New System.Drawing.Size(125, 20)
        Me.ServeurTxt.TabIndex = 1
        '
        'PortTxt
        '
        Me.PortTxt.Location = New System.Drawing.Point(94, 63)
        Me.PortTxt.MaxLength = 4
        Me.PortTxt.Name = "PortTxt"
        Me.PortTxt.Size = New System.Drawing.Size(40, 20)
        Me.PortTxt.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.PortTxt, "Port Smtp = 25")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Port :"
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(308, 132)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(75, 23)
        Me.OkBtn.TabIndex = 8
        Me.OkBtn.Text = "OK"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'ChkSecure
        '
        Me.ChkSecure.AutoSize = True
        Me.ChkSecure.Location = New System.Drawing.Point(13, 138)
        Me.ChkSecure.Name = "ChkSecure"
        Me.ChkSecure.Size = New System.Drawing.Size(184, 17)
        Me.ChkSecure.TabIndex = 6
        Me.ChkSecure.Text = "Smtp requiert une authentification"
        Me.ChkSecure.UseVisualStyleBackColor = True
        '
        'TxtUser
        '
        Me.TxtUser.Enabled = False
        Me.TxtUser.Location = New System.Drawing.Point(92, 32)
        Me.TxtUser.Name = "TxtUser"
        Me.TxtUser.Size = New System.Drawing.Size(227, 20)
        Me.TxtUser.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Nom utilisateur"
        '
        'TxtMp1
        '
        Me.TxtMp1.Enabled = False
        Me.TxtMp1.Location = New System.Drawing.Point(92, 78)
        Me.TxtMp1.Name = "TxtMp1"
        Me.TxtMp1.Size = New System.Drawing.Size(125, 20)
        Me.TxtMp1.TabIndex = 3
        Me.TxtMp1.UseSystemPasswordChar = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Mot de passe"
        '
        'TxtMp2
        '
        Me.TxtMp2.Enabled = False
        Me.TxtMp2.Location = New System.Drawing.Point(92, 104)
        Me.TxtMp2.Name = "TxtMp2"
        Me.TxtMp2.Size = New System.Drawing.Size(125, 20)
        Me.TxtMp2.TabIndex = 5
        Me.TxtMp2.UseSystemPasswordChar = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Confirmation"
        '
        'NumericUpDown
        '
        Me.NumericUpDown.Location = New System.Drawing.Point(92, 98)
        Me.NumericUpDown.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown.Name = "NumericUpDown"
        Me.NumericUpDown.Size = New System.Drawing.Size(48, 20)
        Me.NumericUpDown.TabIndex = 5
        Me.NumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Delai attente"
        '
        'GrpUserMP
        '
        Me.GrpUserMP.Controls.Add(Me.TxtUser)
        Me.GrpUserMP.Controls.Add(Me.Label3)
        Me.GrpUserMP.Controls.Add(Me.Label4)
        Me.GrpUserMP.Controls.Add(Me.TxtMp2)
        Me.GrpUserMP.Controls.Add(Me.TxtMp1)
        Me.GrpUserMP.Controls.Add(Me.Label5)
        Me.GrpUserMP.Enabled = False
        Me.GrpUserMP.Location = New System.Drawing.Point(13, 170)
        Me.GrpUserMP.Name = "GrpUserMP"
        Me.GrpUserMP.Size = New System.Drawing.Size(370, 162)
        Me.GrpUserMP.TabIndex = 7
        Me.GrpUserMP.TabStop = False
        Me.GrpUserMP.Text = "Authentification"
        '
        'frmParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 344)
        Me.Controls.Add(Me.GrpUserMP)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NumericUpDown)
        Me.Controls.Add(Me.ChkSecure)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.PortTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ServeurTxt)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParam"
        Me.Text = "Parametrage Envoi de Mail"
        CType(Me.NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpUserMP.ResumeLayout(False)
        Me.GrpUserMP.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents ServeurTxt As TextBox
    Friend WithEvents PortTxt As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents OkBtn As Button
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents ChkSecure As CheckBox
    Friend WithEvents TxtUser As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtMp1 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtMp2 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents NumericUpDown As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents GrpUserMP As GroupBox
End Class
