Imports System.Configuration
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports B1MobileClient

' Documents (frmReprise et ses sélecteurs) sur une base locale : commandes, reprises, retours de
' montures, inventaire, et les calculs de prix, remise, ancienneté et décote.
<Collection("BaseLocale")>
Public Class DocumentsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a unique temporary database file, which Dispose deletes after
    ''' closing both connections.
    ''' </summary>
    Private ReadOnly Fichier As String = Path.Combine(Path.GetTempPath(), "B1MC_" & Guid.NewGuid.ToString("N") & ".db")
    ''' <summary>
    ''' The settings object is reached by reflection on My.MySettings.Default in the application
    ''' assembly. Dispose calls Reload to drop the values changed here.
    ''' </summary>
    Private ReadOnly Reglages As ApplicationSettingsBase = CType(Type.GetType("B1MobileClient.My.MySettings, B1MobileClient").GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)

    Public Sub New()
        ' With French formatting, amounts read back as "189,60 €", using a comma as the decimal
        ' separator.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        modB1MobileClient.OuvreBaseLocale(Fichier)
        ' Réglages lus au démarrage : le commercial 7 et le barème de décote.
        Reglages("SlpCode") = "7"
        modB1MobileClient.SlpCode = "7"
        modB1MobileClient.B1MLogin = "TestsDocuments"
        ' Each entry is days:percent.
        ' Tarifs_ListeDeBaseEtCoefficient_RemiseDuClient_BaremeDeDecote checks that 364 days give
        ' 0, 365 give 20 and 2000 give 50.
        Reglages("BaremeDecote") = "365:20;730:50"
        ' Date literals are written as MM/dd/yyyy with the invariant culture, so they do not
        ' depend on fr-FR. M100 is 400 days old and M200 is 10 days old. C001 uses list 2, which
        ' is list 1 times 0.9.
        For Each sql As String In {
            "INSERT INTO OCRD (CardCode, CardName, GroupName, ChannlBP, CBPCardName, E_Mail, Fax, Actif, ListNum) VALUES ('C001', 'Optique Martin', 'G', 'I', '', '', '', 'Oui', 2)",
            "INSERT INTO OITM (ItemCode, ItemName, U_Calib, U_Etui, OnHandMarmotte, OnHand, CreateDate) VALUES ('M100', 'Monture noire', '', '', 1, 10, #" & Date.Today.AddDays(-400).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#)",
            "INSERT INTO OITM (ItemCode, ItemName, U_Calib, U_Etui, OnHandMarmotte, OnHand, CreateDate) VALUES ('M200', 'Monture ronde', '', '', 0, 0, #" & Date.Today.AddDays(-10).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#)",
            "INSERT INTO OPLN (ListNum, ListName, BASE_NUM, Factor) VALUES (1, 'Base', 1, 1)",
            "INSERT INTO OPLN (ListNum, ListName, BASE_NUM, Factor) VALUES (2, 'Chaînes', 1, 0.9)",
            "INSERT INTO ITM1 (ItemCode, PriceList, Price) VALUES ('M100', 1, 80)",
            "INSERT INTO ITM1 (ItemCode, PriceList, Price) VALUES ('M200', 2, 60)",
            "INSERT INTO OSPG (CardCode, ObjType, ObjKey, Discount) VALUES ('C001', '4', 'M100', 10)",
            "INSERT INTO ORDR (DocEntry, DocNum, SeriesName, DocStatus, DocDate, CardCode, CardName, CANCELED, B1MStatut, U_IXVINOR_B1M_DATES) VALUES (501, 4501, 'Vente', 'C', #10/02/2026#, 'C001', 'Optique Martin', 'N', '', '20261002100000')",
            "INSERT INTO RDR1 (DocEntry, LineNum, ItemCode, Quantity, OpenQty) VALUES (501, 0, 'M200', 2, 0)",
            "INSERT INTO DemandesRetour (ItemCode, DateDemande) VALUES ('M100', #12/01/2026#)"}
            ' Each statement is run on its own on the freshly opened database.
            ExecuteQuery(sql)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reglages.Reload()
        ADOcn.Close()
        ADOcnSynchro.Close()
        File.Delete(Fichier)
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Form, nom As String) As T
        Return CType(f.Controls.Find(nom, True)(0), T)
    End Function

    Private Shared Function Valeur(sql As String) As Object
        Dim rs As New ADODB.Recordset
        rs.Open(sql, ADOcn)
        Valeur = If(rs.EOF, Nothing, rs.Fields(0).Value)
        rs.Close()
    End Function

    ' Ouvre le document comme la fenêtre principale, pour le client donné.
    Private Shared Function Document(pType As clsFrmDocBase.enTypeDoc, pCardCode As String) As frmReprise
        Dim f As New frmReprise
        ' The document type is set before the client code is filled in and before the form is
        ' shown.
        f.SetTypeDoc(pType)
        If pCardCode <> "" Then Ctl(Of TextBox)(f, "tCardCode2").Text = pCardCode
        f.Show()
        Return f
    End Function

    ' Ligne saisie dans le sélecteur d'articles, qui la renvoie au document.
    Private Shared Sub ChoisitArticle(f As frmReprise, pMode As frmSelArticle.enMode, pItemCode As String, pQte As Integer, Optional pEtui As Boolean = False)
        Using s As New frmSelArticle
            ' Mode, client and search text are set before Show. Quantity and case are set after
            ' it.
            s.SetMode(pMode)
            s.CardCode = Ctl(Of TextBox)(f, "tCardCode2").Text
            Ctl(Of TextBox)(s, "tRecherche").Text = pItemCode
            s.Show()
            Ctl(Of NumericUpDown)(s, "tQte").Value = pQte
            s.Etui = pEtui
            ' The document takes its new line from the selector's current state. The Using block
            ' then disposes the selector.
            f.ValideLigneFromSel(s)
        End Using
    End Sub

    <Fact>
    Public Sub Commande_DeuxLignesDuSelecteurEtUnTexte_EnregistreeEtRelue()
        Using f As frmReprise = Document(clsFrmDocBase.enTypeDoc.BC, "C001")
            ChoisitArticle(f, frmSelArticle.enMode.BC, "M100", 2)
            ChoisitArticle(f, frmSelArticle.enMode.BC, "M200", 1)
            Ctl(Of TextBox)(f, "tDscription").Text = "Livrer avant midi"
            ' ValideLigne adds the typed description as a text line after the two item lines.
            f.ValideLigne()
            Assert.True(f.SaveDoc())
        End Using

        ' The first document saved on a fresh database gets DocEntry 1000000.
        Assert.Equal("Nouveau", Valeur("SELECT B1MStatut FROM ORDR WHERE DocEntry=1000000"))
        ' M100 : 72 € (liste de base × 0,9) remisé de 10 % ; M200 : prix de la liste 2 du client.
        ' Le montant est relu en Double tel qu'enregistré, sans perte de précision.
        Assert.Equal(129.6, Math.Round(CDbl(Valeur("SELECT LineTotal FROM RDR1 WHERE DocEntry=1000000 AND LineNum=0 AND ItemCode='M100'")), 10))
        Assert.Equal(60.0, CDbl(Valeur("SELECT LineTotal FROM RDR1 WHERE DocEntry=1000000 AND LineNum=1 AND ItemCode='M200'")), 4)
        Assert.Equal("Livrer avant midi", Valeur("SELECT LineText FROM RDR10 WHERE DocEntry=1000000 AND AftLineNum=1"))

        Using f As New frmReprise
            f.SetTypeDoc(clsFrmDocBase.enTypeDoc.BC)
            f.LoadDoc(1000000)
            f.Show()
            Dim lv As ListView = Ctl(Of ListView)(f, "LVLignes")
            Assert.Equal(3, lv.Items.Count)
            ' 129.60 + 60.00 = 189.60. Removing the M100 line leaves 60,00 €.
            Assert.Equal("189,60 €", Ctl(Of TextBox)(f, "tDocTotal").Text)
            lv.Items(0).Selected = True
            Ctl(Of Button)(f, "bSupprimer").PerformClick()
            Assert.Equal("60,00 €", Ctl(Of TextBox)(f, "tDocTotal").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Commande_LigneEtuiDuSelecteur_PrendLeNomDeLArticle()
        ' M200 is given the case E01, which needs its own item row so that its name can be looked
        ' up.
        ExecuteQuery("UPDATE OITM SET U_Etui='E01' WHERE ItemCode='M200'")
        ExecuteQuery("INSERT INTO OITM (ItemCode, ItemName) VALUES ('E01', 'Etui rigide')")
        Using f As frmReprise = Document(clsFrmDocBase.enTypeDoc.BC, "C001")
            ChoisitArticle(f, frmSelArticle.enMode.BC, "M200", 1, True)
            Assert.True(f.SaveDoc())
        End Using
        ' The case line copies its description from the case item's name.
        Assert.Equal("Etui rigide", Valeur("SELECT Dscription FROM RDR1 WHERE ItemCode='E01'"))
    End Sub

    <Fact>
    Public Sub Reprise_PourAvoirContreUneCommande_PuisContreGratuite()
        Using s As New frmSelCmde
            s.CardCode = "C001"
            s.LoadDocs()
            ' The order selector shows the closed order's DocNum, 4501, with padding that Trim
            ' removes.
            Assert.Equal("4501", Ctl(Of ListView)(s, "lvDocs").Items(0).Text.Trim)
        End Using

        Using f As frmReprise = Document(clsFrmDocBase.enTypeDoc.Avoir, "C001")
            f.SetTypeReprise(frmReprise.enTypeReprise.PourAvoir)
            Ctl(Of TextBox)(f, "tReprCmde").Text = "4501"
            ChoisitArticle(f, frmSelArticle.enMode.AVOIR, "M100", 1)
            Assert.True(f.SaveDoc())
        End Using
        ' 400 jours : 1,1 an, palier de 20 % ; 72 € × 0,9 × 0,8.
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT U_ANCIENNETE, U_TX_CALCUL, U_TX_APPLI, Price, LineTotal FROM RIN1 WHERE DocEntry=1000000", ADOcn)
        ' Each column is rounded to four decimals before the comparison.
        Assert.Equal({1.1, 20.0, 20.0, 51.84, 51.84}, Enumerable.Range(0, 5).Select(Function(i) Math.Round(CDbl(rs.Fields(i).Value), 4)).ToArray())
        rs.Close()
        ' PourAvoir is stored as "RA".
        Assert.Equal("RA", Valeur("SELECT TypeReprise FROM ORIN WHERE DocEntry=1000000"))
        ' Un document sans mode d'accusé (NULL, comme ceux du serveur) se recharge : pas de message d'échec.
        ExecuteQuery("UPDATE ORIN SET U_IXVINOR_B1M_ARMODE=NULL, U_IXVINOR_B1M_ARVALO=NULL WHERE DocEntry=1000000")
        Dim Message As String = Nothing
        ' This timer records the title of any message box that LoadDoc shows and closes it.
        ' Message stays Nothing when no box appears.
        Dim Tm As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler Tm.Tick, Sub()
                                For Each m As Form In Application.OpenForms.OfType(Of ObsaTix.frmMessageBoxOO).ToArray
                                    Message = m.Text : m.Close()
                                Next
                            End Sub
        Tm.Start()
        Using f As New frmReprise
            f.SetTypeDoc(clsFrmDocBase.enTypeDoc.Avoir)
            f.LoadDoc(1000000)
            ' The timer is stopped before the assertion, so no later box is counted.
            Tm.Stop()
            Assert.Null(Message)
            Assert.Equal("4501", Ctl(Of TextBox)(f, "tReprCmde").Text)
            Assert.Equal("51,84 €", Ctl(Of TextBox)(f, "tDocTotal").Text)
        End Using

        Using f As frmReprise = Document(clsFrmDocBase.enTypeDoc.Avoir, "C001")
            f.SetTypeReprise(frmReprise.enTypeReprise.ContreGratuite)
            ChoisitArticle(f, frmSelArticle.enMode.AVOIR, "M100", 1)
            Assert.True(f.SaveDoc())
        End Using
        ' ContreGratuite is stored as "RS" on the next DocEntry, 1000001.
        Assert.Equal("RS", Valeur("SELECT TypeReprise FROM ORIN WHERE DocEntry=1000001"))
        ' This line gets a 100 % discount, so its total is 0.
        Assert.Equal(100.0, CDbl(Valeur("SELECT DiscPrcnt FROM RIN1 WHERE DocEntry=1000001")))
        Assert.Equal(0.0, CDbl(Valeur("SELECT LineTotal FROM RIN1 WHERE DocEntry=1000001")))
    End Sub

    <Fact>
    Public Sub RetourMarmotte_EnregistreLeTransfertEtRetireLaDemande()
        Using f As frmReprise = Document(clsFrmDocBase.enTypeDoc.RetourMarmotte, "")
            Ctl(Of TextBox)(f, "tItemCode").Text = "M100"
            f.ValideLigne()
            ' M200 n'est ni dans la marmotte ni un présentoir : la ligne est refusée.
            Ctl(Of TextBox)(f, "tItemCode").Text = "M200"
            f.ValideLigne()
            Assert.True(f.SaveDoc())
        End Using
        ' The database holds only this one transfer, so no WHERE clause is needed.
        Assert.Equal("RM", Valeur("SELECT TypeReprise FROM OWTR"))
        ' Sans document d'origine choisi, la colonne reste NULL.
        Assert.True(IsDBNull(Valeur("SELECT U_IXVINOR_B1M_ORIGDOC FROM OWTR")))
        Assert.Equal("M100", Valeur("SELECT ItemCode FROM WTR1"))
        ' Saving the return removed M100's pending request, so the table is empty.
        Assert.Null(Valeur("SELECT ItemCode FROM DemandesRetour"))
    End Sub

    <Fact>
    Public Sub Inventaire_SansClient_EstEnvoyeALaProchaineSynchronisation()
        Using f As frmReprise = Document(clsFrmDocBase.enTypeDoc.Inventaire, "")
            ' LoadDoc(0) starts an empty inventory.
            f.LoadDoc(0)
            Ctl(Of TextBox)(f, "tItemCode").Text = "M200"
            Ctl(Of NumericUpDown)(f, "tQte").Value = 3
            f.ValideLigne()
            Ctl(Of CheckBox)(f, "cTransmettre").Checked = True
            Assert.True(f.SaveDoc())
        End Using
        Assert.Equal(3.0, CDbl(Valeur("SELECT Quantity FROM Inventaire WHERE ItemCode='M200'")))
        ' Checking cTransmettre stores EnvoiInventaire under the current login, here
        ' TestsDocuments.
        Assert.True(CBool(ObsaTix.Objets.LocalGetSetting("B1MC", "TestsDocuments", "EnvoiInventaire", False)))
    End Sub

    <Fact>
    Public Sub Tarifs_ListeDeBaseEtCoefficient_RemiseDuClient_BaremeDeDecote()
        ' La liste 2 du client n'a pas de prix pour M100 : liste de base 1 × 0,9.
        Assert.Equal(72.0, GetItemPriceBefDi("M100", "C001"), 4)
        ' An unknown client gets no price.
        Assert.Equal(0.0, GetItemPriceBefDi("M100", "INCONNU"))
        Assert.Equal(10.0, GetItemDiscPrcnt("M100", "C001"))
        ' C001 has a discount only for M100.
        Assert.Equal(0.0, GetItemDiscPrcnt("M200", "C001"))
        Assert.Equal(400, CalculAncienneteJours("M100"))
        Assert.Equal(0.0, CalculDecote(364))
        ' Reaching the 365-day step gives 20 %.
        Assert.Equal(20.0, CalculDecote(365))
        ' 2000 days is past the 730-day step, so the higher step, 50 %, applies.
        Assert.Equal(50.0, CalculDecote(2000))
    End Sub

    <Fact>
    Public Sub InfosProduit_ListeLesCommandesDeLArticle()
        Using f As New frmInfosProduit
            f.ItemCode = "M200"
            f.LoadListe()
            ' The list shows the order's DocEntry, 501, not its DocNum.
            Assert.Equal("501", Ctl(Of ListView)(f, "LVListeDocs").Items(0).Text)
        End Using
    End Sub
End Class
