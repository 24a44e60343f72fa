Namespace BelbeFen
''' <summary>
''' The texts of the program. Lang holds the current language; its built-in values are French,
''' and Load replaces them with AppPath\Langage\<name>.xml.
''' </summary>
Public Module ModLang

    Public Lang As New DefLang

    ''' <summary>
    ''' Each public property is stored as an XML element of the same name. An element missing from
    ''' a language file keeps its French value.
    ''' </summary>
    Public Class DefLang
        Public Property Absence As String = "Absence"
        Public Property AllWoker As String = "Tout le personnel"
        Public Property CardUser As String = "Cartes du personnel"
        Public Property CodeLang As String = "fr"
        Public Property ColType As String = "Type"
        Public Property Commentaire As String = "Commentaire"
        Public Property CommentQuestion As String = "Voulez-vous ajouter un commentaire ?"
        Public Property CommentQuestionRequis As String = "Un commentaire est obligatoire."
        Public Property Conge As String = "Congé"
        Public Property Contact_Tech As String = "Contactez le support technique."
        Public Property DataBaseRescu As String = "Voulez-vous restaurer une sauvegarde ?"
        Public Property DateName As String = "Date"
        Public Property Debut_Pause As String = "Début pause"
        Public Property Debut_Travail As String = "Début travail"
        Public Property DemoBD As String = "Voulez-vous commencer avec la base de démonstration ?"
        Public Property DemoNotRegister As String = "Démo non enregistrée"
        Public Property DemoRegister As String = "Démo enregistrée"
        Public Property DocMadeBy As String = "Document créé par"
        Public Property DoYouWantSendMail As String = "Voulez-vous envoyer le document par e-mail ?"
        Public Property EndLicence As String = "Votre licence a expiré. Le logiciel va se fermer."
        Public Property EndLicenceDays As String = "Votre licence se termine le %Date%. Voulez-vous la renouveler ?"
        Public Property Erreur_DataBase As String = "La base de données est introuvable ou endommagée."
        Public Property Erreur_Parms As String = "Les paramètres n'ont pas pu être lus."
        Public Property Erreur_Pointage As String = "Erreur de pointage :"
        Public Property Etablissement As String = "Établissement"
        Public Property HeureDeb As String = "Heure début"
        Public Property HeureEnd As String = "Heure fin"
        Public Property Licence As String = "Licence :"
        Public Property ListUser As String = "Liste du personnel"
        Public Property MajFound As String = "Une nouvelle version est disponible. Voulez-vous l'installer ?"
        Public Property Maladie As String = "Maladie"
        Public Property MessageCorps As String = "Veuillez trouver ci-joint le rapport de pointage."
        Public Property MessageEnd As String = "Cordialement"
        Public Property MessageHello As String = "Bonjour"
        Public Property Name As String = "Nom"
        Public Property NetworkNoGoodVersion As String = "n'est pas à jour : les données réseau viennent d'une version plus récente."
        Public Property NoInternet As String = "Pas de connexion Internet."
        Public Property NoPointageWeb As String = "Cette personne pointe avec son compte web."
        Public Property Page As String = "Page"
        Public Property Pause As String = "Pause"
        Public Property PointageComment As String = "Commentaire du pointage"
        Public Property PointageFrom As String = "Pointages du"
        Public Property PointageTo As String = "au"
        Public Property RecoveryTime As String = "Récupération"
        Public Property RecupStore As String = "Des données d'une ancienne version ont été trouvées. Voulez-vous les récupérer ?"
        Public Property RegisterAll As String = "Licence permanente"
        Public Property RegisterMonth As String = "Licence mensuelle"
        Public Property RegisterYear As String = "Licence annuelle"
        Public Property Registration0 As String = "Le logiciel n'est pas enregistré."
        Public Property Registration1 As String = "Cette fonction n'est pas disponible sans licence valide."
        Public Property Registration2 As String = "Enregistrez le logiciel pour l'utiliser."
        Public Property Repas As String = "Repas"
        Public Property RestartSoft As String = "Le logiciel doit redémarrer. Redémarrer maintenant ?"
        Public Property RTT As String = "RTT"
        Public Property Temps As String = "Temps"
        Public Property Texte_Bas As String = "Touchez votre nom pour pointer"
        Public Property TitleDetail As String = "Détail"
        Public Property TitreSoftware As String = "Pointeuse"
        Public Property Totaux As String = "Totaux"
        Public Property WarningBreakBarcode As String = "Vous êtes en pause : terminez la pause sur l'écran avant de badger."
        Public Property WarningFingerprintReader As String = "Le lecteur d'empreintes ne répond pas. Il a été désactivé."
        Public Property WarningRestore As String = "La récupération des données a échoué."
        Public Property Work As String = "Travail"
    End Class

    ''' <summary>Reads AppPath\Langage\Name.xml into Lang; on failure Lang keeps its texts.</summary>
    Public Sub Load(Name As String)
        Try
            Dim SerializerXML As New XmlSerializer(GetType(DefLang))
            Using ReadStream As New StreamReader(Path.Combine(AppPath, "Langage", Name & ".xml"))
                Using ReadXML As New XmlTextReader(ReadStream)
                    ReadXML.DtdProcessing = DtdProcessing.Prohibit
                    Lang = DirectCast(SerializerXML.Deserialize(ReadXML), DefLang)
                End Using
            End Using
        Catch ex As Exception
            Log_Write(MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

    ''' <summary>Writes Lang to AppPath\Langage\Name.xml.</summary>
    Public Sub Save(Name As String)
        Try
            Directory.CreateDirectory(Path.Combine(AppPath, "Langage"))
            Dim SerializerXML As New XmlSerializer(GetType(DefLang))
            Using WriteStream As New StreamWriter(Path.Combine(AppPath, "Langage", Name & ".xml"))
                SerializerXML.Serialize(WriteStream, Lang)
            End Using
        Catch ex As Exception
            Log_Write("Erreur: Sauvegarde XML : " & vbCrLf & MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

End Module
End Namespace
