Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("B1MobileClient.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _120px_Gnome_application_exit_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("120px-Gnome-application-exit-16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_down_orange_18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_down_orange_18", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_enter2_bleu_2_20x14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_enter2_bleu_2_20x14", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_enter2_bleu_3_19x13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_enter2_bleu_3_19x13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_enter3_orange_20x14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_enter3_orange_20x14", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_sbo88() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_sbo88", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arrow_up_orange_18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_up_orange_18", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Boule_eteinte_16_fg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Boule_eteinte_16_fg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gnome_globe_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gnome-globe_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lunettes_3D_2_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lunettes_3D_2_small", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Merge_split_transwiki_default_2_14x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Merge-split-transwiki_default_2_14x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Messages() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Messages", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Provider() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Provider", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property search() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("search", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property search4people() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("search4people", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ajouter.
        '''</summary>
        Friend ReadOnly Property str_Ajouter() As String
            Get
                Return ResourceManager.GetString("str_Ajouter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Annuler.
        '''</summary>
        Friend ReadOnly Property str_Annuler() As String
            Get
                Return ResourceManager.GetString("str_Annuler", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fermer.
        '''</summary>
        Friend ReadOnly Property str_Fermer() As String
            Get
                Return ResourceManager.GetString("str_Fermer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Valider.
        '''</summary>
        Friend ReadOnly Property str_Valider() As String
            Get
                Return ResourceManager.GetString("str_Valider", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cette adresse existe déjà.
        '''</summary>
        Friend ReadOnly Property strAdresseExisteDeja() As String
            Get
                Return ResourceManager.GetString("strAdresseExisteDeja", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucune ligne trouvée. Modifier la recherche.
        '''</summary>
        Friend ReadOnly Property strAucuneLigne() As String
            Get
                Return ResourceManager.GetString("strAucuneLigne", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Chiffré.
        '''</summary>
        Friend ReadOnly Property strChiffré() As String
            Get
                Return ResourceManager.GetString("strChiffré", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Commande.
        '''</summary>
        Friend ReadOnly Property strCommande() As String
            Get
                Return ResourceManager.GetString("strCommande", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Confirmez-vous l&apos;annulation du document ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeAnnuler() As String
            Get
                Return ResourceManager.GetString("strConfirmeAnnuler", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Confirmez-vous l&apos;annulation de cette ligne ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeAnnulerDetails() As String
            Get
                Return ResourceManager.GetString("strConfirmeAnnulerDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Confirmez-vous la sélection de ce client ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeInfosClient() As String
            Get
                Return ResourceManager.GetString("strConfirmeInfosClient", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Confirmez-vous la suppression de ce document ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeSupprDoc() As String
            Get
                Return ResourceManager.GetString("strConfirmeSupprDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Confirmez-vous la suppression de toutes les lignes de cet inventaire ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeSupprInventaire() As String
            Get
                Return ResourceManager.GetString("strConfirmeSupprInventaire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Confirmez-vous la suppression de toutes les lignes de ce document ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeSupprLignes() As String
            Get
                Return ResourceManager.GetString("strConfirmeSupprLignes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ce contact existe déjà.
        '''</summary>
        Friend ReadOnly Property strContactExisteDeja() As String
            Get
                Return ResourceManager.GetString("strContactExisteDeja", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Sélectionnez un client.
        '''</summary>
        Friend ReadOnly Property strDabordSelectionnerClient() As String
            Get
                Return ResourceManager.GetString("strDabordSelectionnerClient", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Echec authentification.
        '''</summary>
        Friend ReadOnly Property strEchecAuthentification() As String
            Get
                Return ResourceManager.GetString("strEchecAuthentification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Pas de chiffre d&apos;affaire au jour de la consultation, impossible d&apos;afficher le meilleur score individuel.
        '''</summary>
        Friend ReadOnly Property strGraphCADateDuJour() As String
            Get
                Return ResourceManager.GetString("strGraphCADateDuJour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à L&apos;utilisateur %1 doit avoir les statistiques saisies dans B1 pour voir ce graphique.
        '''</summary>
        Friend ReadOnly Property strGraphStatManquante() As String
            Get
                Return ResourceManager.GetString("strGraphStatManquante", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Code adresse obligatoire.
        '''</summary>
        Friend ReadOnly Property strIdAdresseObliagtoire() As String
            Get
                Return ResourceManager.GetString("strIdAdresseObliagtoire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Inventaire réinitialisé.
        '''</summary>
        Friend ReadOnly Property strInventaireReinitialise() As String
            Get
                Return ResourceManager.GetString("strInventaireReinitialise", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le client doit d&apos;abord être renseigné.
        '''</summary>
        Friend ReadOnly Property strLeClientDoitEtreRenseigné() As String
            Get
                Return ResourceManager.GetString("strLeClientDoitEtreRenseigné", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous devez renseigner l&apos;adresse de livraison ainsi que l&apos;adresse de facturation..
        '''</summary>
        Friend ReadOnly Property strLesAdressesDeLivraisonEtFacturationSontObligatoiresLorsDeLutilisationDuClientComptoir() As String
            Get
                Return ResourceManager.GetString("strLesAdressesDeLivraisonEtFacturationSontObligatoiresLorsDeLutilisationDuClientComptoir", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Lignes.
        '''</summary>
        Friend ReadOnly Property strLignes() As String
            Get
                Return ResourceManager.GetString("strLignes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Liste des commandes.
        '''</summary>
        Friend ReadOnly Property strListeDesCommandes() As String
            Get
                Return ResourceManager.GetString("strListeDesCommandes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Liste des retours de marchandise.
        '''</summary>
        Friend ReadOnly Property strListeDesRenvois() As String
            Get
                Return ResourceManager.GetString("strListeDesRenvois", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Liste des reprises non renseignées.
        '''</summary>
        Friend ReadOnly Property strListeDesReprises() As String
            Get
                Return ResourceManager.GetString("strListeDesReprises", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Mise à jour.
        '''</summary>
        Friend ReadOnly Property strMiseAJour() As String
            Get
                Return ResourceManager.GetString("strMiseAJour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Montures à retourner.
        '''</summary>
        Friend ReadOnly Property strMonturesARetourner() As String
            Get
                Return ResourceManager.GetString("strMonturesARetourner", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Veuillez entrer un nom de contact.
        '''</summary>
        Friend ReadOnly Property strNomContactObligatoire() As String
            Get
                Return ResourceManager.GetString("strNomContactObligatoire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Non.
        '''</summary>
        Friend ReadOnly Property strNon() As String
            Get
                Return ResourceManager.GetString("strNon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Non chiffré.
        '''</summary>
        Friend ReadOnly Property strNonChiffré() As String
            Get
                Return ResourceManager.GetString("strNonChiffré", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ok.
        '''</summary>
        Friend ReadOnly Property strOk() As String
            Get
                Return ResourceManager.GetString("strOk", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ok ou annuler pour fermer.
        '''</summary>
        Friend ReadOnly Property strOkOuAnnulerPourFermer() As String
            Get
                Return ResourceManager.GetString("strOkOuAnnulerPourFermer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à par eMail.
        '''</summary>
        Friend ReadOnly Property strParEMail() As String
            Get
                Return ResourceManager.GetString("strParEMail", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à par fax.
        '''</summary>
        Friend ReadOnly Property strParFax() As String
            Get
                Return ResourceManager.GetString("strParFax", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Prix unit traité.
        '''</summary>
        Friend ReadOnly Property strPUVte() As String
            Get
                Return ResourceManager.GetString("strPUVte", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ligne de reprise non renseignée ou trop de reprise par rapport au motif de retour.
        '''</summary>
        Friend ReadOnly Property strReprCmdeNonRens() As String
            Get
                Return ResourceManager.GetString("strReprCmdeNonRens", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Reprise.
        '''</summary>
        Friend ReadOnly Property strReprise() As String
            Get
                Return ResourceManager.GetString("strReprise", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Retour de montures sorties de collection.
        '''</summary>
        Friend ReadOnly Property strRetourDeMonturesSortiesDeCollection() As String
            Get
                Return ResourceManager.GetString("strRetourDeMonturesSortiesDeCollection", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Saisie d&apos;inventaire.
        '''</summary>
        Friend ReadOnly Property strSaisiedInventaire() As String
            Get
                Return ResourceManager.GetString("strSaisiedInventaire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Sélectionnez une ligne.
        '''</summary>
        Friend ReadOnly Property strSelectionnerLigne() As String
            Get
                Return ResourceManager.GetString("strSelectionnerLigne", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Synchronisation en cours, veuillez patienter.
        '''</summary>
        Friend ReadOnly Property strSynchroEnCours() As String
            Get
                Return ResourceManager.GetString("strSynchroEnCours", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Synchronisation terminée, vous pouvez utiliser le logiciel.
        '''</summary>
        Friend ReadOnly Property strSynchroTerminee() As String
            Get
                Return ResourceManager.GetString("strSynchroTerminee", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Taux appliqué.
        '''</summary>
        Friend ReadOnly Property strTauxAppl() As String
            Get
                Return ResourceManager.GetString("strTauxAppl", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Taux calculé.
        '''</summary>
        Friend ReadOnly Property strTauxCalc() As String
            Get
                Return ResourceManager.GetString("strTauxCalc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Type de document inattendu.
        '''</summary>
        Friend ReadOnly Property strTypeDeDocumentInattendu() As String
            Get
                Return ResourceManager.GetString("strTypeDeDocumentInattendu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TableNew() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TableNew", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
