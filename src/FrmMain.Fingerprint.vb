' When the reader captures a fingerprint, the handler looks it up in the fingerprint cache and, on
' a match, reads the staff row from Personnels, shows the clocking dialog and records the chosen
' action in Pointages and Personnels. Personnels keeps the open work and pause rows in IDPoint and
' IDPause, with -1 meaning none. Starting work or a pause stores the new Pointages ID there, and
' stopping closes that row and resets the ID. Calendar sync mirrors closed periods when
' Networks.ActiveGoogle is on.
Imports MeteoControl.ForecastIO
Imports MeteoControl.ForecastIO.Common
Imports BelbeFen.ModMessagerie

Namespace BelbeFen
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Sub ZKFPrint_OnCapture(sender As Object, e As AxZKFPEngXControl.IZKFPEngXEvents_OnCaptureEvent)
        ' Score and ProcessedNum go to the identification call; neither is read afterwards in this
        ' handler.
        Dim ProcessedNum As Integer = 1
        Dim score As Integer = 1
        Dim IDUser As Integer = 1
        ' IDUser is the staff ID matched in the fingerprint cache and is used as the Personnels key
        ' below; -1 means no match.
        IDUser = ZkFinger.IdentificationInFPCacheDB(ZkMenoire, e.aTemplate, score, ProcessedNum)

        ' Any ID other than -1 is a match; otherwise the sensor only gets code 12 below.
        If IDUser <> -1 Then
            ZkFinger.ControlSensor(11, 1)
            e.aTemplate = Nothing
            UseLogiciel = Now

            ' NotRegist only shows a notice; clocking still goes on after it is closed.
            If NotRegist = True Then
                FrmDialog.Type = EcDialog.Information
                FrmDialog.Texte = Lang.Registration1
                FrmDialog.ShowDialog()
                FrmDialog.Dispose()
            End If

            ' The ten fields come back joined by ';', so each index of U follows the field list
            ' order, e.g. U(6) is IDPoint and U(9) is WebPoint.
            Dim U() As String = Split(SelectRecord("Personnels", "ID", IDUser, "=", "Name;Statuts;Pass;DebPause;DebPointage;DebutPoint;IDPoint;IDPause;Type;WebPoint", "*"), ";")


            Dim Nom_Pers As String = U(0)
            Dim Statut_User As Integer = Val(U(1))
            Dim mdp As String = U(2)
            Dim debut_pause As String = U(3)
            Dim date_pointage As String = U(4)

            If U(5) IsNot String.Empty Then
                Temp_Time = CDate(U(5))
            End If

            Dim cadre As Boolean = False
            ' The -1 values written by the stop branch below mark "no open row" here.
            Dim IDPoint As Integer = U(6)
            Dim IDPause As Integer = U(7)

            ' A Type of 1 sets cadre, which makes a start of work a fixed-length closed row
            ' instead of an open one.
            If U(8) = 1 Then
                cadre = True
            End If

            ' Users flagged WebPoint are turned away here when Params.ActiveWebPointUser is False,
            ' before the clocking dialog opens.
            If U(9) = "True" Then
                If Params.ActiveWebPointUser = False Then
                    FrmDialog.Type = EcDialog.Information
                    FrmDialog.Texte = Lang.NoPointageWeb
                    FrmDialog.ShowDialog()
                    FrmDialog.Dispose()
                    Exit Sub
                End If
            End If

            ' The counts of Repas and Travail clockings are passed along with the current status
            ' so the dialog can choose which actions to offer.
            FrmPointage.Nom = Nom_Pers
            FrmPointage.Type = Statut_User
            FrmPointage.Perso = IDUser
            FrmPointage.Repas = CountTypePointage(IDUser, EcStatut.Repas)
            FrmPointage.Cadre = cadre
            FrmPointage.CadreStatut = CountTypePointage(IDUser, EcStatut.Travail)
            FrmPointage.ShowDialog()
            ' The chosen action is read back from Type before Dispose.
            Dim TypeDoing As Integer = FrmPointage.Type
            FrmPointage.Dispose()
            ' 4 leaves without writing, 0 stops, 1 starts work, 2 starts a pause, and 3 records a
            ' meal.
            Select Case TypeDoing
                ' Exit Sub skips the refresh at the end, so this case refreshes the buttons
                ' itself.
                Case Is = 4
                    Refresh_Bouton_Personnel()
                    LastrefreshUser = Now
                    Exit Sub
                Case Is = 0
                    'Arret
                    If IDPoint <> -1 Then
                        'Pointage existant
                        If IDPause <> -1 Then
                            ' With an open pause, stopping closes only the pause. The user goes
                            ' back to Statuts 1 with IDPoint kept, so the next stop closes the
                            ' work row.
                            UpdateRecord("Pointages", IDPause, "Fin", DateToDB(Now), "Etat", False, "Type", Statut_User, "Designation", "")
                            UpdateRecord("Personnels", IDUser, "Statuts", 1, "IDPause", -1, "DebPause", String.Empty, "Web", String.Empty)
                            If Networks.ActiveGoogle = True Then
                                ' The calendar entry runs from the pause's stored Debut to now.
                                UpdateCalendar(Nom_Pers, Statut_User, CDate(SelectRecord("Pointages", "ID", IDPause, "=", "Debut", "*")), Now)
                            End If

                        Else

                            ' The end time is taken before any comment dialog, so time spent
                            ' typing is not counted in the work row.
                            Dim StartDateNew As Date = Now
                            Dim EndDateNew As String = DateToDB(Now)
                            Dim Comments As String = String.Empty
                            ' Mode 1 asks first and makes the comment optional. Mode 2 makes it
                            ' required. Any other value records an empty Designation.
                            Select Case Params.ActiveComment
                                Case 1
                                    FrmDialog.Type = EcDialog.Question
                                    FrmDialog.Texte = Lang.CommentQuestion
                                    FrmDialog.ShowDialog()
                                    If FrmDialog.DialogResult = Windows.Forms.DialogResult.OK Then
                                        FrmClavierTexte.TexteClav = ""
                                        FrmClavierTexte.Text = Lang.PointageComment
                                        FrmClavierTexte.TypeClav = False
                                        FrmClavierTexte.ShowDialog()
                                        If FrmClavierTexte.DialogResult = Windows.Forms.DialogResult.OK Then
                                            Comments = FrmClavierTexte.TexteClav
                                        End If
                                        FrmClavierTexte.Dispose()
                                    End If
                                    FrmDialog.Dispose()
                                Case 2
                                    Do
                                        FrmClavierTexte.TexteClav = ""
                                        FrmClavierTexte.Text = Lang.PointageComment
                                        FrmClavierTexte.TypeClav = False
                                        FrmClavierTexte.ShowDialog()
                                        ' Cancel or empty text shows the required-comment error
                                        ' and prompts again, so mode 2 only leaves the loop with
                                        ' text.
                                        If FrmClavierTexte.DialogResult = Windows.Forms.DialogResult.OK AndAlso FrmClavierTexte.TexteClav IsNot String.Empty Then
                                            Comments = FrmClavierTexte.TexteClav
                                        Else
                                            FrmClavierTexte.Dispose()
                                            FrmDialog.Type = EcDialog.Erreur
                                            FrmDialog.Texte = Lang.CommentQuestionRequis
                                            FrmDialog.ShowDialog()
                                            FrmDialog.Dispose()
                                            Continue Do
                                        End If

                                        If FrmClavierTexte.DialogResult = Windows.Forms.DialogResult.Cancel Then
                                            FrmClavierTexte.Dispose()
                                            FrmDialog.Type = EcDialog.Erreur
                                            FrmDialog.Texte = Lang.CommentQuestionRequis
                                            FrmDialog.ShowDialog()
                                            FrmDialog.Dispose()
                                            Continue Do
                                        End If
                                        Exit Do
                                    Loop
                                    FrmClavierTexte.Dispose()
                            End Select
                            ' Closing the work row also resets Statuts to 0 and clears both IDs
                            ' and the display texts in Personnels.
                            UpdateRecord("Pointages", IDPoint, "Fin", EndDateNew, "Etat", False, "Type", Statut_User, "Designation", Comments)
                            UpdateRecord("Personnels", IDUser, "Statuts", 0, "IDPoint", -1, "IDPause", -1, "DebPause", String.Empty, "DebPointage", String.Empty, "Web", String.Empty)
                            If Networks.ActiveGoogle = True Then
                                UpdateCalendar(Nom_Pers, Statut_User, CDate(SelectRecord("Pointages", "ID", IDPoint, "=", "Debut", "*")), StartDateNew)
                            End If
                        End If
                    Else
                        ' A stop with no open work row is shown as an error and logged with all
                        ' three IDs. The handler then exits without writing anything.
                        FrmDialog.Type = EcDialog.Erreur
                        FrmDialog.Texte = Lang.Erreur_Pointage & vbCrLf & Nom_Pers & vbCrLf & vbCrLf & Lang.Contact_Tech
                        FrmDialog.ShowDialog()
                        FrmDialog.Dispose()
                        Log_Write(Lang.Erreur_Pointage & vbCrLf & Nom_Pers & vbCrLf & "ID Personnel : " & IDUser & vbCrLf & "ID Pointage : " & IDPoint & vbCrLf & "ID Pause : " & IDPause)
                        Exit Sub
                    End If
                Case Is = 1, 2
                    If cadre = False Then
                        ' The new row is open (Etat True, no Fin). Its ID is kept in Personnels so
                        ' a later stop can close it.
                        Dim NewID As Integer = InsertRecordID("Pointages", "IDUtilisateur", IDUser, "Debut", DateToDB(Now), "Type", TypeDoing, "Etat", True)
                        Select Case TypeDoing
                            Case Is = 1
                                ' Starting work clears IDPause and sets Statuts 1.
                                UpdateRecord("Personnels", IDUser, "IDPoint", NewID, "IDPause", -1, "DebPointage", Lang.Debut_Travail & " : " & Now.ToShortTimeString, "DebPause", String.Empty, "Statuts", 1, "Web", String.Empty)
                            Case Is = 2
                                ' A pause keeps IDPoint and sets Statuts 2.
                                UpdateRecord("Personnels", IDUser, "IDPause", NewID, "DebPause", Lang.Debut_Pause & " : " & Now.ToShortTimeString, "Statuts", 2, "Web", String.Empty)
                        End Select
                    Else
                        ' For cadre, action 1 and action 2 both insert a closed Type 1 row. Its
                        ' Fin is now plus the hour and minute parts of ExecutiveStaffHours, e.g.
                        ' 7:30 at 08:00 gives 15:30. Personnels is left unchanged.
                        InsertRecord("Pointages", "IDUtilisateur", IDUser, "Debut", DateToDB(Now), "Fin", DateToDB(Now.AddHours(Params.ExecutiveStaffHours.Hour).AddMinutes(Params.ExecutiveStaffHours.Minute)), "Type", 1, "Etat", False)
                        If Networks.ActiveGoogle = True Then UpdateCalendar(Nom_Pers, EcStatut.Travail, Now, Now.AddHours(Params.ExecutiveStaffHours.Hour).AddMinutes(Params.ExecutiveStaffHours.Minute))
                    End If
                Case Is = 3
                    ' A meal is stored as an already closed row Duree_Repas minutes long, e.g. 45
                    ' at 12:00 ends at 12:45, without changing Personnels.
                    InsertRecord("Pointages", "IDUtilisateur", IDUser, "Debut", DateToDB(Now), "Fin", DateToDB(Now.AddMinutes(Params.Duree_Repas)), "Type", 3, "Etat", False)
                    If Networks.ActiveGoogle = True Then UpdateCalendar(Nom_Pers, EcStatut.Repas, Now, Now.AddMinutes(Params.Duree_Repas))
            End Select
            ' The buttons are refreshed after every recorded stop, start or meal. Error and cancel
            ' paths exit earlier and skip this.
            Refresh_Bouton_Personnel()
        Else
            ZkFinger.ControlSensor(12, 1)
        End If
    End Sub

End Class
End Namespace
