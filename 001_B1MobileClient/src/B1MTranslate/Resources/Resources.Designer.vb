Option Strict On
Option Explicit On

Imports System

Namespace B1MTranslate.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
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
        '''  Recherche une chaîne localisée semblable à Lorem ipsum dolor sit amet, consectetur adipiscing elit. Proin cursus tincidunt lorem, nec sagittis mi dapibus dignissim. Mauris fringilla ultrices massa in maximus. In mauris ligula, accumsan a blandit vitae, lacinia eget tortor. In hac habitasse platea dictumst. Maecenas aliquet lacus quis erat congue, faucibus feugiat mauris pharetra. Donec condimentum at elit a maximus. Proin commodo non leo in accumsan. Nulla non arcu urna. Vivamus varius lectus eget quam convallis condimentum. Etiam nunc justo, molestie suscipit rutrum vitae, lacinia eget felis. In sit amet nibh lacus. Vivamus porttitor orci vitae lacus condimentum sollicitudin. Sed suscipit nibh et quam vulputate tristique.
        '''
        '''Suspendisse eleifend ornare ult [le reste de la chaîne a été tronqué]&quot;;.
        '''</summary>
        Friend ReadOnly Property LoremIpsum() As String
            Get
                Return ResourceManager.GetString("LoremIpsum", resourceCulture)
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
        '''  Recherche une chaîne localisée semblable à Qté = 0.
        '''</summary>
        Friend ReadOnly Property sreQty0() As String
            Get
                Return ResourceManager.GetString("sreQty0", resourceCulture)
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
        '''  Recherche une chaîne localisée semblable à Cette adresse existe déjà, elle va être mise à jour..
        '''</summary>
        Friend ReadOnly Property strAdresseExisteDeja() As String
            Get
                Return ResourceManager.GetString("strAdresseExisteDeja", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La liste est vide!.
        '''</summary>
        Friend ReadOnly Property strAucuneLigne() As String
            Get
                Return ResourceManager.GetString("strAucuneLigne", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous souhaitez réutiliser une Reprise précédemment partiellement complétée !
        '''Pour cela il faut que vous utilisiez le document de type &quot;Reprise Partielle&quot;.
        '''</summary>
        Friend ReadOnly Property strCheckBDDTestCommandePourReprise() As String
            Get
                Return ResourceManager.GetString("strCheckBDDTestCommandePourReprise", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à 
        '''Une mise à jour est nécessaire pour lancer l&apos;application !.
        '''</summary>
        Friend ReadOnly Property strCheckInstalledVersion_MustUpd() As String
            Get
                Return ResourceManager.GetString("strCheckInstalledVersion_MustUpd", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à 
        '''Version actuellement installée= .
        '''</summary>
        Friend ReadOnly Property strCheckInstalledVersion_Now() As String
            Get
                Return ResourceManager.GetString("strCheckInstalledVersion_Now", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Une mise à jour est dispnible.
        '''</summary>
        Friend ReadOnly Property strCheckInstalledVersion_UpdDispo() As String
            Get
                Return ResourceManager.GetString("strCheckInstalledVersion_UpdDispo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Mise à jour disponible.
        '''</summary>
        Friend ReadOnly Property strCheckInstalledVersion_Version() As String
            Get
                Return ResourceManager.GetString("strCheckInstalledVersion_Version", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Chiffrés.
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
        '''  Recherche une chaîne localisée semblable à Vous avez saisi des informations qui n&apos;ont pas été enregistrées.
        '''
        '''Voulez vous vraiment ANNULER ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeAnnuler() As String
            Get
                Return ResourceManager.GetString("strConfirmeAnnuler", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous avez saisi des informations qui n&apos;ont pas été enregistrées.
        '''
        '''Voulez vous vraiment ANNULER cette saisie ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeAnnulerDetails() As String
            Get
                Return ResourceManager.GetString("strConfirmeAnnulerDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Voulez vous sauvegarder le client comptoir?.
        '''</summary>
        Friend ReadOnly Property strConfirmeInfosClient() As String
            Get
                Return ResourceManager.GetString("strConfirmeInfosClient", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Voulez vous VRAIMENT supprimer ce document ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeSupprDoc() As String
            Get
                Return ResourceManager.GetString("strConfirmeSupprDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Voulez vous VRAIMENT supprimer cet inventaire ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeSupprInventaire() As String
            Get
                Return ResourceManager.GetString("strConfirmeSupprInventaire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Voulez vous VRAIMENT supprimer le(s) ligne(s) sélectionnée(s) ?.
        '''</summary>
        Friend ReadOnly Property strConfirmeSupprLignes() As String
            Get
                Return ResourceManager.GetString("strConfirmeSupprLignes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ce contact existe déjà : ce contact va être mis à jour..
        '''</summary>
        Friend ReadOnly Property strContactExisteDeja() As String
            Get
                Return ResourceManager.GetString("strContactExisteDeja", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le chemin de la base de données n&apos;existe pas. 
        '''Voulez vous la créer ?
        '''Ceci sera à faire une fois et sera sauvegardé pour la prochaine utilisation automatique de l&apos;application..
        '''</summary>
        Friend ReadOnly Property strCreateDB() As String
            Get
                Return ResourceManager.GetString("strCreateDB", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Veuillez d&apos;abord sélectionner un client.
        '''</summary>
        Friend ReadOnly Property strDabordSelectionnerClient() As String
            Get
                Return ResourceManager.GetString("strDabordSelectionnerClient", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Disponibilité.
        '''</summary>
        Friend ReadOnly Property strDisponibilité() As String
            Get
                Return ResourceManager.GetString("strDisponibilité", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Date de retour des montures marmitte.
        '''</summary>
        Friend ReadOnly Property strDocDateRetoursMarmotte() As String
            Get
                Return ResourceManager.GetString("strDocDateRetoursMarmotte", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur d&apos;Authentification : vérifiez votre login et mot de passe.
        '''</summary>
        Friend ReadOnly Property strEchecAuthentification() As String
            Get
                Return ResourceManager.GetString("strEchecAuthentification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à En Stock.
        '''</summary>
        Friend ReadOnly Property strEnStock() As String
            Get
                Return ResourceManager.GetString("strEnStock", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Format de la date:.
        '''</summary>
        Friend ReadOnly Property strFormatDate() As String
            Get
                Return ResourceManager.GetString("strFormatDate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous n&apos;êtes pas enregistré sur le systéme SAP. 
        '''Communiquer à votre service informatique les valeurs de cet écran.
        '''.
        '''</summary>
        Friend ReadOnly Property strFrmDoc_ErrSaveOrder() As String
            Get
                Return ResourceManager.GetString("strFrmDoc_ErrSaveOrder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à (&apos; AND (b.CardName Like &apos;%.
        '''</summary>
        Friend ReadOnly Property strFrmListeBPFilter1() As String
            Get
                Return ResourceManager.GetString("strFrmListeBPFilter1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à ORDER BY a.visitOrder&quot;).
        '''</summary>
        Friend ReadOnly Property strFrmListeBPFilter2() As String
            Get
                Return ResourceManager.GetString("strFrmListeBPFilter2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à %’ OR (b.CardFName Like &apos;%.
        '''</summary>
        Friend ReadOnly Property strFrmListeBPFilter3() As String
            Get
                Return ResourceManager.GetString("strFrmListeBPFilter3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Les valeurs du filtre ne peuvent pas etre vides !.
        '''</summary>
        Friend ReadOnly Property strFrmListeBPFilter4() As String
            Get
                Return ResourceManager.GetString("strFrmListeBPFilter4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur lors du chargement de la visite:.
        '''</summary>
        Friend ReadOnly Property strFrmListeVisites_LoadErr() As String
            Get
                Return ResourceManager.GetString("strFrmListeVisites_LoadErr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à L&apos;affichage graphique ne permet pas d&apos;afficher plus de  40 lignes (somme des montures et des accessoires).
        '''</summary>
        Friend ReadOnly Property strFrmSelArticle_MaxItemInListBox() As String
            Get
                Return ResourceManager.GetString("strFrmSelArticle_MaxItemInListBox", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Veuillez faire <Strong>une sauvegarde de la base de données</Strong> pour réduire les risques que represente cette operation!
        '''
        '''Pendant ce temps en mode connecté <strong>Les modifications ne sont plus autorisées</strong> comme la synchronisation peut rentrer en conflit avec ces modifications.
        '''
        '''Voulez vous continuer tout de meme la synchronisation ?...
        '''</summary>
        Friend ReadOnly Property strFrmSync_CheckData() As String
            Get
                Return ResourceManager.GetString("strFrmSync_CheckData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à L&apos;application doit etre connectée à Internet pour realiser la synchronisation.
        '''Veuillez vérifier votre connection ou desactiver le mode travail hors-ligne dans le menu Internet Explorer.
        '''
        '''Continuer ?&quot;.
        '''</summary>
        Friend ReadOnly Property strFrmSync_CheckInternet() As String
            Get
                Return ResourceManager.GetString("strFrmSync_CheckInternet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La synchronisation ne permet pas de renvoyer un inventaire.
        '''</summary>
        Friend ReadOnly Property strFrmSync_SendData() As String
            Get
                Return ResourceManager.GetString("strFrmSync_SendData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur lors de l&apos;initialisation:.
        '''</summary>
        Friend ReadOnly Property strFrmSync_StartErr() As String
            Get
                Return ResourceManager.GetString("strFrmSync_StartErr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le calcul du CA ne se fait qu&apos;a la date du jour..
        '''</summary>
        Friend ReadOnly Property strGraphCADateDuJour() As String
            Get
                Return ResourceManager.GetString("strGraphCADateDuJour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucune statistique ne peut être affichée pour l&apos;année .
        '''</summary>
        Friend ReadOnly Property strGraphStatManquante() As String
            Get
                Return ResourceManager.GetString("strGraphStatManquante", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gratuit.
        '''</summary>
        Friend ReadOnly Property strGratuit() As String
            Get
                Return ResourceManager.GetString("strGratuit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous devez d&apos;abord choisir une adresse puis modifier le contact..
        '''</summary>
        Friend ReadOnly Property strIdAdresseObliagtoire() As String
            Get
                Return ResourceManager.GetString("strIdAdresseObliagtoire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous n&apos;êtes pas connecté à Internet et votre version du logiciel ne peut être verifiée..
        '''</summary>
        Friend ReadOnly Property strInstallFtpVersion_Err() As String
            Get
                Return ResourceManager.GetString("strInstallFtpVersion_Err", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Une nouvelle version du logiciel est disponible.
        '''Vous proposez, maintenant, de la télécharger et de l&apos;installer.
        '''</summary>
        Friend ReadOnly Property strInstallFtpVersion_Text() As String
            Get
                Return ResourceManager.GetString("strInstallFtpVersion_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Mise à jour de votre application.
        '''</summary>
        Friend ReadOnly Property strInstallFtpVersion_Title() As String
            Get
                Return ResourceManager.GetString("strInstallFtpVersion_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le stock disponible n&apos;est plus assez grand.
        '''</summary>
        Friend ReadOnly Property strInsufficientStock() As String
            Get
                Return ResourceManager.GetString("strInsufficientStock", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le stock disponible n&apos;est plus assez grand pour: .
        '''</summary>
        Friend ReadOnly Property strInsufficientStockForItem() As String
            Get
                Return ResourceManager.GetString("strInsufficientStockForItem", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à L&apos;inventaire a été réinitialisé à 0, ce qui sera mis à jour lors de la prochaine synchronisation..
        '''</summary>
        Friend ReadOnly Property strInventaireReinitialise() As String
            Get
                Return ResourceManager.GetString("strInventaireReinitialise", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucun article sélectionne.
        '''</summary>
        Friend ReadOnly Property strItemCodeVide() As String
            Get
                Return ResourceManager.GetString("strItemCodeVide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le client doit être renseigné.
        '''</summary>
        Friend ReadOnly Property strLeClientDoitEtreRenseigné() As String
            Get
                Return ResourceManager.GetString("strLeClientDoitEtreRenseigné", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Les adresses de livraison et de facturation sont obligatoires lors de l&apos;utilisation du client comptoir.
        '''</summary>
        Friend ReadOnly Property strLesAdressesDeLivraisonEtFacturationSontObligatoiresLorsDeLutilisationDuClientComptoir() As String
            Get
                Return ResourceManager.GetString("strLesAdressesDeLivraisonEtFacturationSontObligatoiresLorsDeLutilisationDuClientCo" & _ 
                        "mptoir", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Ligne.
        '''</summary>
        Friend ReadOnly Property strLigne() As String
            Get
                Return ResourceManager.GetString("strLigne", resourceCulture)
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
        '''  Recherche une chaîne localisée semblable à Liste des Commandes.
        '''</summary>
        Friend ReadOnly Property strListeDesCommandes() As String
            Get
                Return ResourceManager.GetString("strListeDesCommandes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Liste des Renvois.
        '''</summary>
        Friend ReadOnly Property strListeDesRenvois() As String
            Get
                Return ResourceManager.GetString("strListeDesRenvois", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Liste des Reprises.
        '''</summary>
        Friend ReadOnly Property strListeDesReprises() As String
            Get
                Return ResourceManager.GetString("strListeDesReprises", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous lancez la maintenance de votre base de données, &lt;strong&gt;ceci peut durer plusieurs minutes.&lt;/strong&gt; 
        '''
        '''Pendant cette phase &lt;strong&gt;l&apos;application va etre inutilisable&lt;/strong&gt;.
        '''
        '''Voulez-vous poursuivre ces operations?.
        '''</summary>
        Friend ReadOnly Property strMaintenanceBDD31() As String
            Get
                Return ResourceManager.GetString("strMaintenanceBDD31", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La base de données à plus de 7 jours?
        '''1-No conserve seulement les deux derniers mois
        '''2-Yes Conserve seulement les deux derniers mois&lt;br&gt; + Réduction de la taille de la base de donnée (peut durer plusieurs minutes).
        '''Select one of these options..
        '''</summary>
        Friend ReadOnly Property strMaintenanceBDD7Question() As String
            Get
                Return ResourceManager.GetString("strMaintenanceBDD7Question", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Synchronisation avec le serveur terminee. 
        '''Voulez-vous utiliser la base de données la plus récente?.
        '''</summary>
        Friend ReadOnly Property StrMaintenanceBDDFin() As String
            Get
                Return ResourceManager.GetString("StrMaintenanceBDDFin", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Mise a jour.
        '''</summary>
        Friend ReadOnly Property strMiseAJour() As String
            Get
                Return ResourceManager.GetString("strMiseAJour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Un identifiant ou un mot de passe n&apos;est pas défini: pas de synchronisation avec le serveur..
        '''</summary>
        Friend ReadOnly Property strModGetter_ErrParams() As String
            Get
                Return ResourceManager.GetString("strModGetter_ErrParams", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Données envoyées et appliquées.
        '''</summary>
        Friend ReadOnly Property strModGetter_GetACK() As String
            Get
                Return ResourceManager.GetString("strModGetter_GetACK", resourceCulture)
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
        '''  Recherche une chaîne localisée semblable à Le nom du contact doit être renseigné..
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
        '''  Recherche une chaîne localisée semblable à Non chiffrés.
        '''</summary>
        Friend ReadOnly Property strNonChiffré() As String
            Get
                Return ResourceManager.GetString("strNonChiffré", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Normal.
        '''</summary>
        Friend ReadOnly Property strNormal() As String
            Get
                Return ResourceManager.GetString("strNormal", resourceCulture)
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
        '''  Recherche une chaîne localisée semblable à Appuyer &quot;Ok&quot; ou &quot;Annuler&quot; pour fermer cette fenêtre..
        '''</summary>
        Friend ReadOnly Property strOkOuAnnulerPourFermer() As String
            Get
                Return ResourceManager.GetString("strOkOuAnnulerPourFermer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Oui.
        '''</summary>
        Friend ReadOnly Property strOui() As String
            Get
                Return ResourceManager.GetString("strOui", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Par Email.
        '''</summary>
        Friend ReadOnly Property strParEMail() As String
            Get
                Return ResourceManager.GetString("strParEMail", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Par Fax.
        '''</summary>
        Friend ReadOnly Property strParFax() As String
            Get
                Return ResourceManager.GetString("strParFax", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à P.U.Vte.
        '''</summary>
        Friend ReadOnly Property strPUVte() As String
            Get
                Return ResourceManager.GetString("strPUVte", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Qté = 0.
        '''</summary>
        Friend ReadOnly Property strQteZero() As String
            Get
                Return ResourceManager.GetString("strQteZero", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Qté = 0.
        '''</summary>
        Friend ReadOnly Property strQty0() As String
            Get
                Return ResourceManager.GetString("strQty0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Commande non renseignee.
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
        '''  Recherche une chaîne localisée semblable à Reprise sous contre facturée ou gratuite via l&apos;outil de saisie cellule..
        '''</summary>
        Friend ReadOnly Property strRepriseContreGratuiteRSF() As String
            Get
                Return ResourceManager.GetString("strRepriseContreGratuiteRSF", resourceCulture)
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
        '''  Recherche une chaîne localisée semblable à Saisie de l&apos;Inventaire.
        '''</summary>
        Friend ReadOnly Property strSaisiedInventaire() As String
            Get
                Return ResourceManager.GetString("strSaisiedInventaire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous avez saisi des informations qui n&apos;ont pas été enregistrées.
        '''
        '''Voulez vous vraiment quitter ?.
        '''</summary>
        Friend ReadOnly Property strSelectionnerLigne() As String
            Get
                Return ResourceManager.GetString("strSelectionnerLigne", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Voulez vous continuer ?.
        '''</summary>
        Friend ReadOnly Property strSlpCodeNotExistingInDoc_Msg() As String
            Get
                Return ResourceManager.GetString("strSlpCodeNotExistingInDoc_Msg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Attention le commercial préféré n&apos;existe pas.
        '''</summary>
        Friend ReadOnly Property strSlpCodeNotExistingInDoc_Title() As String
            Get
                Return ResourceManager.GetString("strSlpCodeNotExistingInDoc_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La synchronisation avec SAP est en cours. Veuillez patientez..
        '''</summary>
        Friend ReadOnly Property strSynchroEnCours() As String
            Get
                Return ResourceManager.GetString("strSynchroEnCours", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à La synchronisation avec SAP est terminée..
        '''</summary>
        Friend ReadOnly Property strSynchroTerminee() As String
            Get
                Return ResourceManager.GetString("strSynchroTerminee", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Taux d&apos;application.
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
        '''  Recherche une chaîne localisée semblable à Type de document inattendu:.
        '''</summary>
        Friend ReadOnly Property strTypeDeDocumentInattendu() As String
            Get
                Return ResourceManager.GetString("strTypeDeDocumentInattendu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Up.
        '''</summary>
        Friend ReadOnly Property strUP() As String
            Get
                Return ResourceManager.GetString("strUP", resourceCulture)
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
