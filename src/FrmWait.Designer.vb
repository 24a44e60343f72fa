Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmWait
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
        Me.components = New System.ComponentModel.Container()
        Me.Label_Heure = New System.Windows.Forms.Label()
        Me.Timer_Heure = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label_Heure
        '
        Me.Label_Heure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Heure.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!)
        Me.Label_Heure.ForeColor = System.Drawing.Color.Gray
        Me.Label_Heure.Location = New System.Drawing.Point(0, 0)
        Me.Label_Heure.Name = "Label_Heure"
        Me.Label_Heure.Size = New System.Drawing.Size(800, 600)
        Me.Label_Heure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer_Heure
        '
        Me.Timer_Heure.Interval = 1000
        '
        'FrmWait
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.Label_Heure)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "FrmWait"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_Heure As System.Windows.Forms.Label
    Friend WithEvents Timer_Heure As System.Windows.Forms.Timer
End Class
End Namespace
