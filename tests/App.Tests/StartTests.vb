''' <summary>The start, close and minimise of the main window.</summary>
Public Class StartTests

    ''' <summary>Starts the main window in the test's data folder and waits for the staff board.</summary>
    Friend Shared Function StartMain(tiles As Integer) As FrmMain
        Dim main As FrmMain = My.MyProject.Forms.FrmMain
        main.Show()
        Assert.True(Pump(Function() main.Panel_Personnel.Controls.Count = tiles), "the board never showed " & tiles & " tiles")
        Return main
    End Function

    <Fact>
    Public Sub FirstRun_DemoAccepted_BoardShowsDemoStaffAndDataFolderIsMade()
        RunUi(Sub()
                  Dim folder As String = NewDataFolder()
                  AnswerOk("FrmFirtsRun")
                  AnswerOk("FrmDialog")
                  Dim main As FrmMain = StartMain(4)
                  Dim names As List(Of String) = main.Panel_Personnel.Controls.Cast(Of BPointage).Select(Function(b) b.Text1).ToList()
                  Assert.Contains("Alice Martin", names)
                  For Each file As String In {"Params.xml", "Network.xml", "Base.db3", "Theme.xml", Path.Combine("Langage", "Francais.xml"), Path.Combine("Langage", "English.xml"), Path.Combine("Flags", "France.png")}
                      Assert.True(IO.File.Exists(Path.Combine(folder, file)), file)
                  Next
                  Assert.False(Params.FirtsRun)
              End Sub)
    End Sub

    ''' <summary>A new start of the program in the same data folder: settings and texts as a new process has them.</summary>
    Private Shared Sub Restart()
        Params = New ModParam.DefPointage()
        Lang = New DefLang()
        Licence = 0
        CloseSoft = False
    End Sub

    <Fact>
    Public Sub FirstRun_DemoDeclined_EmptyDatabaseHoldsEveryBoardColumn()
        RunUi(Sub()
                  NewDataFolder()
                  AnswerOk("FrmFirtsRun")
                  Answer("FrmDialog", Sub(f) f.DialogResult = DialogResult.Cancel)
                  Dim main As FrmMain = My.MyProject.Forms.FrmMain
                  main.Show()
                  Assert.True(Pump(Function() Params.VersionLogiciel > 0 AndAlso Not main.Timer_First.Enabled), "the start never ended")
                  Assert.True(IO.File.Exists(DataDB))
                  Assert.Equal(0L, CLng(DbValue("SELECT COUNT(*) FROM Personnels")))
                  ' The board reads these columns for each tile; MakeDb alone lacks Picture and Fingerprint.
                  DbValue("SELECT ID, Name, Statuts, Picture, Type, WebPoint, Fingerprint, IDPoint, IDPause FROM Personnels")
                  Assert.Equal(0, main.Panel_Personnel.Controls.Count)
              End Sub)
    End Sub

    <Fact>
    Public Sub LaterStart_OnShippedDemoDatabase_ShowsDemoTilesWithoutUpgrade()
        RunUi(Sub()
                  ' As after "restore the demo database" in the settings: current version, no first run.
                  NewDataFolder()
                  IO.File.Copy(Path.Combine(Application.StartupPath, "Other", "Base.db3"), DataDB)
                  Params.FirtsRun = False
                  Params.VersionLogiciel = 1.84D
                  ModParam.Save(AppPath)
                  StartMain(4)
              End Sub)
    End Sub

    <Fact>
    Public Sub Reduce_Minimises_End_SavesLocallyWritesParamsAndCloses()
        RunUi(Sub()
                  Dim folder As String = NewDataFolder()
                  AnswerOk("FrmFirtsRun")
                  AnswerOk("FrmDialog")
                  Params.AppReduce = True
                  Dim main As FrmMain = StartMain(4)
                  Assert.True(main.PictureBox_Reduce.Visible)
                  Click(main.PictureBox_Reduce)
                  ' Xvfb has no window manager to iconify the window, so there Form.WindowState reads back
                  ' Normal: Mono's Form keeps the state asked for in its field window_state.
                  ' (Reading WindowState first would overwrite that field with Normal.)
                  Assert.Equal(FormWindowState.Minimized, CType(GetType(Form).GetField("window_state", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main), FormWindowState))
                  Params.DelaisBackupWeb = 17
                  Click(main.PictureBox_End)
                  Assert.True(Pump(Function() main.IsDisposed), "the main window did not close")
                  Dim saved As String() = Directory.GetFiles(Path.Combine(folder, "SauveLocal")).Select(Function(f) Path.GetFileName(f)).ToArray()
                  Assert.Contains(saved, Function(f) f.EndsWith("_Params.xml"))
                  Assert.Contains(saved, Function(f) f.EndsWith("_Base.db3"))
                  Dim xml As String = IO.File.ReadAllText(Path.Combine(folder, "Params.xml"))
                  Assert.Contains("<DelaisBackupWeb>17</DelaisBackupWeb>", xml)
                  Assert.Contains("<FirtsRun>false</FirtsRun>", xml)
              End Sub)
    End Sub

    <Fact>
    Public Sub LaterStart_GoesStraightToBoard_MissingDatabaseIsRestoredFromLocalBackup()
        RunUi(Sub()
                  NewDataFolder()
                  AnswerOk("FrmFirtsRun")
                  AnswerOk("FrmDialog")
                  Dim first As FrmMain = StartMain(4)
                  Click(first.PictureBox_End)
                  Assert.True(Pump(Function() first.IsDisposed))

                  ' Second start: no wizard, no question.
                  Restart()
                  Dim shown As New List(Of String)
                  For Each name As String In {"FrmFirtsRun", "FrmDialog"}
                      Answer(name, Sub(f)
                                       shown.Add(f.Name)
                                       f.DialogResult = DialogResult.OK
                                   End Sub)
                  Next
                  Dim main As FrmMain = StartMain(4)
                  Assert.Empty(shown)
                  main.Close()

                  ' The database has gone: OK to the error, then the newest local backup is restored.
                  IO.File.Delete(DataDB)
                  Restart()
                  AnswerOk("FrmDialog")
                  Answer("FrmRecupSauvegarde", Sub(f) DirectCast(f, FrmRecupSauvegarde).Button_OK.PerformClick())
                  main = StartMain(4)
                  main.Close()
                  Assert.True(Pump(Function() main.IsDisposed))

                  ' Params.xml can't be read: the error asks first, then the newest local backup of it is restored.
                  ' (The closes above fell in one second: their backups share one name. This one holds the settings as last saved.)
                  SauveLocal("Params.xml", False)
                  IO.File.WriteAllText(Path.Combine(AppPath, "Params.xml"), "<DefPointage><FirtsRun>")
                  Restart()
                  Dim unreadable As String = Lang.Erreur_Parms & vbCrLf & Lang.DataBaseRescu
                  shown.Clear()
                  Answer("FrmFirtsRun", Sub(f)
                                            shown.Add(f.Name)
                                            f.DialogResult = DialogResult.OK
                                        End Sub)
                  Answer("FrmDialog", Sub(f)
                                          shown.Add(DirectCast(f, FrmDialog).Texte)
                                          f.DialogResult = DialogResult.OK
                                      End Sub)
                  StartMain(4)
                  Assert.Equal({unreadable}, shown)
                  Assert.False(Params.FirtsRun)
              End Sub)
    End Sub

End Class
