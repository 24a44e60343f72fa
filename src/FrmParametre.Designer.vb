Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmParametre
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
        Me.Panel_Top = New System.Windows.Forms.Panel()
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.CheckBox_Service = New System.Windows.Forms.CheckBox()
        Me.ParamOther1 = New BelbeFen.ParamOther()
        Me.Panel_Top.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Top
        '
        Me.Panel_Top.Controls.Add(Me.Label_Titre)
        Me.Panel_Top.Controls.Add(Me.CheckBox_Service)
        Me.Panel_Top.Controls.Add(Me.Button_Close)
        Me.Panel_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Top.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Top.Name = "Panel_Top"
        Me.Panel_Top.Size = New System.Drawing.Size(1164, 60)
        Me.Panel_Top.TabIndex = 0
        '
        'Label_Titre
        '
        Me.Label_Titre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Titre.Font = New System.Drawing.Font("Segoe UI Light", 20.25!)
        Me.Label_Titre.Location = New System.Drawing.Point(0, 0)
        Me.Label_Titre.Name = "Label_Titre"
        Me.Label_Titre.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label_Titre.Size = New System.Drawing.Size(1014, 60)
        Me.Label_Titre.TabIndex = 0
        Me.Label_Titre.Text = "Paramètres"
        Me.Label_Titre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_Close
        '
        Me.Button_Close.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Close.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Button_Close.ForeColor = System.Drawing.Color.Black
        Me.Button_Close.Location = New System.Drawing.Point(1014, 0)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(150, 60)
        Me.Button_Close.TabIndex = 1
        Me.Button_Close.Text = "Retour"
        Me.Button_Close.UseVisualStyleBackColor = False
        '
        'ParamOther1
        '
        'CheckBox_Service
        '
        Me.CheckBox_Service.Dock = System.Windows.Forms.DockStyle.Right
        Me.CheckBox_Service.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.CheckBox_Service.Name = "CheckBox_Service"
        Me.CheckBox_Service.Size = New System.Drawing.Size(260, 60)
        Me.CheckBox_Service.Text = "Boutons des services"
        '
        Me.ParamOther1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ParamOther1.Location = New System.Drawing.Point(0, 60)
        Me.ParamOther1.Name = "ParamOther1"
        Me.ParamOther1.Size = New System.Drawing.Size(1164, 700)
        Me.ParamOther1.TabIndex = 2
        '
        'FrmParametre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1164, 760)
        Me.Controls.Add(Me.ParamOther1)
        Me.Controls.Add(Me.Panel_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmParametre"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Paramètres"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel_Top.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_Top As System.Windows.Forms.Panel
    Friend WithEvents Label_Titre As System.Windows.Forms.Label
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents CheckBox_Service As System.Windows.Forms.CheckBox
    Friend WithEvents ParamOther1 As BelbeFen.ParamOther
End Class
End Namespace
