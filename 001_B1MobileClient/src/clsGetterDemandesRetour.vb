''' <summary>
''' Replaces the local DemandesRetour rows with the server's DEMANDESRETOUR table, with no key
''' field. It then deletes every request whose ItemCode appears in a transfer line, WTR1 joined to
''' OWTR. That last delete runs whatever the load returned, and the load result is returned.
''' </summary>
Public Class clsGetterDemandesRetour
    Inherits clsDefaultGetter

    Sub New()
        MyBase.New("DEMANDESRETOUR")
    End Sub

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing,
                                               Optional pPrgBarEtape As ProgressBar = Nothing,
                                               Optional lInfos As TextBox = Nothing) As Boolean
        Dim Tables() As String = {"DEMANDESRETOUR"}
        Dim KeyFields() As String = {""}
        'Supprimer toutes les demandes de retour
        ExecuteQuery("DELETE FROM DemandesRetour")

        'Remplir la table avec la dernière version du Serveur
        Dim ret As Boolean = IntegreAutoTables(Tables, KeyFields, Nothing, pPrgBarGlobale, pPrgBarEtape, Nothing)

        ExecuteQuery("DELETE FROM DemandesRetour WHERE ItemCode IN (SELECT ItemCode FROM WTR1 INNER JOIN OWTR ON OWTR.DocEntry=WTR1.DocEntry)")

        Return ret
    End Function

End Class
