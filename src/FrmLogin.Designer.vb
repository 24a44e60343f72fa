Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmLogin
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label_Pass = New System.Windows.Forms.Label()
        Me.TextBox_Pass = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel_Clavier = New System.Windows.Forms.TableLayoutPanel()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Annuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_Pass
        '
        Me.Label_Pass.Location = New System.Drawing.Point(12, 9)
        Me.Label_Pass.Name = "Label_Pass"
        Me.Label_Pass.Size = New System.Drawing.Size(296, 30)
        Me.Label_Pass.Text = "Mot de passe"
        Me.Label_Pass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_Pass
        '
        Me.TextBox_Pass.Font = New System.Drawing.Font("Segoe UI", 18.0!)
        Me.TextBox_Pass.Location = New System.Drawing.Point(12, 42)
        Me.TextBox_Pass.Name = "TextBox_Pass"
        Me.TextBox_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox_Pass.Size = New System.Drawing.Size(296, 39)
        Me.TextBox_Pass.TabIndex = 0
        '
        'TableLayoutPanel_Clavier
        '
        Me.TableLayoutPanel_Clavier.ColumnCount = 3
        Me.TableLayoutPanel_Clavier.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel_Clavier.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel_Clavier.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel_Clavier.Font = New System.Drawing.Font("Segoe UI", 18.0!)
        Me.TableLayoutPanel_Clavier.Location = New System.Drawing.Point(12, 92)
        Me.TableLayoutPanel_Clavier.Name = "TableLayoutPanel_Clavier"
        Me.TableLayoutPanel_Clavier.RowCount = 4
        Me.TableLayoutPanel_Clavier.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel_Clavier.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel_Clavier.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel_Clavier.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel_Clavier.Size = New System.Drawing.Size(296, 280)
        Me.TableLayoutPanel_Clavier.TabIndex = 1
        '
        'Button_OK
        '
        Me.Button_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_OK.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.Button_OK.Location = New System.Drawing.Point(12, 384)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(145, 60)
        Me.Button_OK.TabIndex = 2
        Me.Button_OK.Text = "OK"
        '
        'Button_Annuler
        '
        Me.Button_Annuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Annuler.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Annuler.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.Button_Annuler.Location = New System.Drawing.Point(163, 384)
        Me.Button_Annuler.Name = "Button_Annuler"
        Me.Button_Annuler.Size = New System.Drawing.Size(145, 60)
        Me.Button_Annuler.TabIndex = 3
        Me.Button_Annuler.Text = "Annuler"
        '
        'FrmLogin
        '
        Me.AcceptButton = Me.Button_OK
        Me.CancelButton = Me.Button_Annuler
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(320, 456)
        Me.Controls.Add(Me.Label_Pass)
        Me.Controls.Add(Me.TextBox_Pass)
        Me.Controls.Add(Me.TableLayoutPanel_Clavier)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Button_Annuler)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mot de passe"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_Pass As System.Windows.Forms.Label
    Friend WithEvents TextBox_Pass As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel_Clavier As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Annuler As System.Windows.Forms.Button
End Class
End Namespace
