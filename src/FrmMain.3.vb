Imports System.Data.SQLite

Namespace BelbeFen
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Declare Function HideCaret Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean

#Region "Web Data"
    Private Sub BackgroundWorker_DataWeb_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker_DataWeb.ProgressChanged
        BProgBar_Web.Value = e.ProgressPercentage
        BProgBar_Web.Refresh()
    End Sub

    ''' <summary>
    ''' This runs on the UI thread. It clears the send flag and records the time of the send.
    ''' </summary>
    Private Sub BackgroundWorker_DataWeb_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_DataWeb.RunWorkerCompleted
        BProgBar_Web.Value = 0
        BProgBar_Web.Visible = False
        TSendData = False
        LastSendData = Now
        Refresh_Bouton_Personnel()
    End Sub
#End Region

#Region "Barcode"
    Private Sub BarcodeSet()
        If Params.ActiveBarcode Then
            TextBox_Barcode.Text = String.Empty
            TextBox_Barcode.Focus()
        End If
    End Sub

    Private Sub TextBox_Barcode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Barcode.KeyPress
        ' The scanner ends each badge with Enter. Marking it handled keeps Enter out of the box.
        If e.KeyChar = Chr(13) Then
            e.Handled = True

            Dim IDU As Integer = FindUserBarcode(TextBox_Barcode.Text)
            If IDU > 0 Then
                ' Fields come back joined by ';' in the requested order, so indexes 0 to 2 are
                ' Name, Statuts and IDPoint.
                Dim Selected_User = Split(SelectRecord("Personnels", "ID", IDU, "=", "Name;Statuts;IDPoint", "*", "", "", "=", "", "", "", "", ""), ";")
                Dim UserTxt = Selected_User(0)
                ' An empty or non-numeric status is read as 0, so the badge then clocks in.
                Dim UserStatut As Integer = CInt(Val(Selected_User(1)))
                Dim UserPoint As String = Val(Selected_User(2))

                ' 0 is not clocked in, 1 is working and 2 is on break. Any other status changes
                ' nothing.
                If UserStatut = 0 OrElse UserStatut = 1 Then
                    Select Case UserStatut
                        Case 0 'Pas encore pointer
                            ' The new row's ID is saved on the person so the clock-out can close
                            ' that same row.
                            Dim IDPoint = InsertRecordID("Pointages", "IDUtilisateur", IDU, "Debut", DateToDB(Now, True), "Type", 1, "Etat", True)
                            UpdateRecord("Personnels", IDU, "IDPoint", IDPoint, "IDPause", -1, "DebPointage", Lang.Debut_Travail & " : " & Now.ToShortTimeString, "DebPause", String.Empty, "Statuts", 1)
                        Case 1 'Déja pointer
                            Dim DateNow As Date = Now
                            Dim TDate As String = DateToDB(Now, True)
                            Dim DesignationTxt As String = String.Empty
                            ' 1 makes the comment optional and 2 makes it required. Any other
                            ' value stores an empty Designation.
                            Select Case Params.ActiveComment
                                Case 1 'Optionnel
                                    FrmDialog.Type = 0
                                    FrmDialog.Texte = Lang.CommentQuestion
                                    FrmDialog.ShowDialog()
                                    If FrmDialog.DialogResult = DialogResult.OK Then
                                        'Open The KB
                                        FrmClavierTexte.TexteClav = ""
                                        FrmClavierTexte.Text = Lang.PointageComment
                                        FrmClavierTexte.TypeClav = False
                                        FrmClavierTexte.ShowDialog()
                                        If FrmClavierTexte.DialogResult = DialogResult.OK Then
                                            DesignationTxt = FrmClavierTexte.TexteClav
                                        End If
                                        FrmClavierTexte.Dispose()
                                    End If
                                    FrmDialog.Dispose()
                                Case 2 'Obligatoire
                                    ' Required mode: the keyboard reopens until non-empty text is
                                    ' confirmed, and cancelling only shows the warning and loops
                                    ' again.
                                    Do Until DesignationTxt <> String.Empty
                                        'Open The KB
                                        FrmClavierTexte.TexteClav = ""
                                        FrmClavierTexte.Text = Lang.PointageComment
                                        FrmClavierTexte.TypeClav = False
                                        FrmClavierTexte.ShowDialog()
                                        If FrmClavierTexte.DialogResult = DialogResult.OK AndAlso FrmClavierTexte.TexteClav <> String.Empty Then
                                            DesignationTxt = FrmClavierTexte.TexteClav
                                        Else
                                            FrmClavierTexte.Dispose()
                                            FrmDialog.Type = 2
                                            FrmDialog.Texte = Lang.CommentQuestionRequis
                                            FrmDialog.ShowDialog()
                                            FrmDialog.Dispose()
                                        End If
                                        If FrmClavierTexte.DialogResult = DialogResult.Cancel Then
                                            FrmClavierTexte.Dispose()
                                            FrmDialog.Type = 2
                                            FrmDialog.Texte = Lang.CommentQuestionRequis
                                            FrmDialog.ShowDialog()
                                            FrmDialog.Dispose()
                                        End If
                                    Loop
                                    FrmClavierTexte.Dispose()
                            End Select

                            ' This closes the row opened at clock-in by setting its end and
                            ' clearing Etat.
                            UpdateRecord("Pointages", UserPoint, "Fin", TDate, "Etat", False, "Type", 1, "Designation", DesignationTxt)

                            ' The person goes back to 0 with no shift or break. UserPoint was read
                            ' earlier, so the calendar lookup below still finds the row.
                            UpdateRecord("Personnels", IDU, "Statuts", 0, "IDPoint", -1, "IDPause", -1, "DebPause", String.Empty, "DebPointage", String.Empty)

                            If Networks.ActiveGoogle Then
                                ' The calendar entry runs from the stored start to the moment of
                                ' the scan.
                                UpdateCalendar(UserTxt, 1, CDate(SelectRecord("Pointages", "ID", UserPoint, "=", "Debut", "*", "", "", "=", "", "", "", "", "")), DateNow)
                            End If
                    End Select


                    Refresh_Bouton_Personnel()
                ElseIf UserStatut = 2 Then

                    ' While on break, a scan records nothing and only shows the warning.
                    FrmDialog.Texte = Lang.WarningBreakBarcode
                    FrmDialog.Type = 2
                    FrmDialog.ShowDialog()
                    FrmDialog.Dispose()

                End If
            End If

            ' The box is cleared and refocused even for an unknown badge, so the next scan starts
            ' empty.
            TextBox_Barcode.Text = String.Empty
            TextBox_Barcode.Focus()

        End If
    End Sub

    Private Sub TextBox_Barcode_GotFocus(sender As Object, e As EventArgs) Handles TextBox_Barcode.GotFocus
        ' The caret is recreated each time the box gains focus, so it must be hidden again on
        ' every focus.
        HideCaret(Me.TextBox_Barcode.Handle)
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds every tile. A non-empty TService limits the tiles to that service, and status 99 is
    ''' never shown.
    ''' </summary>
    Private Sub Aff_Bouton_Personnel(Optional TService As String = "") 'Affiche les boutons
        Panel_Personnel.Controls.Clear()
        Dim Xc As Integer = 0
        Dim Yc As Integer = 0

        Using sql As New SQLiteConnection
            sql.ConnectionString = "Data Source=" & DataDB
            sql.Open()
            Dim req As String = "SELECT * FROM Personnels WHERE Statuts<>99 "
            If TService <> String.Empty Then
                req = req & "AND Service=@TService "
            End If
            req = req & "ORDER BY Name"

            Using sqlcmd As New SQLiteCommand(req, sql)
                If TService <> String.Empty Then
                    sqlcmd.Parameters.AddWithValue("@TService", TService)
                End If
                Using Reader_Personnel As SQLiteDataReader = sqlcmd.ExecuteReader
                    While Reader_Personnel.Read
                        If Reader_Personnel.HasRows Then

                            ' Columns are the panel width divided by 220 (214 tile plus 6 gap),
                            ' rounded down; a 1000-wide panel gives 4 columns, so the fifth tile
                            ' wraps to Top 150. A panel narrower than 220 gives 0 columns, and
                            ' each tile then gets its own row, starting at Top 150.
                            If Xc = Int(Panel_Personnel.Width / 220) Then
                                Yc += 1
                                Xc = 0
                            End If
                            Dim NewBPointage As New BPointage
                            With NewBPointage
                                .Font = New System.Drawing.Font("Segoe UI Light", 14.0!, System.Drawing.FontStyle.Regular)
                                .Left = Xc * 220
                                .Top = Yc * 150
                                .Width = 214
                                .Height = 144
                                .Visible = True

                                If Reader_Personnel("Type") = 0 Then
                                    .Cadre = False
                                Else
                                    .Cadre = True
                                End If

                                If Reader_Personnel("Picture") IsNot DBNull.Value Then
                                    .ImageBouton = ByteArrayToImage(Convert.FromBase64String(Reader_Personnel("Picture").ToString))
                                Else
                                    ' Built-in image used when the person has no picture.
                                    .ImageBouton = ByteArrayToImage(Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAEAAAABACAYAAACqaXHeAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAJcEhZcwAADsMAAA7DAcdvqGQAAAN6SURBVHhe7dtZqE1RHMfxa56njKFEChkelCHlgUSRIUmUkpI8EZEpChkeDE+SkjEi45s5GQpFkSnKmJkoM5m+vwdv/7T32ets/3Xv/tXn8d6z1jp7WMP/VBQpUiTPNEdPDMIojMNYDMdAdEEDVLq0QH/MwV5cw2t8xUc8wUVsxlR0R2NEn2rohdW4jjf4gt+GX/iElziHmWiPaFMbY3AYr2B1+l8eYCN05USXhtC9fRZW55LSFbELfVEdUaQGhuIMrE6lpUHYia6IIt2wFT9hdagU77AQLeE+s6GHndWRLG5hBNxGT/xO0EPP6kAIK6G5hMvUwSTchNX4EI5AEyaXaYq10P1qNT6Ee5gGl2mFQ9CExmp8CJpELYfLtEHW934SG+AybXEFVqND2gKXaQctcqxGh7QNLqMBuAqr0SEVAwCXKQYAVX4A8ngIbofLVPkrQPOAS7AaHdImuExrHIPV6FB+YA1cRstU7dx8h9X4EN5iAVymEZbgGazGh6CH7AS4TE0MwQVYjQ9hB7Tl5jZNoEZajc9Kt9YsaOPFdXSJ3obViSyOog/cRztDi6AjL6sjpdBO0Hi4//b/pjd2Q4OQZYdIf6tzw6XQazaa6FhMg6DDTr26rM4l8RDaAtMsM8poEC7D6lwSOhbrgGijV2OW2aHbDdCkUbHDCVidS2IVoo5OiU/C6lwSqiuIOvVRpa8AvQ2Ow+pcEisQbbQ6HAmVxlidS+IAVC9UC1FEJ8S671XtNRfaIdIa3upcEh9wEKOhiVBduI7e+8ugI7LnsDqVlirJ7mI/psPdvEDf+DCo41qwvIDVkRDuYB/mQ7WG/3Vt0BG6NDVPPw19U1ajy+E9NNjaHRqMXIsmmkFFCuugubrVwDxpqq0CTD0s66Gs0aJED7cb0APKalDetGJUUcYpaMlctgrTftCW9GNYDfFAhVSLodszWLSgGYA9+Azrgz15Ck2hOyNIekAFzt9gfaBHehNpFpm5rlCTDz3lVa1pfZBn9zEZWo+UnIl4BOsDYnAempyVFBU9qSDJ+sexUFWZZo8l/QhDv+LQCFr/OBZ6ReqcQs+xVNGiZh7KOa3Ni47TNGNNFdXmr0c5Dzrzoh9rTEGqqOZflRjWP4yNyvZnIFU0AOU+68+TXuWpoltAzwDV/lYG+nle6ugq0DS4Mojm90ZFihTJMxUVfwBoR+kIuxzZuwAAAABJRU5ErkJggg=="))
                                End If

                                ' This only ever sets the flag on. A person with no fingerprint
                                ' keeps the control's own value.
                                If Params.ActiveFingerprint AndAlso Reader_Personnel("Fingerprint") IsNot DBNull.Value Then
                                    .Fingerprint = True
                                End If


                                ' 1 marks a web account. Later, at the per-tile pass, the UserWeb
                                ' entry replaces it with its own status plus one.
                                If Params.ActiveWebPoint Then
                                    If Reader_Personnel("WebPoint") IsNot DBNull.Value Then
                                        If CBool(Reader_Personnel("WebPoint").ToString) Then
                                            .StatutWeb = 1
                                        End If
                                    Else
                                        .StatutWeb = 0
                                    End If
                                Else
                                    .StatutWeb = 0
                                End If

                                ' The status picks the colour and the second line. A value outside
                                ' 0 to 2 keeps the default look.
                                .Statut = CInt(Reader_Personnel("Statuts"))


                                Select Case .Statut
                                    Case 0
                                        .BackColor = ColorPointageNoWork
                                    Case 1
                                        .BackColor = ColorPointageWork
                                        .Text2 = Reader_Personnel("DebPointage").ToString
                                    Case 2
                                        .BackColor = ColorPointagePause
                                        .Text2 = Reader_Personnel("DebPause").ToString
                                End Select

                                .Tag = Reader_Personnel("ID")
                                .Text1 = CStr(Reader_Personnel("Name"))
                                ' IDPoint and IDPause must hold a number; -1 means no open shift
                                ' or break.
                                .IdPointage = CInt(Reader_Personnel("IDPoint"))
                                .IdPause = CInt(Reader_Personnel("IDPause"))

                                .Region = ClassShape.RoundedRegion(.Size, 10, ClassShape.Corner.None)

                                Panel_Personnel.Controls.Add(CType(NewBPointage, Control))
                                AddHandler .Click, AddressOf Bouttons_Perso_Click
                            End With


                            Xc += 1
                        End If
                    End While
                End Using
            End Using
        End Using

        ' Every control here is a BPointage because the panel was cleared before filling.
        For Each Item As BPointage In Panel_Personnel.Controls
            Item.Pause = CountTypePointage(Item.Tag, 2)
            Item.Repas = CountTypePointage(Item.Tag, 3)
            Item.StatutImage = TestStatutUser(Item.Tag)
            If Item.Cadre Then Item.CadreStatut = CountTypePointage(Item.Tag, 1)

            ' This stamp is set only when at least one tile exists.
            LastrefreshUser = Now

            If Item.StatutWeb > 0 Then 'Si compte web validé ou refusé ou en cours de valitation
                For u As Integer = 0 To UserWeb.Count - 1
                    ' Adding one keeps 0 meaning no web account.
                    If UserWeb.Item(u).ID = Item.Tag Then Item.StatutWeb = UserWeb.Item(u).Statut + 1
                Next
            End If

        Next

        Panel_Personnel.Refresh()
        ' Focus returns to the barcode box after the rebuild.
        BarcodeSet()
    End Sub

End Class
End Namespace
