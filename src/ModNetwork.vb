' Holds the network settings in one shared DefNetwork object, stored as Network.xml under
' LocalPath. Load replaces that object with the one read from the file. If reading fails for any
' reason, Load logs the error and calls Save straight away, so a missing or unreadable file is
' rewritten from the settings in memory, which are the defaults before any successful load.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace BelbeFen
Public Module ModNetwork
    Public Networks As DefNetwork = New DefNetwork

    Public Sub Load()
        Try
            Dim MySerializer As New XmlSerializer(GetType(DefNetwork))
            Using MyFileStream As New StreamReader(Path.Combine(LocalPath, "Network.xml"))
                Using MyXmlTextReader As New XmlTextReader(MyFileStream)
                    Networks = CType(MySerializer.Deserialize(MyXmlTextReader), DefNetwork)
                End Using
            End Using
        Catch ex As Exception
            Log_Write(System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
            Save()
        End Try
    End Sub

    Public Sub Save()
        Try
            Dim MySerializer As New XmlSerializer(GetType(DefNetwork))
            Using MyFileStream As New StreamWriter(Path.Combine(LocalPath, "Network.xml"))
                MySerializer.Serialize(MyFileStream, Networks)
            End Using
        Catch ex As Exception
            Log_Write("Erreur: Sauvegarde XML : " & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

    Public Class DefNetwork
        Public Property ActiveNetWork As Boolean
        Public Property NetWorkCheck As Integer
        Public Property NetWorkPath As String
        Public Property ActiveGoogle As Boolean

        Sub New()
            Me.ActiveNetWork = False
            ' These are the values written out when the first Load finds no usable file:
            ' NetWorkCheck is 1, both switches are off and the path is empty.
            Me.NetWorkCheck = 1
            Me.NetWorkPath = String.Empty
            Me.ActiveGoogle = False
        End Sub
    End Class

End Module
End Namespace
