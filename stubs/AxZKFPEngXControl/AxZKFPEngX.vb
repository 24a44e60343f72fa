' Stand-in for the fingerprint reader's ActiveX control (a device): keeps the templates it is given and matches the one a capture hands it.
Namespace AxZKFPEngXControl

    Public Class AxZKFPEngX
        Inherits Control

        Public Event OnCapture(sender As Object, e As IZKFPEngXEvents_OnCaptureEvent)

        Public Property FPEngineVersion As String = "10"
        Public Property EnrollCount As Integer = 3

        Private ReadOnly Caches As New Dictionary(Of Integer, Dictionary(Of Integer, String()))
        Private LastHandle As Integer = 0
        Private Capturing As Boolean = False

        Public Function InitEngine() As Integer
            Return 0
        End Function

        Public Sub EndEngine()
            Capturing = False
            Caches.Clear()
        End Sub

        Public Function CreateFPCacheDB() As Integer
            LastHandle += 1
            Caches(LastHandle) = New Dictionary(Of Integer, String())
            Return LastHandle
        End Function

        ' Drops the templates kept under this handle; the handle is no longer valid.
        Public Sub FreeFPCacheDB(fpcHandle As Integer)
            Caches.Remove(fpcHandle)
        End Sub

        ' Keeps the template under a cache made by CreateFPCacheDB (1); a freed or unknown cache takes none (0).
        Public Function AddRegTemplateStrToFPCacheDBEx(fpcHandle As Integer, FPID As Integer, pRegTemplateStr As String, pRegTemplate10Str As String) As Integer
            If Not Caches.ContainsKey(fpcHandle) Then Return 0
            Caches(fpcHandle)(FPID) = New String() {pRegTemplateStr, pRegTemplate10Str}
            Return 1
        End Function

        Public Sub BeginCapture()
            Capturing = True
        End Sub

        ' Returns the ID whose stored template equals the captured one, else -1.
        Public Function IdentificationInFPCacheDB(fpcHandle As Integer, pVerTemplate As Object, ByRef Score As Integer, ByRef ProcessedFPNumber As Integer) As Integer
            Score = 0
            ProcessedFPNumber = 0
            If pVerTemplate Is Nothing OrElse Not Caches.ContainsKey(fpcHandle) Then Return -1
            Dim Template As String = pVerTemplate.ToString
            For Each Item As KeyValuePair(Of Integer, String()) In Caches(fpcHandle)
                ProcessedFPNumber += 1
                If Item.Value(0) = Template OrElse Item.Value(1) = Template Then
                    Score = 100
                    Return Item.Key
                End If
            Next
            Return -1
        End Function

        ' Sensor lights and beeper (11 green, 12 red): the stand-in has none.
        Public Function ControlSensor(Code As Integer, State As Integer) As Integer
            Return 1
        End Function

        ' Hands in a capture as the reader would (by a test or a device layer); raises OnCapture
        ' only after BeginCapture.
        Public Sub CaptureTemplate(Template As String)
            If Capturing Then RaiseEvent OnCapture(Me, New IZKFPEngXEvents_OnCaptureEvent(Template))
        End Sub

    End Class

    Public Class IZKFPEngXEvents_OnCaptureEvent
        Public aTemplate As Object

        Public Sub New(aTemplate As Object)
            Me.aTemplate = aTemplate
        End Sub
    End Class

End Namespace
