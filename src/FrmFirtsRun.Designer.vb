Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmFirtsRun
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label_Langage = New System.Windows.Forms.Label()
        Me.ListBox_Langage = New System.Windows.Forms.ListBox()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_Langage
        '
        Me.Label_Langage.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label_Langage.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.Label_Langage.Location = New System.Drawing.Point(0, 0)
        Me.Label_Langage.Name = "Label_Langage"
        Me.Label_Langage.Size = New System.Drawing.Size(400, 50)
        Me.Label_Langage.Text = "Langue / Language"
        Me.Label_Langage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBox_Langage
        '
        Me.ListBox_Langage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox_Langage.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.ListBox_Langage.IntegralHeight = False
        Me.ListBox_Langage.Location = New System.Drawing.Point(0, 50)
        Me.ListBox_Langage.Name = "ListBox_Langage"
        Me.ListBox_Langage.Size = New System.Drawing.Size(400, 290)
        Me.ListBox_Langage.TabIndex = 0
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Button_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.Button_OK.Location = New System.Drawing.Point(0, 340)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(400, 60)
        Me.Button_OK.TabIndex = 1
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'FrmFirtsRun
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 400)
        Me.Controls.Add(Me.ListBox_Langage)
        Me.Controls.Add(Me.Label_Langage)
        Me.Controls.Add(Me.Button_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmFirtsRun"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_Langage As System.Windows.Forms.Label
    Friend WithEvents ListBox_Langage As System.Windows.Forms.ListBox
    Friend WithEvents Button_OK As System.Windows.Forms.Button
End Class
End Namespace
