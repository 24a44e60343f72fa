' Keeps the program's settings in one shared DefPointage instance, Params, and stores it as
' Params.xml through XmlSerializer. Load replaces Params with the contents of that file in a given
' folder. If loading fails, Load logs the error, closes the splash screen, and then either writes
' the current values or offers to restore a backup and load again. Save writes the current Params
' over Params.xml and only logs a failure. Every recovery path reads and writes in AppPath,
' whatever folder Rep named.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Reflection

Namespace BelbeFen
Public Module ModParam

#Region "FrmIdentification"

    ''' <summary>Parametre general</summary>
    Public Params As New DefPointage

#End Region

#Region "Class"

    ''' <summary>
    ''' Each public read/write property becomes an XML element. The initializers run whenever an
    ''' instance is constructed, including during deserialization, so any property missing from an
    ''' older file keeps its default here.
    ''' </summary>
    Public Class DefPointage
        Public Property ActiveAbsence As Boolean = False
        Public Property ActiveRTT As Boolean = False
        Public Property ActiveRecup As Boolean = False

        Public Property ActiveAgenda As Boolean = False

        Public Property ActiveWebPoint As Boolean = False
        Public Property ActiveWebPointUser As Boolean = True
        Public Property ActiveRapportForUser As Boolean = False
        Public Property ActiveRapportForUserDays As Integer = 1
        Public Property ActiveBatteryLevel As Boolean = True
        Public Property ActiveCheckLan As Boolean = True
        Public Property ActiveMeteo As Boolean = True
        Public Property ActiveMeteoDetail As Boolean = True

        Public Property ActiveExecutiveStaff As Boolean = False
        ''' <summary>
        ''' Holds a time of day as DateOrigine plus 7 h 30, which gives 07:30 on that base date.
        ''' </summary>
        Public Property ExecutiveStaffHours As Date = DateOrigine.AddHours(7).AddMinutes(30)

        ''' <summary>0=désactiver / >0 Activer pour x secondes</summary>
        Public Property ActiveComment As Integer = 0

        Public Property ActiveConge As Boolean = False
        Public Property ActiveCSV As Boolean = False
        Public Property ActiveHeure As Integer = 0

        Public Property ActiveMaladie As Boolean = False

        Public Property ActiveBarcode As Boolean = False
        Public Property ActivePassword As Boolean = False
        Public Property ActivePause As Boolean = True
        Public Property ActiveRepas As Boolean = True
        Public Property ActiveWebcam As Boolean = True
        Public Property ActiveAutorun As Boolean = False
        Public Property ActiveWebData As Boolean = False


        Public Property DelayWebData As Integer = 5

        Public Property ActiveDeductionBreaks As Boolean = False
        Public Property ActiveDeductionMeal As Boolean = False

        Public Property AdressePostale As String = ""
        Public Property Autre_Email As String = ""

        Public Property Camera_DeviceID As Integer = 0

        Public Property Camera_VideoResolutionID As Integer = 0

        Public Property Capture_Image_Mirror As Boolean = True
        Public Property Capture_Image_Webcam As Boolean = False
        Public Property Centralisation As Boolean = False
        Public Property CentralisationName As String = ""

        Public Property CommentAutoAfter As Integer = 30
        Public Property CommentAutoBefore As Integer = 30

        ''' <summary>
        ''' Nom de l'entreprise
        ''' </summary>
        Public Property Company As String = ""

        Public Property CP As String = ""
        Public Property Ville As String = ""

        Public Property Duree_Repas As Integer = 30
        Public Property Email As String = ""

        Public Property FirtsRun As Boolean = True
        Public Property H24 As Boolean = True
        ''' <summary>
        ''' Built the same way as ExecutiveStaffHours: DateOrigine plus 9 hours.
        ''' </summary>
        Public Property HeureStart As Date = DateOrigine.AddHours(9)

        ''' <summary>
        ''' Langage du logiciel
        ''' </summary>
        Public Property Langage As String = "English"

        ''' <summary>
        ''' Now is read when the instance is constructed, so a fresh object appears one day old.
        ''' During deserialization, a value in the file then replaces this one.
        ''' </summary>
        Public Property LastUpdate As Date = Now.AddDays(-1)

        Public Property MenuDistance As Integer = 180

        Public Property Password_Master As String = Encrypt("1234", "ENCRYPTION_KEY_PLACEHOLDER")

        Public Property Pays As String = "France"

        Public Property PrefMenuMini As Boolean = False

        Public Property Qwerty As Boolean = False
        Public Property RegAdresse As String = ""
        Public Property RegContact As String = ""
        Public Property RegCP As String = ""
        Public Property RegVille As String = ""
        Public Property RegEmail As String = ""

        Public Property RegEntreprise As String = ""

        Public Property Repertoire_PDF As String = Path.Combine(AppPath, "PDF")

        ''' <summary>
        ''' Nom du theme
        ''' </summary>
        Public Property Theme As String = "Windows 10"

        Public Property VersionLogiciel As Decimal = 0

        Public Property WaitTime As Integer = 0

        Public Property ActiveService As Boolean = False

        Public Property Viewcalendar As Integer = 0

        Public Property ActiveKeyboardAuto As Boolean = False


        Public Property ActiveBackupWeb As Boolean = False

        ''' <summary>nb jour avant backup</summary>
        Public Property DelaisBackupWeb As Integer = 1

        ''' <summary>
        ''' Evaluated at construction like LastUpdate: Now minus one day, unless the file supplies a
        ''' value.
        ''' </summary>
        Public Property BackupWeb As Date = Now.AddDays(-1)

        Public Property ActiveRapportGlobal As Boolean = False
        ''' <summary>
        ''' New Date gives the Date type's default value, its minimum.
        ''' </summary>
        Public Property DateRapportGlobal As New Date

        Public Property TypeRapportGlobal As Integer = 0

        Public Property RapportGlobalDelay As Integer = 0
        ''' <summary>
        ''' Seven semicolon-separated Boolean values, all False by default.
        ''' </summary>
        Public Property RapportGlobalWeekly As String = "False;False;False;False;False;False;False"

        Public Property ActiveRapportUser As Boolean = False

        Public Property ListRapportUser As String = ""
        Public Property DateRapportUser As New Date

        Public Property TypeRapportUser As Integer = 0

        Public Property RapportUserDelay As Integer = 0
        ''' <summary>
        ''' Same seven-flag format as RapportGlobalWeekly.
        ''' </summary>
        Public Property RapportUserWeekly As String = "False;False;False;False;False;False;False"


        ''' <summary>
        ''' Starts empty; the loaded file adds its entries.
        ''' </summary>
        Public Property ListDelWeb As List(Of Integer) = New List(Of Integer)

        ''' <summary>Recuprer le FTP automatiquement</summary>
        Public Property RecupStore As Boolean = False

        Public Property ForceSendMailPDF As Boolean = False

        Public Property DelayRefreshUser As Integer = 5

        Public Property AppReduce As Boolean = False

        Public Property ActivePasswordEnd As Boolean = False
        Public Property ActivePasswordInfo As Boolean = False

        Public Property ActiveMeteoLocalisation As Boolean = True
        Public Property MeteoLocalisationTown As String = String.Empty

        ''' <summary>
        ''' 0=Today 1=24Hours
        ''' </summary>
        Public Property DateVue As Integer = 0

        Public Property ActiveFingerprint As Boolean = False
        Public Property FingerprintSDK As Boolean = False


    End Class


#End Region

    ''' <summary>
    ''' Replaces the shared Params only when deserialization of Rep\Params.xml finishes. On any
    ''' exception, Params keeps the values it held before the call.
    ''' </summary>
    Public Sub Load(Rep As String)
        Try
            Dim SerializerXML As New XmlSerializer(GetType(DefPointage))

            Using ReadStream As New StreamReader(Path.Combine(Rep, "Params.xml"))

                Using ReadXML As New XmlTextReader(ReadStream)
                    ' With Prohibit, the reader throws on a DOCTYPE, so such a file goes to the
                    ' catch path like any other unreadable file.
                    ReadXML.DtdProcessing = DtdProcessing.Prohibit
                    ' The cast result replaces the whole shared object, so references taken to the
                    ' old Params before this call keep the old values.
                    Params = DirectCast(SerializerXML.Deserialize(ReadXML), DefPointage)
                End Using
            End Using

        Catch ex As Exception
            Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message)
            ' Closes the splash screen before any dialog below is shown.
            FrmSplashScreen.Fermeture()

            ' Params is not replaced when deserializing fails, so this reads the values held
            ' before the call. On a first load those are the defaults, where FirtsRun is True: with
            ' no file yet, defaults are written with no prompt; an unreadable file asks first.
            If Not Params.FirtsRun OrElse File.Exists(Path.Combine(Rep, "Params.xml")) Then
                Log_Write("Erreur: Chargement XML : " + vbCrLf + ex.Message)
                ' Asks whether to recover from a backup. Only OK leads to the backup picker; any
                ' other result falls through to Save.
                FrmDialog.Texte = Lang.Erreur_Parms + vbCrLf + Lang.DataBaseRescu
                FrmDialog.Type = EcDialog.Question
                FrmDialog.ShowDialog()

                If FrmDialog.DialogResult = DialogResult.OK Then
                    ' NameFile is set before the dialog opens. After OK, it holds the chosen file
                    ' name, which is looked up under AppPath\SauveLocal.
                    FrmRecupSauvegarde.NameFile = "Params.xml"
                    FrmRecupSauvegarde.ShowDialog()

                    If FrmRecupSauvegarde.DialogResult = DialogResult.OK Then
                        ' Restores the chosen backup into AppPath, then loads again from AppPath.
                        ' If that load also fails, this catch runs again, so the user can be asked
                        ' once more.
                        RestorLocal(Path.Combine(AppPath, "SauveLocal", FrmRecupSauvegarde.NameFile), AppPath)
                        ' Lets pending window messages be processed after the restore and before
                        ' the reload.
                        Application.DoEvents()
                        Load(AppPath)
                    Else
                        ' When the restore is declined, the values held before the failed load are
                        ' written over the unreadable file.
                        Save(AppPath)
                    End If
                    ' Both forms are disposed once their results have been read, on every branch.
                    FrmRecupSauvegarde.Dispose()
                Else
                    Save(AppPath)
                End If
                FrmDialog.Dispose()
            Else
                ' On a first run with no file yet, the defaults are written to AppPath.
                Save(AppPath)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole Params object as XML to Rep\Params.xml, replacing any existing content. A
    ''' failure is only logged, so the caller is not told the save failed.
    ''' </summary>
    Public Sub Save(Rep As String)
        Try
            Dim SerializerXML As New XmlSerializer(GetType(DefPointage))

            Using WriteStream As New StreamWriter(Path.Combine(Rep, "Params.xml"))

                ' The writer is closed at the end of the Using block, which flushes the XML to the
                ' file.
                SerializerXML.Serialize(WriteStream, Params)
            End Using
        Catch ex As Exception
            Log_Write("Erreur: Sauvegarde XML : " + vbCrLf + MethodBase.GetCurrentMethod().Name + " : " + ex.Message)
        End Try
    End Sub

End Module
End Namespace
