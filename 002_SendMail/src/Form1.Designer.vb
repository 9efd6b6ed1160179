<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TxtDest = New System.Windows.Forms.TextBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.LstV = New System.Windows.Forms.ListView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnParame = New System.Windows.Forms.Button()
        Me.BtnAbandon = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "D:\Pgm6\ExpoPC\ExpoPC.chm"
        '
        'TxtDest
        '
        Me.TxtDest.Location = New System.Drawing.Point(6, 18)
        Me.TxtDest.Name = "TxtDest"
        Me.TxtDest.Size = New System.Drawing.Size(174, 20)
        Me.TxtDest.TabIndex = 4
        Me.TxtDest.Visible = False
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(186, 15)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(75, 23)
        Me.BtnOk.TabIndex = 5
        Me.BtnOk.Text = "Envoi mail"
        Me.BtnOk.UseVisualStyleBackColor = True
        Me.BtnOk.Visible = False
        '
        'LstV
        '
        Me.LstV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstV.Location = New System.Drawing.Point(3, 53)
        Me.LstV.Name = "LstV"
        Me.LstV.Size = New System.Drawing.Size(571, 561)
        Me.LstV.TabIndex = 6
        Me.LstV.UseCompatibleStateImageBehavior = False
        Me.LstV.View = System.Windows.Forms.View.Details
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LstV, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(577, 617)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnAbandon)
        Me.GroupBox1.Controls.Add(Me.BtnParame)
        Me.GroupBox1.Controls.Add(Me.TxtDest)
        Me.GroupBox1.Controls.Add(Me.BtnOk)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(571, 44)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'BtnParame
        '
        Me.BtnParame.Location = New System.Drawing.Point(381, 16)
        Me.BtnParame.Name = "BtnParame"
        Me.BtnParame.Size = New System.Drawing.Size(118, 23)
        Me.BtnParame.TabIndex = 7
        Me.BtnParame.Text = "Parametrage"
        Me.BtnParame.UseVisualStyleBackColor = True
        '
        'BtnAbandon
        '
        Me.BtnAbandon.Location = New System.Drawing.Point(267, 16)
        Me.BtnAbandon.Name = "BtnAbandon"
        Me.BtnAbandon.Size = New System.Drawing.Size(97, 23)
        Me.BtnAbandon.TabIndex = 8
        Me.BtnAbandon.Text = "Abandon Essai"
        Me.BtnAbandon.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 617)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Envoi de Mail par programme"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TxtDest As System.Windows.Forms.TextBox
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents LstV As System.Windows.Forms.ListView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnParame As System.Windows.Forms.Button
    Friend WithEvents BtnAbandon As System.Windows.Forms.Button
End Class
