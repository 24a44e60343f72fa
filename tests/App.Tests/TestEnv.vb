''' <summary>Runs tests as the program runs: on an STA UI thread, with a fresh data folder, answering the modal forms it opens.</summary>
Public Module TestEnv

    Private ReadOnly Answers As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly Answered As New HashSet(Of Form)

    ''' <summary>Runs a test body on its own STA thread and rethrows what it threw.</summary>
    Public Sub RunUi(body As Action)
        Dim failure As Exception = Nothing
        ' Every start checks the licence and writes the registry: each test begins as on a machine that
        ' never ran the program (the start's own check makes the demo trial), and what was there is put back.
        Dim savedRegistry As Dictionary(Of String, Dictionary(Of String, Object)) = SaveRegistry()
        Registry.CurrentUser.DeleteSubKeyTree(RegKey, False)
        Dim ui As New Threading.Thread(Sub()
                                 Dim answerer As New System.Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler answerer.Tick, AddressOf AnswerOpenForms
                                 answerer.Start()
                                 TakeOverMonoPosts()
                                 Try
                                     body()
                                 Catch ex As Exception
                                     failure = ex
                                 Finally
                                     answerer.Stop()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         f.Dispose()
                                     Next
                                     Answers.Clear()
                                     Answered.Clear()
                                 End Try
                             End Sub)
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        ui.Join()
        RestoreRegistry(savedRegistry)
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' Mono's WindowsFormsSynchronizationContext posts every call (BackgroundWorker progress and
    ''' completion) to one static control made on the process's first UI thread; each test's UI
    ''' thread takes it over, or its workers' completions go to a thread that has ended.
    ''' </summary>
    Private Sub TakeOverMonoPosts()
        Dim invokeControl As Reflection.FieldInfo = GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        If invokeControl Is Nothing Then Return
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(WindowsFormsSynchronizationContext).TypeHandle)
        Dim target As New Control()
        target.CreateControl()
        invokeControl.SetValue(Nothing, target)
    End Sub

    ''' <summary>The vendor's registry key as ModPostVersion keeps it (HKCU\key\Pointeuse).</summary>
    Public ReadOnly RegKey As String = CStr(GetType(ModPostVersion).GetField("RegKey", BindingFlags.NonPublic Or BindingFlags.Static).GetRawConstantValue())

    ''' <summary>The vendor key's values and its software subkeys' values, to put back after a test.</summary>
    Private Function SaveRegistry() As Dictionary(Of String, Dictionary(Of String, Object))
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey)
            If key Is Nothing Then Return Nothing
            Dim saved As New Dictionary(Of String, Dictionary(Of String, Object))
            saved("") = key.GetValueNames().ToDictionary(Function(n) n, Function(n) key.GetValue(n))
            For Each name As String In key.GetSubKeyNames()
                Using subKey As RegistryKey = key.OpenSubKey(name)
                    saved(name) = subKey.GetValueNames().ToDictionary(Function(n) n, Function(n) subKey.GetValue(n))
                End Using
            Next
            Return saved
        End Using
    End Function

    Private Sub RestoreRegistry(saved As Dictionary(Of String, Dictionary(Of String, Object)))
        Registry.CurrentUser.DeleteSubKeyTree(RegKey, False)
        If saved Is Nothing Then Return
        For Each entry In saved
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(If(entry.Key = "", RegKey, RegKey & "\" & entry.Key))
                For Each value In entry.Value
                    key.SetValue(value.Key, value.Value)
                Next
            End Using
        Next
    End Sub

    ''' <summary>A new empty data folder, as on a first start; settings and texts back to their defaults.</summary>
    Public Function NewDataFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pointeuse-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        AppPath = folder
        LocalPath = folder
        DataDB = Path.Combine(folder, "Base.db3")
        Params = New ModParam.DefPointage()
        Lang = New DefLang()
        Licence = 0
        NotRegist = False
        CloseSoft = False
        Return folder
    End Function

    ''' <summary>What to do when a form of that name is shown (a modal form waits for it).</summary>
    Public Sub Answer(formName As String, handler As Action(Of Form))
        Answers(formName) = handler
    End Sub

    ''' <summary>Answers a modal form with OK.</summary>
    Public Sub AnswerOk(formName As String)
        Answer(formName, Sub(f) f.DialogResult = DialogResult.OK)
    End Sub

    Private Sub AnswerOpenForms(sender As Object, e As EventArgs)
        Answered.RemoveWhere(Function(f) f.IsDisposed OrElse Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim handler As Action(Of Form) = Nothing
            If f.Visible AndAlso Not Answered.Contains(f) AndAlso Answers.TryGetValue(f.GetType().Name, handler) Then
                Answered.Add(f)
                handler(f)
            End If
        Next
    End Sub

    ''' <summary>Lets the UI run until the condition holds; False after the time-out.</summary>
    Public Function Pump(condition As Func(Of Boolean), Optional timeoutMs As Integer = 15000) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If watch.ElapsedMilliseconds > timeoutMs Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>Clicks a control as the user does (raises its Click event).</summary>
    Public Sub Click(ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>One value from the program's database.</summary>
    Public Function DbValue(sql As String, ParamArray values() As Object) As Object
        Using connection As New SQLite.SQLiteConnection("Data Source=" & DataDB)
            connection.Open()
            Using command As New SQLite.SQLiteCommand(sql, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

End Module
