Namespace BelbeFen
''' <summary>Versions on offer, read from CheckVersion.xml (Visual Basic form of ModCheckVersion.cs).</summary>
Public Module ModCheckVersion
    Public CheckVersion As New List(Of DefCheckVersion)

    Public Sub Load(Rep As String)
        Try
            Dim serializer As New XmlSerializer(GetType(List(Of DefCheckVersion)))
            Using stream As New StreamReader(Path.Combine(Rep, "CheckVersion.xml"))
                Using reader As New XmlTextReader(stream)
                    reader.DtdProcessing = DtdProcessing.Prohibit
                    CheckVersion = CType(serializer.Deserialize(reader), List(Of DefCheckVersion))
                End Using
            End Using
        Catch ex As Exception
            CheckVersion.Clear()
            Log_Write("Error Load CheckVersion : " & vbCrLf & MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

    Public Sub Save(Rep As String)
        Try
            Dim serializer As New XmlSerializer(GetType(List(Of DefCheckVersion)))
            Using stream As New StreamWriter(Path.Combine(Rep, "CheckVersion.xml"))
                serializer.Serialize(stream, CheckVersion)
            End Using
        Catch ex As Exception
            Log_Write("Error: Save CheckVersion : " & vbCrLf & MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

    Public Class DefCheckVersion
        Public Sub New()
            Logiciel = "Logiciel"
            NameFTP = "NameFTP"
            Version = Decimal.Zero
            DateVersion = Now
            News = String.Empty
            DateCheck = Now
            FileSize = 0L
        End Sub

        Public Property Logiciel As String
        Public Property NameFTP As String
        Public Property Version As Decimal
        Public Property DateVersion As Date
        Public Property News As String
        Public Property DateCheck As Date
        Public Property FileSize As Long
    End Class
End Module
End Namespace
