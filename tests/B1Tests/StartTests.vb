Imports B1MobileClient

' Démarrage de B1MobileClient : création de la base locale à partir du schéma livré.
Public Class StartTests

    <Fact>
    Public Sub OuvreBaseLocale_CreeLaBaseDepuisLeSchemaPuisLaRouvre()
        Dim fichier As String = Path.Combine(Path.GetTempPath(), "B1MC_" & Guid.NewGuid.ToString("N") & ".db")
        Try
            modB1MobileClient.OuvreBaseLocale(fichier)
            Assert.True(File.Exists(fichier))
            ExecuteQuery("INSERT INTO ORDR (DocEntry, DocDate, CardCode, B1MStatut) VALUES (1000000, #12/15/2026#, 'C001', 'Nouveau')")
            fermer()

            ' Deuxième démarrage : le fichier existe, les données restent ; les codes se comparent
            ' sans casse (comme sous Access) et les dates reviennent en dates.
            modB1MobileClient.OuvreBaseLocale(fichier)
            Dim rs As New ADODB.Recordset
            rs.Open("SELECT DocDate FROM ORDR WHERE CardCode='c001'", ADOcn)
            Assert.False(rs.EOF)
            Assert.Equal(New Date(2026, 12, 15), rs.Fields("DocDate").Value)
            rs.Close()
            fermer()
        Finally
            File.Delete(fichier)
        End Try
    End Sub

    Private Sub fermer()
        ADOcn.Close()
        ADOcnSynchro.Close()
    End Sub
End Class
