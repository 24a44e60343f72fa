''' <summary>Issue 2: the start, close and minimise of the main window.</summary>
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

End Class
