''' <summary>Clocking by staff tile, barcode badge, fingerprint reader; service buttons; Google Calendar.</summary>
Public Class ClockingTests

    ''' <summary>A first start on the demo database.</summary>
    Private Shared Function StartDemo() As FrmMain
        ' The first-run form and the dialog are answered before StartMain because both open while
        ' the main form starts. StartMain gets 4 here and 16 in the services test, where twelve
        ' staff are added to the demo set, so the number follows the count of staff tiles
        ' expected.
        AnswerOk("FrmFirtsRun")
        AnswerOk("FrmDialog")
        Return StartTests.StartMain(4)
    End Function

    ''' <summary>The shipped demo database on a set-up install, changed by the SQL given, before the program starts.</summary>
    Private Shared Sub DemoDatabaseBeforeStart(ParamArray sql() As String)
        ' This must run before the program starts so that the changed rows are read at start. The
        ' fingerprint test depends on it because the reader's templates are taken from the
        ' database then.
        IO.File.Copy(Path.Combine(Application.StartupPath, "Other", "Base.db3"), DataDB)
        Params.VersionLogiciel = 1.84D
        For Each line As String In sql
            DbValue(line)
        Next
    End Sub

    Private Shared Function Tile(main As FrmMain, name As String) As BPointage
        ' First throws when no tile carries that name, so a missing staff member fails the test at
        ' once rather than clicking nothing.
        Return main.Panel_Personnel.Controls.Cast(Of BPointage).First(Function(b) b.Text1 = name)
    End Function

    ''' <summary>FrmPointage answers with the button picked; a button it does not offer closes it (nothing chosen).</summary>
    Private Shared Sub Choose(pick As Func(Of FrmPointage, Button))
        Answer("FrmPointage", Sub(f)
                                  Dim b As Button = pick(DirectCast(f, FrmPointage))
                                  ' A hidden button counts as not offered. The form is closed
                                  ' instead of clicking it, so the clock-in path ends with nothing
                                  ' chosen.
                                  If b.Visible Then b.PerformClick() Else f.Close()
                              End Sub)
    End Sub

    Private Shared Sub ClickTile(main As FrmMain, name As String, pick As Func(Of FrmPointage, Button))
        ' The answer is registered before the click so that it is in place when the tile opens
        ' FrmPointage.
        Choose(pick)
        Click(Tile(main, name))
    End Sub

    Private Shared Function Etat(id As Object) As String
        ' The cast makes the state compare as the text "True" or "False", which is what the
        ' asserts use.
        Return CStr(DbValue("SELECT CAST(Etat AS TEXT) FROM Pointages WHERE ID=@p0", id))
    End Function

    Private Shared Function Minutes(id As Object) As Long
        ' A julianday difference is in days, and 1440 turns it into minutes. For example, 8 h 15
        ' is 0.34375 days, which gives 495. CLng rounds to the nearest whole minute.
        Return CLng(DbValue("SELECT (julianday(Fin)-julianday(Debut))*1440 FROM Pointages WHERE ID=@p0", id))
    End Function

    Private Shared Function Rows() As Long
        Return CLng(DbValue("SELECT COUNT(*) FROM Pointages"))
    End Function

    Private Shared Function LastRow() As Long
        ' The newest record has the highest ID, so this is read right after a click to get the row
        ' that the click added.
        Return CLng(DbValue("SELECT MAX(ID) FROM Pointages"))
    End Function

    ''' <summary>Types a badge code into the hidden box and ends it with Enter, as the scanner does.</summary>
    Private Shared Sub Badge(main As FrmMain, code As String)
        main.TextBox_Barcode.Text = code
        ' OnKeyPress is protected, so it is called by reflection with character 13 (Enter). The
        ' form then handles the box as it would after a scanner typed the code and pressed Enter.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.TextBox_Barcode, {New KeyPressEventArgs(ChrW(13))})
    End Sub

    <Fact>
    Public Sub Tile_StartBreakBackEndBreakStop_RecordsAndTileFollow()
        RunUi(Sub()
                  NewDataFolder()
                  Dim main As FrmMain = StartDemo()

                  ' Statuts follows the tile: 1 while working, 2 on a break, 0 when not working.
                  ' IDPoint keeps the ID of the open work row.
                  ClickTile(main, "Alice Martin", Function(f) f.Button_Travail)
                  Dim work As Long = LastRow()
                  Assert.Equal("True", Etat(work))
                  Assert.Equal(1L, CLng(DbValue("SELECT Statuts FROM Personnels WHERE ID=1")))
                  Assert.Equal(work, CLng(DbValue("SELECT IDPoint FROM Personnels WHERE ID=1")))
                  Assert.Equal(ColorPointageWork, Tile(main, "Alice Martin").BackColor)
                  Assert.StartsWith(Lang.Debut_Travail, Tile(main, "Alice Martin").Text2)

                  ' A break adds its own row of Type 2 while the work row stays open.
                  ClickTile(main, "Alice Martin", Function(f) f.Button_Pause)
                  Dim break As Long = LastRow()
                  Assert.Equal(2L, CLng(DbValue("SELECT Type FROM Pointages WHERE ID=@p0", break)))
                  Assert.Equal("True", Etat(break))
                  Assert.Equal(ColorPointagePause, Tile(main, "Alice Martin").BackColor)
                  Assert.StartsWith(Lang.Debut_Pause, Tile(main, "Alice Martin").Text2)

                  ' Back: nothing is recorded.
                  Dim count As Long = Rows()
                  ' Back leaves both the rows and the status untouched, which stays 2 (on break).
                  ClickTile(main, "Alice Martin", Function(f) f.Button_Retour)
                  Assert.Equal(count, Rows())
                  Assert.Equal(2L, CLng(DbValue("SELECT Statuts FROM Personnels WHERE ID=1")))

                  ' End of break: the break closes, work goes on.
                  ClickTile(main, "Alice Martin", Function(f) f.Button_Arret)
                  ' Stopping while on a break closes only the break row, and the work row is still
                  ' open afterwards.
                  Assert.Equal("False", Etat(break))
                  Assert.NotNull(DbValue("SELECT Fin FROM Pointages WHERE ID=@p0", break))
                  Assert.Equal("True", Etat(work))
                  Assert.Equal(ColorPointageWork, Tile(main, "Alice Martin").BackColor)

                  ' The second stop closes the work row, clears the status and the tile text. It
                  ' adds no row, because closing updates the existing rows.
                  ClickTile(main, "Alice Martin", Function(f) f.Button_Arret)
                  Assert.Equal("False", Etat(work))
                  Assert.NotNull(DbValue("SELECT Fin FROM Pointages WHERE ID=@p0", work))
                  Assert.Equal(0L, CLng(DbValue("SELECT Statuts FROM Personnels WHERE ID=1")))
                  Assert.Equal(ColorPointageNoWork, Tile(main, "Alice Martin").BackColor)
                  Assert.Equal("", Tile(main, "Alice Martin").Text2)
                  Assert.Equal(count, Rows())
              End Sub)
    End Sub

    <Fact>
    Public Sub Tile_Password_EmptyOrWrongRecordsNothing_RightOneClocks()
        RunUi(Sub()
                  NewDataFolder()
                  Dim main As FrmMain = StartDemo()
                  ' The setting is turned on after start and the password is stored encrypted. The
                  ' login is asked each time the tile is clicked.
                  Params.ActivePassword = True
                  DbValue("UPDATE Personnels SET Pass=@p0 WHERE ID=1", Encrypt("1234", ""))
                  Dim shown As Integer = 0
                  ' Counts how often FrmPointage opens. An empty or wrong password must stop
                  ' before it is shown.
                  Choose(Function(f)
                             shown += 1
                             Return f.Button_Travail
                         End Function)
                  Dim count As Long = Rows()

                  For Each entry As String In {"", "9999", "1234"}
                      ' The login answer is registered again on each pass so that every click gets
                      ' the next entry.
                      Answer("FrmLogin", Sub(f)
                                             Dim login As FrmLogin = DirectCast(f, FrmLogin)
                                             login.TextBox_Pass.Text = entry
                                             login.Button_OK.PerformClick()
                                         End Sub)
                      Click(Tile(main, "Alice Martin"))
                      If entry <> "1234" Then
                          Assert.Equal(0, shown)
                          Assert.Equal(count, Rows())
                      End If
                  Next
                  ' Only the right password reached FrmPointage, and it added a single record and
                  ' set the status to working.
                  Assert.Equal(1, shown)
                  Assert.Equal(count + 1, Rows())
                  Assert.Equal(1L, CLng(DbValue("SELECT Statuts FROM Personnels WHERE ID=1")))
              End Sub)
    End Sub

    <Fact>
    Public Sub Tile_CommentOnClockOut_LandsInDesignation_RequiredOneAsksAgainWhenEmpty()
        RunUi(Sub()
                  NewDataFolder()
                  Dim main As FrmMain = StartDemo()
                  ClickTile(main, "Alice Martin", Function(f) f.Button_Travail)
                  ClickTile(main, "Bernard Petit", Function(f) f.Button_Travail)
                  ' Each IDPoint is read after clocking in, which gives the work row that the
                  ' later clock-out must close.
                  Dim alice As Object = DbValue("SELECT IDPoint FROM Personnels WHERE ID=1")
                  Dim bernard As Object = DbValue("SELECT IDPoint FROM Personnels WHERE ID=2")
                  Dim typed As New List(Of String)
                  Dim warnings As New List(Of String)
                  ' Every dialog text is collected and the dialog is answered OK, so a refusal can
                  ' be checked later.
                  Answer("FrmDialog", Sub(f)
                                          warnings.Add(DirectCast(f, FrmDialog).Texte)
                                          f.DialogResult = DialogResult.OK
                                      End Sub)
                  ' Alice gets the first entry. Bernard gets the empty one, which is refused, and
                  ' then "livraison". The empty queue checked at the end shows the keyboard opened
                  ' exactly three times.
                  Dim entries As New Queue(Of String)({"chantier nord", "", "livraison"})
                  Answer("FrmClavierTexte", Sub(f)
                                                Dim keyboard As FrmClavierTexte = DirectCast(f, FrmClavierTexte)
                                                keyboard.TextBox_Texte.Text = entries.Dequeue()
                                                keyboard.Button_OK.PerformClick()
                                            End Sub)

                  ' 1: optional, asked first.
                  Params.ActiveComment = 1
                  ClickTile(main, "Alice Martin", Function(f) f.Button_Arret)
                  ' The typed comment is written to the Designation of the work row that was
                  ' closed.
                  Assert.Equal("chantier nord", DbValue("SELECT Designation FROM Pointages WHERE ID=@p0", alice))

                  ' 2: required; an empty comment is refused and the keyboard opens again.
                  Params.ActiveComment = 2
                  warnings.Clear()
                  ClickTile(main, "Bernard Petit", Function(f) f.Button_Arret)
                  Assert.Equal("livraison", DbValue("SELECT Designation FROM Pointages WHERE ID=@p0", bernard))
                  Assert.Contains(Lang.CommentQuestionRequis, warnings)
                  Assert.Empty(entries)
              End Sub)
    End Sub

    <Fact>
    Public Sub Tile_ExecutiveStaffAndMeal_GiveOneClosedRecordOfTheSetLength()
        RunUi(Sub()
                  NewDataFolder()
                  ' Only the hours and minutes added to DateOrigine matter here. 8 × 60 + 15 gives
                  ' the 495 minutes checked below.
                  Params.Duree_Repas = 45
                  Params.ExecutiveStaffHours = DateOrigine.AddHours(8).AddMinutes(15)
                  Dim main As FrmMain = StartDemo()
                  ' Setting Type 1 after start is enough, so the type is read when the tile is
                  ' clicked.
                  DbValue("UPDATE Personnels SET Type=1 WHERE ID=4")

                  ClickTile(main, "David Moreau", Function(f) f.Button_Travail)
                  Dim day As Long = LastRow()
                  ' For this staff member, starting work writes a row that is already closed, of
                  ' the set length, and the status stays 0.
                  Assert.Equal("False", Etat(day))
                  Assert.Equal(495L, Minutes(day))
                  Assert.Equal(0L, CLng(DbValue("SELECT Statuts FROM Personnels WHERE ID=4")))

                  ClickTile(main, "Alice Martin", Function(f) f.Button_Travail)
                  ' The meal is recorded as a closed row of Type 3 lasting Duree_Repas (45
                  ' minutes). The status stays 1, so work goes on.
                  ClickTile(main, "Alice Martin", Function(f) f.Button_Repas)
                  Dim meal As Long = LastRow()
                  Assert.Equal(3L, CLng(DbValue("SELECT Type FROM Pointages WHERE ID=@p0", meal)))
                  Assert.Equal("False", Etat(meal))
                  Assert.Equal(45L, Minutes(meal))
                  Assert.Equal(1L, CLng(DbValue("SELECT Statuts FROM Personnels WHERE ID=1")))
              End Sub)
    End Sub

    <Fact>
    Public Sub Badge_ClocksInThenOut_UnknownCodeNothing_OnBreakWarns()
        RunUi(Sub()
                  NewDataFolder()
                  ' Barcode reading is switched on before start.
                  Params.ActiveBarcode = True
                  Dim main As FrmMain = StartDemo()
                  Dim warnings As New List(Of String)
                  Answer("FrmDialog", Sub(f)
                                          warnings.Add(DirectCast(f, FrmDialog).Texte)
                                          f.DialogResult = DialogResult.OK
                                      End Sub)
                  Dim count As Long = Rows()

                  ' Code 1001 belongs to staff 1 (Alice). The box is emptied after each read,
                  ' ready for the next scan.
                  Badge(main, "1001")
                  Dim work As Long = LastRow()
                  Assert.Equal(count + 1, Rows())
                  Assert.Equal(1L, CLng(DbValue("SELECT IDUtilisateur FROM Pointages WHERE ID=@p0", work)))
                  Assert.Equal("True", Etat(work))
                  Assert.Equal(ColorPointageWork, Tile(main, "Alice Martin").BackColor)
                  Assert.Equal("", main.TextBox_Barcode.Text)

                  ' The same badge a second time clocks the staff member out.
                  Badge(main, "1001")
                  Assert.Equal("False", Etat(work))
                  Assert.NotNull(DbValue("SELECT Fin FROM Pointages WHERE ID=@p0", work))
                  Assert.Equal(0L, CLng(DbValue("SELECT Statuts FROM Personnels WHERE ID=1")))
                  Assert.Equal(ColorPointageNoWork, Tile(main, "Alice Martin").BackColor)

                  ' An unknown code adds no row and shows no dialog.
                  Badge(main, "9999")
                  Assert.Equal(count + 1, Rows())
                  Assert.Empty(warnings)

                  ' The break status is set straight in the database. A badge read during a break
                  ' only warns once, and leaves the status and the rows as they were.
                  DbValue("UPDATE Personnels SET Statuts=2 WHERE ID=2")
                  Badge(main, "1002")
                  Assert.Equal({Lang.WarningBreakBarcode}, warnings)
                  Assert.Equal(count + 1, Rows())
                  Assert.Equal(2L, CLng(DbValue("SELECT Statuts FROM Personnels WHERE ID=2")))
              End Sub)
    End Sub

    <Fact>
    Public Sub Fingerprint_StartedByTheStart_EnrolledCaptureClocks_UnknownNothing()
        RunUi(Sub()
                  NewDataFolder()
                  ' The stub reader matches a capture by string equality, so "TPL-BERNARD"
                  ' identifies staff 2 once the program has loaded the templates at start.
                  DemoDatabaseBeforeStart("UPDATE Personnels SET Fingerprint='TPL-BERNARD' WHERE ID=2")
                  Params.ActiveFingerprint = True
                  AnswerOk("FrmFirtsRun")
                  AnswerOk("FrmDialog")
                  Dim main As FrmMain = StartTests.StartMain(4)
                  ' Single fails unless the main form holds exactly one reader control.
                  Dim reader As AxZKFPEngX = main.Controls.OfType(Of AxZKFPEngX)().Single()
                  Dim named As New List(Of String)
                  Choose(Function(f)
                             named.Add(f.Nom)
                             Return f.Button_Travail
                         End Function)
                  Dim count As Long = Rows()

                  ' The stub raises OnCapture only after BeginCapture, so a capture that clocks
                  ' anyone shows that the start began capturing. An unknown template matches no
                  ' ID, and FrmPointage never opens.
                  reader.CaptureTemplate("TPL-UNKNOWN")
                  Assert.Empty(named)
                  Assert.Equal(count, Rows())

                  reader.CaptureTemplate("TPL-BERNARD")
                  Assert.Equal({"Bernard Petit"}, named)
                  Assert.Equal(count + 1, Rows())
                  Assert.Equal(2L, CLng(DbValue("SELECT IDUtilisateur FROM Pointages WHERE ID=@p0", LastRow())))
                  Assert.Equal("True", Etat(LastRow()))
                  Assert.Equal(ColorPointageWork, Tile(main, "Bernard Petit").BackColor)
              End Sub)
    End Sub

    <Fact>
    Public Sub Services_ButtonsFilterTheBoard_PlusPagesToTheNextServices()
        RunUi(Sub()
                  NewDataFolder()
                  Dim more As New List(Of String)
                  ' Adds twelve staff, each in its own service. The "00" format makes "Service 01"
                  ' to "Service 12" sort in number order.
                  For i As Integer = 1 To 12
                      more.Add("INSERT INTO Personnels (Name, Statuts, IDPoint, IDPause, Service, Type) VALUES ('Staff " & i & "', 0, -1, -1, 'Service " & i.ToString("00") & "', 0)")
                  Next
                  DemoDatabaseBeforeStart(more.ToArray())
                  Params.ActiveService = True
                  AnswerOk("FrmFirtsRun")
                  AnswerOk("FrmDialog")
                  ' 16 tiles: the 4 demo staff plus the 12 added.
                  Dim main As FrmMain = StartTests.StartMain(16)
                  Dim services As Func(Of List(Of String)) = Function() main.Panel_Service.Controls.OfType(Of BService).Select(Function(b) b.Texte).ToList()
                  Dim page1 As List(Of String) = services()
                  ' The first button shows all staff. The demo services Atelier and Bureau follow
                  ' it.
                  Assert.Equal(Lang.AllWoker, page1(0))
                  Assert.Equal({"Atelier", "Bureau"}, page1.Skip(1).Take(2))

                  Click(main.Panel_Service.Controls.OfType(Of BService).First(Function(b) b.Texte = "Atelier"))
                  Assert.Equal({"Alice Martin", "Bernard Petit"}, main.Panel_Personnel.Controls.Cast(Of BPointage).Select(Function(b) b.Text1))
                  ' The first button clears the filter, and all 16 tiles return.
                  Click(main.Panel_Service.Controls.OfType(Of BService).First())
                  Assert.Equal(16, main.Panel_Personnel.Controls.Count)

                  ' Paging: the + button shows the services after the last one of page 1; the old buttons and tiles are freed.
                  Dim replaced As List(Of Control) = main.Panel_Service.Controls.Cast(Of Control).Concat(main.Panel_Personnel.Controls.Cast(Of Control)).ToList()
                  Click(main.Panel_Service.Controls.OfType(Of Button).Single())
                  Assert.All(replaced, Sub(c) Assert.True(c.IsDisposed))
                  Dim page2 As List(Of String) = services()
                  Assert.DoesNotContain(Lang.AllWoker, page2)
                  Assert.NotEmpty(page2)
                  Dim all As New List(Of String) From {"Atelier", "Bureau"}
                  For i As Integer = 1 To 12
                      all.Add("Service " & i.ToString("00"))
                  Next
                  ' Page 2 starts with the service after the last one on page 1. For example, if
                  ' page 1 ends at "Service 05", page 2 starts at "Service 06".
                  Assert.Equal(all.IndexOf(page1.Last()) + 1, all.IndexOf(page2(0)))
                  ' The - button comes back to the first page.
                  Click(main.Panel_Service.Controls.OfType(Of Button).First(Function(b) b.Left = 0))
                  Assert.Equal(page1, services())
              End Sub)
    End Sub

    <Fact>
    Public Sub Google_EachClosedPeriodAddsACalendarEvent()
        ' The path is set outside RunUi so that the Finally block can delete the file.
        Dim credentials As String = Path.Combine(Application.StartupPath, "credentials.json")
        RunUi(Sub()
                  Try
                      ' The client-secrets file the install ships beside the program (test data).
                      IO.File.WriteAllText(credentials, "{}")
                      NewDataFolder()
                      ' Google is switched on before start and Internet after it. The shared
                      ' Inserted list is cleared because it keeps events from every
                      ' CalendarService.
                      Networks.ActiveGoogle = True
                      Dim main As FrmMain = StartDemo()
                      Internet = True
                      CalendarService.Inserted.Clear()

                      ClickTile(main, "Alice Martin", Function(f) f.Button_Travail)
                      Dim work As Long = LastRow()
                      ' Opening a record sends nothing. Only closed periods become events.
                      Assert.Empty(CalendarService.Inserted)
                      ClickTile(main, "Alice Martin", Function(f) f.Button_Arret)
                      ClickTile(main, "Bernard Petit", Function(f) f.Button_Travail)
                      ClickTile(main, "Bernard Petit", Function(f) f.Button_Repas)

                      ' Two events are expected: Alice's closed work and Bernard's meal, which is
                      ' closed at once. Bernard's open work is not sent.
                      Assert.Equal(2, CalendarService.Inserted.Count)
                      Dim shift = CalendarService.Inserted(0)
                      Assert.Equal("Pointeuse : Alice Martin", shift.Summary)
                      Assert.Equal(CDate(DbValue("SELECT Debut FROM Pointages WHERE ID=@p0", work)), shift.Start.DateTime.Value)
                      ' The end is allowed to differ from Fin by up to 1.5 seconds, since the two
                      ' times are not required to be identical.
                      Assert.InRange((shift.End.DateTime.Value - CDate(DbValue("SELECT Fin FROM Pointages WHERE ID=@p0", work))).TotalSeconds, 0, 1.5)
                      Dim meal = CalendarService.Inserted(1)
                      Assert.Equal("Pointeuse : Bernard Petit", meal.Summary)
                      ' The meal event lasts Duree_Repas, within 0.01 minute.
                      Assert.InRange((meal.End.DateTime.Value - meal.Start.DateTime.Value).TotalMinutes, Params.Duree_Repas - 0.01, Params.Duree_Repas + 0.01)
                  Finally
                      ' The file is deleted and the network settings and Internet flag are reset,
                      ' so later tests start without Google.
                      IO.File.Delete(credentials)
                      Networks = New ModNetwork.DefNetwork()
                      Internet = False
                  End Try
              End Sub)
    End Sub

End Class
