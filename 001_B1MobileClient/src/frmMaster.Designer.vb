<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMaster
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MenuPrincipal = New System.Windows.Forms.MenuStrip()
        Me.mClients = New System.Windows.Forms.ToolStripMenuItem()
        Me.mListeClients = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSepClients = New System.Windows.Forms.ToolStripSeparator()
        Me.mPremier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPrecedent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSuivant = New System.Windows.Forms.ToolStripMenuItem()
        Me.mDernier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mDocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mNouvelleCommande = New System.Windows.Forms.ToolStripMenuItem()
        Me.mInventaire = New System.Windows.Forms.ToolStripMenuItem()
        Me.mDemandesRetour = New System.Windows.Forms.ToolStripMenuItem()
        Me.mVisites = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSynchro = New System.Windows.Forms.ToolStripMenuItem()
        Me.lTitre = New System.Windows.Forms.Label()
        Me.lvDocs = New System.Windows.Forms.ListView()
        Me.colType = New System.Windows.Forms.ColumnHeader()
        Me.colDocEntry = New System.Windows.Forms.ColumnHeader()
        Me.colDate = New System.Windows.Forms.ColumnHeader()
        Me.colCardCode = New System.Windows.Forms.ColumnHeader()
        Me.colCardName = New System.Windows.Forms.ColumnHeader()
        Me.colStatut = New System.Windows.Forms.ColumnHeader()
        Me.MenuPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmMaster (conteneur MDI avant l'ajout des autres contrôles : la zone MDI occupe le reste)
        '
        Me.IsMdiContainer = True
        '
        'MenuPrincipal
        '
        Me.MenuPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mClients, Me.mDocuments, Me.mDemandesRetour, Me.mVisites, Me.mSynchro})
        Me.MenuPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.MenuPrincipal.Name = "MenuPrincipal"
        Me.MenuPrincipal.Size = New System.Drawing.Size(1000, 24)
        Me.MenuPrincipal.TabIndex = 0
        '
        'mClients
        '
        Me.mClients.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mListeClients, Me.mSepClients, Me.mPremier, Me.mPrecedent, Me.mSuivant, Me.mDernier})
        Me.mClients.Name = "mClients"
        Me.mClients.Text = "&Clients"
        '
        'mListeClients
        '
        Me.mListeClients.Name = "mListeClients"
        Me.mListeClients.Text = "&Liste des clients"
        '
        'mSepClients
        '
        Me.mSepClients.Name = "mSepClients"
        '
        'mPremier
        '
        Me.mPremier.Enabled = False
        Me.mPremier.Name = "mPremier"
        Me.mPremier.Text = "&Premier client"
        '
        'mPrecedent
        '
        Me.mPrecedent.Enabled = False
        Me.mPrecedent.Name = "mPrecedent"
        Me.mPrecedent.Text = "Client p&récédent"
        '
        'mSuivant
        '
        Me.mSuivant.Enabled = False
        Me.mSuivant.Name = "mSuivant"
        Me.mSuivant.Text = "Client &suivant"
        '
        'mDernier
        '
        Me.mDernier.Enabled = False
        Me.mDernier.Name = "mDernier"
        Me.mDernier.Text = "&Dernier client"
        '
        'mDocuments
        '
        Me.mDocuments.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mNouvelleCommande, Me.mInventaire})
        Me.mDocuments.Name = "mDocuments"
        Me.mDocuments.Text = "&Documents"
        '
        'mNouvelleCommande
        '
        Me.mNouvelleCommande.Name = "mNouvelleCommande"
        Me.mNouvelleCommande.Text = "&Nouvelle commande"
        '
        'mInventaire
        '
        Me.mInventaire.Name = "mInventaire"
        Me.mInventaire.Text = "Saisie de l'&inventaire"
        '
        'mDemandesRetour
        '
        Me.mDemandesRetour.Name = "mDemandesRetour"
        Me.mDemandesRetour.Text = "Demandes de &retour"
        '
        'mVisites
        '
        Me.mVisites.Name = "mVisites"
        Me.mVisites.Text = "&Visites"
        '
        'mSynchro
        '
        Me.mSynchro.Name = "mSynchro"
        Me.mSynchro.Text = "&Synchronisation"
        '
        'lTitre
        '
        Me.lTitre.Dock = System.Windows.Forms.DockStyle.Top
        Me.lTitre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lTitre.Name = "lTitre"
        Me.lTitre.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.lTitre.Size = New System.Drawing.Size(1000, 30)
        Me.lTitre.TabIndex = 1
        Me.lTitre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvDocs : documents locaux pas encore acquittés par le serveur
        '
        Me.lvDocs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colType, Me.colDocEntry, Me.colDate, Me.colCardCode, Me.colCardName, Me.colStatut})
        Me.lvDocs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lvDocs.FullRowSelect = True
        Me.lvDocs.HideSelection = False
        Me.lvDocs.MultiSelect = False
        Me.lvDocs.Name = "lvDocs"
        Me.lvDocs.Size = New System.Drawing.Size(1000, 180)
        Me.lvDocs.TabIndex = 2
        Me.lvDocs.UseCompatibleStateImageBehavior = False
        Me.lvDocs.View = System.Windows.Forms.View.Details
        '
        'colonnes de lvDocs
        '
        Me.colType.Text = "Document"
        Me.colType.Width = 220
        Me.colDocEntry.Text = "N°"
        Me.colDocEntry.Width = 80
        Me.colDate.Text = "Date"
        Me.colDate.Width = 90
        Me.colCardCode.Text = "Client"
        Me.colCardCode.Width = 110
        Me.colCardName.Text = "Nom"
        Me.colCardName.Width = 300
        Me.colStatut.Text = "Statut"
        Me.colStatut.Width = 160
        '
        'frmMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.lvDocs)
        Me.Controls.Add(Me.lTitre)
        Me.Controls.Add(Me.MenuPrincipal)
        Me.MainMenuStrip = Me.MenuPrincipal
        Me.Name = "frmMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Text = "B1MobileClient"
        Me.MenuPrincipal.ResumeLayout(False)
        Me.MenuPrincipal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuPrincipal As System.Windows.Forms.MenuStrip
    Friend WithEvents mClients As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mListeClients As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSepClients As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mPremier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mPrecedent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSuivant As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mDernier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mDocuments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mNouvelleCommande As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mInventaire As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mDemandesRetour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mVisites As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSynchro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lTitre As System.Windows.Forms.Label
    Friend WithEvents lvDocs As System.Windows.Forms.ListView
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDocEntry As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCardCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCardName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStatut As System.Windows.Forms.ColumnHeader
End Class
