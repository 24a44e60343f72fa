Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmStatistique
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
        Me.TableLayoutPanel_Main = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_Debut = New System.Windows.Forms.Label()
        Me.DateTimePicker_Debut = New System.Windows.Forms.DateTimePicker()
        Me.Label_Fin = New System.Windows.Forms.Label()
        Me.DateTimePicker_Fin = New System.Windows.Forms.DateTimePicker()
        Me.Label_Personnel = New System.Windows.Forms.Label()
        Me.ListView_Personnel = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Name = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_Service = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_Barcode = New System.Windows.Forms.ColumnHeader()
        Me.FlowLayoutPanel_Buttons = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button_PDF = New System.Windows.Forms.Button()
        Me.Button_CSV = New System.Windows.Forms.Button()
        Me.Button_ListPDF = New System.Windows.Forms.Button()
        Me.Button_CardPDF = New System.Windows.Forms.Button()
        Me.Panel_Top.SuspendLayout()
        Me.TableLayoutPanel_Main.SuspendLayout()
        Me.FlowLayoutPanel_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Top
        '
        Me.Panel_Top.Controls.Add(Me.Label_Titre)
        Me.Panel_Top.Controls.Add(Me.Button_Close)
        Me.Panel_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Top.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Top.Name = "Panel_Top"
        Me.Panel_Top.Size = New System.Drawing.Size(1024, 60)
        Me.Panel_Top.TabIndex = 0
        '
        'Label_Titre
        '
        Me.Label_Titre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Titre.Font = New System.Drawing.Font("Segoe UI Light", 20.25!)
        Me.Label_Titre.Location = New System.Drawing.Point(0, 0)
        Me.Label_Titre.Name = "Label_Titre"
        Me.Label_Titre.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label_Titre.Size = New System.Drawing.Size(874, 60)
        Me.Label_Titre.TabIndex = 0
        Me.Label_Titre.Text = "Statistiques"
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
        Me.Button_Close.Location = New System.Drawing.Point(874, 0)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(150, 60)
        Me.Button_Close.TabIndex = 1
        Me.Button_Close.Text = "Retour"
        Me.Button_Close.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel_Main
        '
        Me.TableLayoutPanel_Main.ColumnCount = 4
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Main.Controls.Add(Me.Label_Debut, 0, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.DateTimePicker_Debut, 1, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Label_Fin, 2, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.DateTimePicker_Fin, 3, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Label_Personnel, 0, 1)
        Me.TableLayoutPanel_Main.Controls.Add(Me.ListView_Personnel, 0, 2)
        Me.TableLayoutPanel_Main.Controls.Add(Me.FlowLayoutPanel_Buttons, 0, 3)
        Me.TableLayoutPanel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Main.Location = New System.Drawing.Point(0, 60)
        Me.TableLayoutPanel_Main.Name = "TableLayoutPanel_Main"
        Me.TableLayoutPanel_Main.Padding = New System.Windows.Forms.Padding(10)
        Me.TableLayoutPanel_Main.RowCount = 4
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel_Main.Size = New System.Drawing.Size(1024, 640)
        Me.TableLayoutPanel_Main.TabIndex = 1
        '
        'Label_Debut
        '
        Me.Label_Debut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Debut.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Debut.Name = "Label_Debut"
        Me.Label_Debut.TabIndex = 0
        Me.Label_Debut.Text = "Du"
        Me.Label_Debut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DateTimePicker_Debut
        '
        Me.DateTimePicker_Debut.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker_Debut.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.DateTimePicker_Debut.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_Debut.Name = "DateTimePicker_Debut"
        Me.DateTimePicker_Debut.TabIndex = 1
        '
        'Label_Fin
        '
        Me.Label_Fin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Fin.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Fin.Name = "Label_Fin"
        Me.Label_Fin.TabIndex = 2
        Me.Label_Fin.Text = "Au"
        Me.Label_Fin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DateTimePicker_Fin
        '
        Me.DateTimePicker_Fin.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker_Fin.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.DateTimePicker_Fin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker_Fin.Name = "DateTimePicker_Fin"
        Me.DateTimePicker_Fin.TabIndex = 3
        '
        'Label_Personnel
        '
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.Label_Personnel, 4)
        Me.Label_Personnel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Personnel.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.Label_Personnel.Name = "Label_Personnel"
        Me.Label_Personnel.TabIndex = 4
        Me.Label_Personnel.Text = "Personnel (sans sélection : tout le personnel)"
        Me.Label_Personnel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListView_Personnel
        '
        Me.ListView_Personnel.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Name, Me.ColumnHeader_Service, Me.ColumnHeader_Barcode})
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.ListView_Personnel, 4)
        Me.ListView_Personnel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView_Personnel.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.ListView_Personnel.FullRowSelect = True
        Me.ListView_Personnel.HideSelection = False
        Me.ListView_Personnel.MultiSelect = False
        Me.ListView_Personnel.Name = "ListView_Personnel"
        Me.ListView_Personnel.TabIndex = 5
        Me.ListView_Personnel.UseCompatibleStateImageBehavior = False
        Me.ListView_Personnel.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Name
        '
        Me.ColumnHeader_Name.Text = "Nom"
        Me.ColumnHeader_Name.Width = 450
        '
        'ColumnHeader_Service
        '
        Me.ColumnHeader_Service.Text = "Service"
        Me.ColumnHeader_Service.Width = 250
        '
        'ColumnHeader_Barcode
        '
        Me.ColumnHeader_Barcode.Text = "Code-barres"
        Me.ColumnHeader_Barcode.Width = 250
        '
        'FlowLayoutPanel_Buttons
        '
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.FlowLayoutPanel_Buttons, 4)
        Me.FlowLayoutPanel_Buttons.Controls.Add(Me.Button_PDF)
        Me.FlowLayoutPanel_Buttons.Controls.Add(Me.Button_CSV)
        Me.FlowLayoutPanel_Buttons.Controls.Add(Me.Button_ListPDF)
        Me.FlowLayoutPanel_Buttons.Controls.Add(Me.Button_CardPDF)
        Me.FlowLayoutPanel_Buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel_Buttons.Name = "FlowLayoutPanel_Buttons"
        Me.FlowLayoutPanel_Buttons.TabIndex = 6
        '
        'Button_PDF
        '
        Me.Button_PDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_PDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_PDF.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Button_PDF.ForeColor = System.Drawing.Color.Black
        Me.Button_PDF.Name = "Button_PDF"
        Me.Button_PDF.Size = New System.Drawing.Size(230, 60)
        Me.Button_PDF.TabIndex = 0
        Me.Button_PDF.Text = "Rapport PDF"
        Me.Button_PDF.UseVisualStyleBackColor = False
        '
        'Button_CSV
        '
        Me.Button_CSV.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_CSV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_CSV.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Button_CSV.ForeColor = System.Drawing.Color.Black
        Me.Button_CSV.Name = "Button_CSV"
        Me.Button_CSV.Size = New System.Drawing.Size(230, 60)
        Me.Button_CSV.TabIndex = 1
        Me.Button_CSV.Text = "Rapport CSV"
        Me.Button_CSV.UseVisualStyleBackColor = False
        '
        'Button_ListPDF
        '
        Me.Button_ListPDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_ListPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_ListPDF.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Button_ListPDF.ForeColor = System.Drawing.Color.Black
        Me.Button_ListPDF.Name = "Button_ListPDF"
        Me.Button_ListPDF.Size = New System.Drawing.Size(230, 60)
        Me.Button_ListPDF.TabIndex = 2
        Me.Button_ListPDF.Text = "Liste du personnel"
        Me.Button_ListPDF.UseVisualStyleBackColor = False
        '
        'Button_CardPDF
        '
        Me.Button_CardPDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_CardPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_CardPDF.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Button_CardPDF.ForeColor = System.Drawing.Color.Black
        Me.Button_CardPDF.Name = "Button_CardPDF"
        Me.Button_CardPDF.Size = New System.Drawing.Size(230, 60)
        Me.Button_CardPDF.TabIndex = 3
        Me.Button_CardPDF.Text = "Badges"
        Me.Button_CardPDF.UseVisualStyleBackColor = False
        '
        'FrmStatistique
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.TableLayoutPanel_Main)
        Me.Controls.Add(Me.Panel_Top)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmStatistique"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Statistiques"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel_Top.ResumeLayout(False)
        Me.TableLayoutPanel_Main.ResumeLayout(False)
        Me.FlowLayoutPanel_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_Top As System.Windows.Forms.Panel
    Friend WithEvents Label_Titre As System.Windows.Forms.Label
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel_Main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_Debut As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_Debut As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label_Fin As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_Fin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label_Personnel As System.Windows.Forms.Label
    Friend WithEvents ListView_Personnel As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Service As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Barcode As System.Windows.Forms.ColumnHeader
    Friend WithEvents FlowLayoutPanel_Buttons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button_PDF As System.Windows.Forms.Button
    Friend WithEvents Button_CSV As System.Windows.Forms.Button
    Friend WithEvents Button_ListPDF As System.Windows.Forms.Button
    Friend WithEvents Button_CardPDF As System.Windows.Forms.Button
End Class
End Namespace
