Partial Class frmBP
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBP))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.LVContacts = New System.Windows.Forms.ListView()
        Me.Nom = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.bEmailContact = New System.Windows.Forms.Button()
        Me.CntE_MailL = New System.Windows.Forms.TextBox()
        Me.CntCellolar = New System.Windows.Forms.TextBox()
        Me.CntTel2 = New System.Windows.Forms.TextBox()
        Me.CntTel1 = New System.Windows.Forms.TextBox()
        Me.CntAddress = New System.Windows.Forms.TextBox()
        Me.CntPosition = New System.Windows.Forms.TextBox()
        Me.CntTitle = New System.Windows.Forms.TextBox()
        Me.CntName = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lTitre = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CntFax = New System.Windows.Forms.TextBox()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.bNouvCon = New System.Windows.Forms.Button()
        Me.bSupCon = New System.Windows.Forms.Button()
        Me.bModCon = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TVAdresses = New System.Windows.Forms.TreeView()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Country = New System.Windows.Forms.TextBox()
        Me.State = New System.Windows.Forms.TextBox()
        Me.County = New System.Windows.Forms.TextBox()
        Me.ZipCode = New System.Windows.Forms.TextBox()
        Me.City = New System.Windows.Forms.TextBox()
        Me.Block = New System.Windows.Forms.TextBox()
        Me.Street = New System.Windows.Forms.TextBox()
        Me.Address = New System.Windows.Forms.TextBox()
        Me.AdrTypeFact = New System.Windows.Forms.RadioButton()
        Me.AdrTypeLivr = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.bNouvAdr = New System.Windows.Forms.Button()
        Me.bSupAdr = New System.Windows.Forms.Button()
        Me.bModAdr = New System.Windows.Forms.Button()
        Me.CardCode = New System.Windows.Forms.TextBox()
        Me.strCardType = New System.Windows.Forms.ComboBox()
        Me.CardName = New System.Windows.Forms.TextBox()
        Me.GroupName = New System.Windows.Forms.TextBox()
        Me.Tabs = New System.Windows.Forms.TabControl()
        Me.TabDetails = New System.Windows.Forms.TabPage()
        Me.TableLayoutKSClientActif = New System.Windows.Forms.TableLayoutPanel()
        Me.rCliInactif = New System.Windows.Forms.RadioButton()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.rCliActif = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.U_IXVINOR_B1M_HDEJOUV = New ctrlHourSelect()
        Me.U_IXVINOR_B1M_HORFERM = New ctrlHourSelect()
        Me.U_IXVINOR_B1M_HDEJFERM = New ctrlHourSelect()
        Me.U_IXVINOR_B1M_HOROUV = New ctrlHourSelect()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.cDimanche = New System.Windows.Forms.CheckBox()
        Me.cSamedi = New System.Windows.Forms.CheckBox()
        Me.cLundi = New System.Windows.Forms.CheckBox()
        Me.cMardi = New System.Windows.Forms.CheckBox()
        Me.cMercredi = New System.Windows.Forms.CheckBox()
        Me.cJeudi = New System.Windows.Forms.CheckBox()
        Me.cVendredi = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.SoldeEchu = New System.Windows.Forms.TextBox()
        Me.strU_TYPESAV = New System.Windows.Forms.TextBox()
        Me.strU_ImpCom = New System.Windows.Forms.ComboBox()
        Me.bMailTo = New System.Windows.Forms.Button()
        Me.E_Mail = New System.Windows.Forms.TextBox()
        Me.Phone1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.QryGroup17 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Fax = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanelKSGroupements = New System.Windows.Forms.TableLayoutPanel()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.U_IXVINOR_nGrpmt = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.U_IXVINOR_nSsGrpmt = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.U_IXVINOR_nEnseigne = New System.Windows.Forms.TextBox()
        Me.TabContacts = New System.Windows.Forms.TabPage()
        Me.TabAdresses = New System.Windows.Forms.TabPage()
        Me.TabHistoCdes = New System.Windows.Forms.TabPage()
        Me.LVCommandes = New System.Windows.Forms.ListView()
        Me.cDocEntry = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cDocNum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cDocDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cCardCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cCardName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cNumAtCard = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cDocDueDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cstrDocStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cQteLivTotal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cDocTotal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabHistoRep = New System.Windows.Forms.TabPage()
        Me.LVReprises = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabHistoCRM = New System.Windows.Forms.TabPage()
        Me.LVActivites = New System.Windows.Forms.ListView()
        Me.ClgCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Recontact = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.strBeginTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.strCntctType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Memo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SlpName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Details = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.U_IXVINOR_NbPieces = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.U_IXVINOR_ProcRapp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.U_IXVINOR_ProcVisite = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabHistoSAV = New System.Windows.Forms.TabPage()
        Me.LVSAV = New System.Windows.Forms.ListView()
        Me.callID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Contact = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.strCallType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.subject = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.createDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.assignee = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.strStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.closeDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabStats = New System.Windows.Forms.TabPage()
        Me.dgStatsMarque = New System.Windows.Forms.DataGridView()
        Me.dgStatsMarquesTotaux = New System.Windows.Forms.DataGridView()
        Me.TabStatsReprises = New System.Windows.Forms.TabPage()
        Me.dgStatsMarqueReprises = New System.Windows.Forms.DataGridView()
        Me.dgStatsMarqueReprisesTotaux = New System.Windows.Forms.DataGridView()
        Me.TabGraphCA = New System.Windows.Forms.TabPage()
        Me.CaGraphPanel = New System.Windows.Forms.Panel()
        Me.TabLivrabilite = New System.Windows.Forms.TabPage()
        Me.LVLivra = New System.Windows.Forms.ListView()
        Me.n = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Ref = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CodeArticle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Descr = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Quantite = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LivraisonDemande = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ResteALivrer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Disponibilite = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Delai = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.bFermer = New System.Windows.Forms.Button()
        Me.CBPCardName = New System.Windows.Forms.TextBox()
        Me.ChannlBP = New System.Windows.Forms.TextBox()
        Me.bCommande = New System.Windows.Forms.Button()
        Me.bRepriseGratuite = New System.Windows.Forms.Button()
        Me.bReprise = New System.Windows.Forms.Button()
        Me.bVisite = New System.Windows.Forms.Button()
        Me.bPDVlies = New System.Windows.Forms.Button()
        Me.bDemandeLivr = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.Tabs.SuspendLayout()
        Me.TabDetails.SuspendLayout()
        Me.TableLayoutKSClientActif.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanelKSGroupements.SuspendLayout()
        Me.TabContacts.SuspendLayout()
        Me.TabAdresses.SuspendLayout()
        Me.TabHistoCdes.SuspendLayout()
        Me.TabHistoRep.SuspendLayout()
        Me.TabHistoCRM.SuspendLayout()
        Me.TabHistoSAV.SuspendLayout()
        Me.TabStats.SuspendLayout()
        CType(Me.dgStatsMarque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgStatsMarquesTotaux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabStatsReprises.SuspendLayout()
        CType(Me.dgStatsMarqueReprises, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgStatsMarqueReprisesTotaux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGraphCA.SuspendLayout()
        Me.TabLivrabilite.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LVContacts)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel20)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel21)
        '
        'LVContacts
        '
        Me.LVContacts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Nom})
        resources.ApplyResources(Me.LVContacts, "LVContacts")
        Me.LVContacts.FullRowSelect = True
        Me.LVContacts.GridLines = True
        Me.LVContacts.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LVContacts.HideSelection = False
        Me.LVContacts.MultiSelect = False
        Me.LVContacts.Name = "LVContacts"
        Me.LVContacts.UseCompatibleStateImageBehavior = False
        Me.LVContacts.View = System.Windows.Forms.View.Details
        '
        'Nom
        '
        resources.ApplyResources(Me.Nom, "Nom")
        '
        'Panel20
        '
        resources.ApplyResources(Me.Panel20, "Panel20")
        Me.Panel20.Controls.Add(Me.TableLayoutPanel5)
        Me.Panel20.Name = "Panel20"
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.bEmailContact, 2, 8)
        Me.TableLayoutPanel5.Controls.Add(Me.CntE_MailL, 1, 8)
        Me.TableLayoutPanel5.Controls.Add(Me.CntCellolar, 1, 6)
        Me.TableLayoutPanel5.Controls.Add(Me.CntTel2, 1, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.CntTel1, 1, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.CntAddress, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.CntPosition, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.CntTitle, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.CntName, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label16, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.lTitre, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label18, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Label19, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.Label20, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.Label21, 0, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.Label17, 0, 6)
        Me.TableLayoutPanel5.Controls.Add(Me.Label22, 0, 7)
        Me.TableLayoutPanel5.Controls.Add(Me.Label23, 0, 8)
        Me.TableLayoutPanel5.Controls.Add(Me.CntFax, 1, 7)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'bEmailContact
        '
        resources.ApplyResources(Me.bEmailContact, "bEmailContact")
        Me.bEmailContact.Name = "bEmailContact"
        Me.bEmailContact.UseVisualStyleBackColor = True
        '
        'CntE_MailL
        '
        resources.ApplyResources(Me.CntE_MailL, "CntE_MailL")
        Me.CntE_MailL.Name = "CntE_MailL"
        '
        'CntCellolar
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.CntCellolar, 2)
        resources.ApplyResources(Me.CntCellolar, "CntCellolar")
        Me.CntCellolar.Name = "CntCellolar"
        '
        'CntTel2
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.CntTel2, 2)
        resources.ApplyResources(Me.CntTel2, "CntTel2")
        Me.CntTel2.Name = "CntTel2"
        '
        'CntTel1
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.CntTel1, 2)
        resources.ApplyResources(Me.CntTel1, "CntTel1")
        Me.CntTel1.Name = "CntTel1"
        '
        'CntAddress
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.CntAddress, 2)
        resources.ApplyResources(Me.CntAddress, "CntAddress")
        Me.CntAddress.Name = "CntAddress"
        '
        'CntPosition
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.CntPosition, 2)
        resources.ApplyResources(Me.CntPosition, "CntPosition")
        Me.CntPosition.Name = "CntPosition"
        '
        'CntTitle
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.CntTitle, 2)
        resources.ApplyResources(Me.CntTitle, "CntTitle")
        Me.CntTitle.Name = "CntTitle"
        '
        'CntName
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.CntName, 2)
        resources.ApplyResources(Me.CntName, "CntName")
        Me.CntName.Name = "CntName"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'lTitre
        '
        resources.ApplyResources(Me.lTitre, "lTitre")
        Me.lTitre.Name = "lTitre"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'CntFax
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.CntFax, 2)
        resources.ApplyResources(Me.CntFax, "CntFax")
        Me.CntFax.Name = "CntFax"
        '
        'Panel21
        '
        resources.ApplyResources(Me.Panel21, "Panel21")
        Me.Panel21.Controls.Add(Me.TableLayoutPanel6)
        Me.Panel21.Name = "Panel21"
        '
        'TableLayoutPanel6
        '
        resources.ApplyResources(Me.TableLayoutPanel6, "TableLayoutPanel6")
        Me.TableLayoutPanel6.Controls.Add(Me.bNouvCon, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.bSupCon, 3, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.bModCon, 2, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        '
        'bNouvCon
        '
        resources.ApplyResources(Me.bNouvCon, "bNouvCon")
        Me.bNouvCon.Name = "bNouvCon"
        Me.bNouvCon.UseVisualStyleBackColor = True
        '
        'bSupCon
        '
        resources.ApplyResources(Me.bSupCon, "bSupCon")
        Me.bSupCon.Name = "bSupCon"
        Me.bSupCon.UseVisualStyleBackColor = True
        '
        'bModCon
        '
        resources.ApplyResources(Me.bModCon, "bModCon")
        Me.bModCon.Name = "bModCon"
        Me.bModCon.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TVAdresses)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TableLayoutPanel7)
        Me.SplitContainer2.Panel2.Controls.Add(Me.TableLayoutPanel8)
        '
        'TVAdresses
        '
        resources.ApplyResources(Me.TVAdresses, "TVAdresses")
        Me.TVAdresses.HideSelection = False
        Me.TVAdresses.Name = "TVAdresses"
        '
        'TableLayoutPanel7
        '
        resources.ApplyResources(Me.TableLayoutPanel7, "TableLayoutPanel7")
        Me.TableLayoutPanel7.Controls.Add(Me.Country, 1, 8)
        Me.TableLayoutPanel7.Controls.Add(Me.State, 1, 7)
        Me.TableLayoutPanel7.Controls.Add(Me.County, 1, 6)
        Me.TableLayoutPanel7.Controls.Add(Me.ZipCode, 1, 5)
        Me.TableLayoutPanel7.Controls.Add(Me.City, 1, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Block, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Street, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Address, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.AdrTypeFact, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.AdrTypeLivr, 4, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label3, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label11, 0, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.Label12, 0, 5)
        Me.TableLayoutPanel7.Controls.Add(Me.Label13, 0, 6)
        Me.TableLayoutPanel7.Controls.Add(Me.Label14, 0, 7)
        Me.TableLayoutPanel7.Controls.Add(Me.Label15, 0, 8)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        '
        'Country
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.Country, 5)
        resources.ApplyResources(Me.Country, "Country")
        Me.Country.Name = "Country"
        '
        'State
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.State, 5)
        resources.ApplyResources(Me.State, "State")
        Me.State.Name = "State"
        '
        'County
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.County, 5)
        resources.ApplyResources(Me.County, "County")
        Me.County.Name = "County"
        '
        'ZipCode
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.ZipCode, 5)
        resources.ApplyResources(Me.ZipCode, "ZipCode")
        Me.ZipCode.Name = "ZipCode"
        '
        'City
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.City, 5)
        resources.ApplyResources(Me.City, "City")
        Me.City.Name = "City"
        '
        'Block
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.Block, 5)
        resources.ApplyResources(Me.Block, "Block")
        Me.Block.Name = "Block"
        '
        'Street
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.Street, 5)
        resources.ApplyResources(Me.Street, "Street")
        Me.Street.Name = "Street"
        '
        'Address
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.Address, 5)
        resources.ApplyResources(Me.Address, "Address")
        Me.Address.Name = "Address"
        '
        'AdrTypeFact
        '
        resources.ApplyResources(Me.AdrTypeFact, "AdrTypeFact")
        Me.AdrTypeFact.Name = "AdrTypeFact"
        Me.AdrTypeFact.TabStop = True
        Me.AdrTypeFact.UseVisualStyleBackColor = True
        '
        'AdrTypeLivr
        '
        resources.ApplyResources(Me.AdrTypeLivr, "AdrTypeLivr")
        Me.AdrTypeLivr.Name = "AdrTypeLivr"
        Me.AdrTypeLivr.TabStop = True
        Me.AdrTypeLivr.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'TableLayoutPanel8
        '
        resources.ApplyResources(Me.TableLayoutPanel8, "TableLayoutPanel8")
        Me.TableLayoutPanel8.Controls.Add(Me.bNouvAdr, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.bSupAdr, 3, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.bModAdr, 2, 0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        '
        'bNouvAdr
        '
        resources.ApplyResources(Me.bNouvAdr, "bNouvAdr")
        Me.bNouvAdr.Name = "bNouvAdr"
        Me.bNouvAdr.UseVisualStyleBackColor = True
        '
        'bSupAdr
        '
        resources.ApplyResources(Me.bSupAdr, "bSupAdr")
        Me.bSupAdr.Name = "bSupAdr"
        Me.bSupAdr.UseVisualStyleBackColor = True
        '
        'bModAdr
        '
        resources.ApplyResources(Me.bModAdr, "bModAdr")
        Me.bModAdr.Name = "bModAdr"
        Me.bModAdr.UseVisualStyleBackColor = True
        '
        'CardCode
        '
        resources.ApplyResources(Me.CardCode, "CardCode")
        Me.CardCode.Name = "CardCode"
        '
        'strCardType
        '
        resources.ApplyResources(Me.strCardType, "strCardType")
        Me.strCardType.FormattingEnabled = True
        Me.strCardType.Name = "strCardType"
        '
        'CardName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.CardName, 3)
        resources.ApplyResources(Me.CardName, "CardName")
        Me.CardName.Name = "CardName"
        '
        'GroupName
        '
        resources.ApplyResources(Me.GroupName, "GroupName")
        Me.GroupName.Name = "GroupName"
        '
        'Tabs
        '
        Me.Tabs.Controls.Add(Me.TabDetails)
        Me.Tabs.Controls.Add(Me.TabContacts)
        Me.Tabs.Controls.Add(Me.TabAdresses)
        Me.Tabs.Controls.Add(Me.TabHistoCdes)
        Me.Tabs.Controls.Add(Me.TabHistoRep)
        Me.Tabs.Controls.Add(Me.TabHistoCRM)
        Me.Tabs.Controls.Add(Me.TabHistoSAV)
        Me.Tabs.Controls.Add(Me.TabStats)
        Me.Tabs.Controls.Add(Me.TabStatsReprises)
        Me.Tabs.Controls.Add(Me.TabGraphCA)
        Me.Tabs.Controls.Add(Me.TabLivrabilite)
        resources.ApplyResources(Me.Tabs, "Tabs")
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedIndex = 0
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.TableLayoutKSClientActif)
        Me.TabDetails.Controls.Add(Me.TableLayoutPanel3)
        Me.TabDetails.Controls.Add(Me.TableLayoutPanel2)
        Me.TabDetails.Controls.Add(Me.TableLayoutPanelKSGroupements)
        resources.ApplyResources(Me.TabDetails, "TabDetails")
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.UseVisualStyleBackColor = True
        '
        'TableLayoutKSClientActif
        '
        resources.ApplyResources(Me.TableLayoutKSClientActif, "TableLayoutKSClientActif")
        Me.TableLayoutKSClientActif.Controls.Add(Me.rCliInactif, 2, 0)
        Me.TableLayoutKSClientActif.Controls.Add(Me.Label35, 0, 0)
        Me.TableLayoutKSClientActif.Controls.Add(Me.rCliActif, 1, 0)
        Me.TableLayoutKSClientActif.Name = "TableLayoutKSClientActif"
        '
        'rCliInactif
        '
        resources.ApplyResources(Me.rCliInactif, "rCliInactif")
        Me.rCliInactif.Name = "rCliInactif"
        Me.rCliInactif.TabStop = True
        Me.rCliInactif.UseVisualStyleBackColor = True
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        '
        'rCliActif
        '
        resources.ApplyResources(Me.rCliActif, "rCliActif")
        Me.rCliActif.Name = "rCliActif"
        Me.rCliActif.TabStop = True
        Me.rCliActif.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.U_IXVINOR_B1M_HDEJOUV, 5, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.U_IXVINOR_B1M_HORFERM, 5, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.U_IXVINOR_B1M_HDEJFERM, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.U_IXVINOR_B1M_HOROUV, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label25, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label30, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label26, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label29, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label27, 4, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label28, 4, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label31, 0, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'U_IXVINOR_B1M_HDEJOUV
        '
        Me.U_IXVINOR_B1M_HDEJOUV.AutoValidateHeure = True
        resources.ApplyResources(Me.U_IXVINOR_B1M_HDEJOUV, "U_IXVINOR_B1M_HDEJOUV")
        Me.U_IXVINOR_B1M_HDEJOUV.EndHour = 21
        Me.U_IXVINOR_B1M_HDEJOUV.FormattingEnabled = True
        Me.U_IXVINOR_B1M_HDEJOUV.Name = "U_IXVINOR_B1M_HDEJOUV"
        '
        'U_IXVINOR_B1M_HORFERM
        '
        Me.U_IXVINOR_B1M_HORFERM.AutoValidateHeure = True
        resources.ApplyResources(Me.U_IXVINOR_B1M_HORFERM, "U_IXVINOR_B1M_HORFERM")
        Me.U_IXVINOR_B1M_HORFERM.EndHour = 21
        Me.U_IXVINOR_B1M_HORFERM.FormattingEnabled = True
        Me.U_IXVINOR_B1M_HORFERM.Name = "U_IXVINOR_B1M_HORFERM"
        '
        'U_IXVINOR_B1M_HDEJFERM
        '
        Me.U_IXVINOR_B1M_HDEJFERM.AutoValidateHeure = True
        resources.ApplyResources(Me.U_IXVINOR_B1M_HDEJFERM, "U_IXVINOR_B1M_HDEJFERM")
        Me.U_IXVINOR_B1M_HDEJFERM.EndHour = 21
        Me.U_IXVINOR_B1M_HDEJFERM.FormattingEnabled = True
        Me.U_IXVINOR_B1M_HDEJFERM.Name = "U_IXVINOR_B1M_HDEJFERM"
        '
        'U_IXVINOR_B1M_HOROUV
        '
        Me.U_IXVINOR_B1M_HOROUV.AutoValidateHeure = True
        resources.ApplyResources(Me.U_IXVINOR_B1M_HOROUV, "U_IXVINOR_B1M_HOROUV")
        Me.U_IXVINOR_B1M_HOROUV.EndHour = 21
        Me.U_IXVINOR_B1M_HOROUV.FormattingEnabled = True
        Me.U_IXVINOR_B1M_HOROUV.Name = "U_IXVINOR_B1M_HOROUV"
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TableLayoutPanel4, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.cDimanche, 7, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cSamedi, 6, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cLundi, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cMardi, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cMercredi, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cJeudi, 4, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cVendredi, 5, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'cDimanche
        '
        resources.ApplyResources(Me.cDimanche, "cDimanche")
        Me.cDimanche.Name = "cDimanche"
        Me.cDimanche.UseVisualStyleBackColor = True
        '
        'cSamedi
        '
        resources.ApplyResources(Me.cSamedi, "cSamedi")
        Me.cSamedi.Name = "cSamedi"
        Me.cSamedi.UseVisualStyleBackColor = True
        '
        'cLundi
        '
        resources.ApplyResources(Me.cLundi, "cLundi")
        Me.cLundi.Name = "cLundi"
        Me.cLundi.UseVisualStyleBackColor = True
        '
        'cMardi
        '
        resources.ApplyResources(Me.cMardi, "cMardi")
        Me.cMardi.Name = "cMardi"
        Me.cMardi.UseVisualStyleBackColor = True
        '
        'cMercredi
        '
        resources.ApplyResources(Me.cMercredi, "cMercredi")
        Me.cMercredi.Name = "cMercredi"
        Me.cMercredi.UseVisualStyleBackColor = True
        '
        'cJeudi
        '
        resources.ApplyResources(Me.cJeudi, "cJeudi")
        Me.cJeudi.Name = "cJeudi"
        Me.cJeudi.UseVisualStyleBackColor = True
        '
        'cVendredi
        '
        resources.ApplyResources(Me.cVendredi, "cVendredi")
        Me.cVendredi.Name = "cVendredi"
        Me.cVendredi.UseVisualStyleBackColor = True
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.SoldeEchu, 7, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.strU_TYPESAV, 6, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.strU_ImpCom, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.bMailTo, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.E_Mail, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Phone1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label24, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.QryGroup17, 6, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 6, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Fax, 1, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'SoldeEchu
        '
        resources.ApplyResources(Me.SoldeEchu, "SoldeEchu")
        Me.SoldeEchu.Name = "SoldeEchu"
        Me.SoldeEchu.ReadOnly = True
        '
        'strU_TYPESAV
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.strU_TYPESAV, 2)
        resources.ApplyResources(Me.strU_TYPESAV, "strU_TYPESAV")
        Me.strU_TYPESAV.Name = "strU_TYPESAV"
        Me.strU_TYPESAV.ReadOnly = True
        '
        'strU_ImpCom
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.strU_ImpCom, 2)
        resources.ApplyResources(Me.strU_ImpCom, "strU_ImpCom")
        Me.strU_ImpCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.strU_ImpCom.FormattingEnabled = True
        Me.strU_ImpCom.Items.AddRange(New Object() {resources.GetString("strU_ImpCom.Items"), resources.GetString("strU_ImpCom.Items1"), resources.GetString("strU_ImpCom.Items2")})
        Me.strU_ImpCom.Name = "strU_ImpCom"
        '
        'bMailTo
        '
        resources.ApplyResources(Me.bMailTo, "bMailTo")
        Me.bMailTo.Name = "bMailTo"
        Me.bMailTo.UseVisualStyleBackColor = True
        '
        'E_Mail
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.E_Mail, 2)
        resources.ApplyResources(Me.E_Mail, "E_Mail")
        Me.E_Mail.Name = "E_Mail"
        '
        'Phone1
        '
        resources.ApplyResources(Me.Phone1, "Phone1")
        Me.Phone1.Name = "Phone1"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'QryGroup17
        '
        resources.ApplyResources(Me.QryGroup17, "QryGroup17")
        Me.TableLayoutPanel2.SetColumnSpan(Me.QryGroup17, 2)
        Me.QryGroup17.Name = "QryGroup17"
        Me.QryGroup17.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Fax
        '
        resources.ApplyResources(Me.Fax, "Fax")
        Me.Fax.Name = "Fax"
        '
        'TableLayoutPanelKSGroupements
        '
        resources.ApplyResources(Me.TableLayoutPanelKSGroupements, "TableLayoutPanelKSGroupements")
        Me.TableLayoutPanelKSGroupements.Controls.Add(Me.Label32, 0, 0)
        Me.TableLayoutPanelKSGroupements.Controls.Add(Me.U_IXVINOR_nGrpmt, 1, 0)
        Me.TableLayoutPanelKSGroupements.Controls.Add(Me.Label33, 0, 1)
        Me.TableLayoutPanelKSGroupements.Controls.Add(Me.U_IXVINOR_nSsGrpmt, 1, 1)
        Me.TableLayoutPanelKSGroupements.Controls.Add(Me.Label34, 0, 2)
        Me.TableLayoutPanelKSGroupements.Controls.Add(Me.U_IXVINOR_nEnseigne, 1, 2)
        Me.TableLayoutPanelKSGroupements.Name = "TableLayoutPanelKSGroupements"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'U_IXVINOR_nGrpmt
        '
        resources.ApplyResources(Me.U_IXVINOR_nGrpmt, "U_IXVINOR_nGrpmt")
        Me.U_IXVINOR_nGrpmt.Name = "U_IXVINOR_nGrpmt"
        Me.U_IXVINOR_nGrpmt.ReadOnly = True
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'U_IXVINOR_nSsGrpmt
        '
        resources.ApplyResources(Me.U_IXVINOR_nSsGrpmt, "U_IXVINOR_nSsGrpmt")
        Me.U_IXVINOR_nSsGrpmt.Name = "U_IXVINOR_nSsGrpmt"
        Me.U_IXVINOR_nSsGrpmt.ReadOnly = True
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'U_IXVINOR_nEnseigne
        '
        resources.ApplyResources(Me.U_IXVINOR_nEnseigne, "U_IXVINOR_nEnseigne")
        Me.U_IXVINOR_nEnseigne.Name = "U_IXVINOR_nEnseigne"
        Me.U_IXVINOR_nEnseigne.ReadOnly = True
        '
        'TabContacts
        '
        Me.TabContacts.Controls.Add(Me.SplitContainer1)
        resources.ApplyResources(Me.TabContacts, "TabContacts")
        Me.TabContacts.Name = "TabContacts"
        Me.TabContacts.UseVisualStyleBackColor = True
        '
        'TabAdresses
        '
        Me.TabAdresses.Controls.Add(Me.SplitContainer2)
        resources.ApplyResources(Me.TabAdresses, "TabAdresses")
        Me.TabAdresses.Name = "TabAdresses"
        Me.TabAdresses.UseVisualStyleBackColor = True
        '
        'TabHistoCdes
        '
        Me.TabHistoCdes.Controls.Add(Me.LVCommandes)
        resources.ApplyResources(Me.TabHistoCdes, "TabHistoCdes")
        Me.TabHistoCdes.Name = "TabHistoCdes"
        Me.TabHistoCdes.UseVisualStyleBackColor = True
        '
        'LVCommandes
        '
        Me.LVCommandes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cDocEntry, Me.cDocNum, Me.cDocDate, Me.cCardCode, Me.cCardName, Me.cNumAtCard, Me.cDocDueDate, Me.cstrDocStatus, Me.cQteLivTotal, Me.cDocTotal})
        resources.ApplyResources(Me.LVCommandes, "LVCommandes")
        Me.LVCommandes.FullRowSelect = True
        Me.LVCommandes.GridLines = True
        Me.LVCommandes.HideSelection = False
        Me.LVCommandes.MultiSelect = False
        Me.LVCommandes.Name = "LVCommandes"
        Me.LVCommandes.UseCompatibleStateImageBehavior = False
        Me.LVCommandes.View = System.Windows.Forms.View.Details
        '
        'cDocEntry
        '
        Me.cDocEntry.Tag = "cDocEntry"
        resources.ApplyResources(Me.cDocEntry, "cDocEntry")
        '
        'cDocNum
        '
        Me.cDocNum.Tag = "cDocNum"
        resources.ApplyResources(Me.cDocNum, "cDocNum")
        '
        'cDocDate
        '
        Me.cDocDate.Tag = "cDocDate"
        resources.ApplyResources(Me.cDocDate, "cDocDate")
        '
        'cCardCode
        '
        Me.cCardCode.Tag = "cCardCode"
        resources.ApplyResources(Me.cCardCode, "cCardCode")
        '
        'cCardName
        '
        Me.cCardName.Tag = "cCardName"
        resources.ApplyResources(Me.cCardName, "cCardName")
        '
        'cNumAtCard
        '
        Me.cNumAtCard.Tag = "cNumAtCard"
        resources.ApplyResources(Me.cNumAtCard, "cNumAtCard")
        '
        'cDocDueDate
        '
        Me.cDocDueDate.Tag = "cDocDueDate"
        resources.ApplyResources(Me.cDocDueDate, "cDocDueDate")
        '
        'cstrDocStatus
        '
        Me.cstrDocStatus.Tag = "cstrDocStatus"
        resources.ApplyResources(Me.cstrDocStatus, "cstrDocStatus")
        '
        'cQteLivTotal
        '
        Me.cQteLivTotal.Tag = "cQteLivTotal"
        resources.ApplyResources(Me.cQteLivTotal, "cQteLivTotal")
        '
        'cDocTotal
        '
        Me.cDocTotal.Tag = "cDocTotal"
        resources.ApplyResources(Me.cDocTotal, "cDocTotal")
        '
        'TabHistoRep
        '
        Me.TabHistoRep.Controls.Add(Me.LVReprises)
        resources.ApplyResources(Me.TabHistoRep, "TabHistoRep")
        Me.TabHistoRep.Name = "TabHistoRep"
        Me.TabHistoRep.UseVisualStyleBackColor = True
        '
        'LVReprises
        '
        Me.LVReprises.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        resources.ApplyResources(Me.LVReprises, "LVReprises")
        Me.LVReprises.FullRowSelect = True
        Me.LVReprises.GridLines = True
        Me.LVReprises.HideSelection = False
        Me.LVReprises.MultiSelect = False
        Me.LVReprises.Name = "LVReprises"
        Me.LVReprises.UseCompatibleStateImageBehavior = False
        Me.LVReprises.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Tag = "cDocEntry"
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Tag = "cDocNum"
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Tag = "cDocDate"
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Tag = "cCardCode"
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Tag = "cCardName"
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Tag = "cNumAtCard"
        resources.ApplyResources(Me.ColumnHeader6, "ColumnHeader6")
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Tag = "cDocDueDate"
        resources.ApplyResources(Me.ColumnHeader7, "ColumnHeader7")
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Tag = "cstrDocStatus"
        resources.ApplyResources(Me.ColumnHeader8, "ColumnHeader8")
        '
        'TabHistoCRM
        '
        Me.TabHistoCRM.Controls.Add(Me.LVActivites)
        resources.ApplyResources(Me.TabHistoCRM, "TabHistoCRM")
        Me.TabHistoCRM.Name = "TabHistoCRM"
        Me.TabHistoCRM.UseVisualStyleBackColor = True
        '
        'LVActivites
        '
        Me.LVActivites.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ClgCode, Me.Recontact, Me.strBeginTime, Me.strCntctType, Me.Memo, Me.SlpName, Me.Details, Me.U_IXVINOR_NbPieces, Me.U_IXVINOR_ProcRapp, Me.U_IXVINOR_ProcVisite})
        resources.ApplyResources(Me.LVActivites, "LVActivites")
        Me.LVActivites.FullRowSelect = True
        Me.LVActivites.GridLines = True
        Me.LVActivites.HideSelection = False
        Me.LVActivites.MultiSelect = False
        Me.LVActivites.Name = "LVActivites"
        Me.LVActivites.UseCompatibleStateImageBehavior = False
        Me.LVActivites.View = System.Windows.Forms.View.Details
        '
        'ClgCode
        '
        Me.ClgCode.Tag = "ClgCode"
        resources.ApplyResources(Me.ClgCode, "ClgCode")
        '
        'Recontact
        '
        Me.Recontact.Tag = "Recontact"
        resources.ApplyResources(Me.Recontact, "Recontact")
        '
        'strBeginTime
        '
        Me.strBeginTime.Tag = "strBeginTime"
        resources.ApplyResources(Me.strBeginTime, "strBeginTime")
        '
        'strCntctType
        '
        resources.ApplyResources(Me.strCntctType, "strCntctType")
        Me.strCntctType.Tag = "strCntctType"
        '
        'Memo
        '
        resources.ApplyResources(Me.Memo, "Memo")
        Me.Memo.Tag = "Memo"
        '
        'SlpName
        '
        resources.ApplyResources(Me.SlpName, "SlpName")
        Me.SlpName.Tag = "SlpName"
        '
        'Details
        '
        Me.Details.Tag = "Details"
        resources.ApplyResources(Me.Details, "Details")
        '
        'U_IXVINOR_NbPieces
        '
        Me.U_IXVINOR_NbPieces.Tag = "U_IXVINOR_NbPieces"
        resources.ApplyResources(Me.U_IXVINOR_NbPieces, "U_IXVINOR_NbPieces")
        '
        'U_IXVINOR_ProcRapp
        '
        Me.U_IXVINOR_ProcRapp.Tag = "U_IXVINOR_ProcRapp"
        resources.ApplyResources(Me.U_IXVINOR_ProcRapp, "U_IXVINOR_ProcRapp")
        '
        'U_IXVINOR_ProcVisite
        '
        Me.U_IXVINOR_ProcVisite.Tag = "U_IXVINOR_ProcVisite"
        resources.ApplyResources(Me.U_IXVINOR_ProcVisite, "U_IXVINOR_ProcVisite")
        '
        'TabHistoSAV
        '
        Me.TabHistoSAV.Controls.Add(Me.LVSAV)
        resources.ApplyResources(Me.TabHistoSAV, "TabHistoSAV")
        Me.TabHistoSAV.Name = "TabHistoSAV"
        Me.TabHistoSAV.UseVisualStyleBackColor = True
        '
        'LVSAV
        '
        Me.LVSAV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.callID, Me.Contact, Me.strCallType, Me.subject, Me.createDate, Me.assignee, Me.strStatus, Me.closeDate})
        resources.ApplyResources(Me.LVSAV, "LVSAV")
        Me.LVSAV.FullRowSelect = True
        Me.LVSAV.GridLines = True
        Me.LVSAV.HideSelection = False
        Me.LVSAV.MultiSelect = False
        Me.LVSAV.Name = "LVSAV"
        Me.LVSAV.UseCompatibleStateImageBehavior = False
        Me.LVSAV.View = System.Windows.Forms.View.Details
        '
        'callID
        '
        Me.callID.Tag = "callID"
        resources.ApplyResources(Me.callID, "callID")
        '
        'Contact
        '
        Me.Contact.Tag = "Contact"
        resources.ApplyResources(Me.Contact, "Contact")
        '
        'strCallType
        '
        Me.strCallType.Tag = "strCallType"
        resources.ApplyResources(Me.strCallType, "strCallType")
        '
        'subject
        '
        Me.subject.Tag = "subject"
        resources.ApplyResources(Me.subject, "subject")
        '
        'createDate
        '
        Me.createDate.Tag = "createDate"
        resources.ApplyResources(Me.createDate, "createDate")
        '
        'assignee
        '
        Me.assignee.Tag = "assignee"
        resources.ApplyResources(Me.assignee, "assignee")
        '
        'strStatus
        '
        Me.strStatus.Tag = "strStatus"
        resources.ApplyResources(Me.strStatus, "strStatus")
        '
        'closeDate
        '
        Me.closeDate.Tag = "closeDate"
        resources.ApplyResources(Me.closeDate, "closeDate")
        '
        'TabStats
        '
        Me.TabStats.Controls.Add(Me.dgStatsMarque)
        Me.TabStats.Controls.Add(Me.dgStatsMarquesTotaux)
        resources.ApplyResources(Me.TabStats, "TabStats")
        Me.TabStats.Name = "TabStats"
        Me.TabStats.UseVisualStyleBackColor = True
        '
        'dgStatsMarque
        '
        Me.dgStatsMarque.AllowUserToAddRows = False
        Me.dgStatsMarque.AllowUserToDeleteRows = False
        Me.dgStatsMarque.AllowUserToOrderColumns = True
        Me.dgStatsMarque.AllowUserToResizeRows = False
        Me.dgStatsMarque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgStatsMarque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgStatsMarque, "dgStatsMarque")
        Me.dgStatsMarque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgStatsMarque.Name = "dgStatsMarque"
        Me.dgStatsMarque.ReadOnly = True
        Me.dgStatsMarque.RowHeadersVisible = False
        Me.dgStatsMarque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgStatsMarquesTotaux
        '
        Me.dgStatsMarquesTotaux.AllowDrop = True
        Me.dgStatsMarquesTotaux.AllowUserToAddRows = False
        Me.dgStatsMarquesTotaux.AllowUserToDeleteRows = False
        Me.dgStatsMarquesTotaux.AllowUserToOrderColumns = True
        Me.dgStatsMarquesTotaux.AllowUserToResizeColumns = False
        Me.dgStatsMarquesTotaux.AllowUserToResizeRows = False
        Me.dgStatsMarquesTotaux.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgStatsMarquesTotaux.ColumnHeadersVisible = False
        resources.ApplyResources(Me.dgStatsMarquesTotaux, "dgStatsMarquesTotaux")
        Me.dgStatsMarquesTotaux.Name = "dgStatsMarquesTotaux"
        Me.dgStatsMarquesTotaux.ReadOnly = True
        Me.dgStatsMarquesTotaux.RowHeadersVisible = False
        Me.dgStatsMarquesTotaux.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TabStatsReprises
        '
        Me.TabStatsReprises.Controls.Add(Me.dgStatsMarqueReprises)
        Me.TabStatsReprises.Controls.Add(Me.dgStatsMarqueReprisesTotaux)
        resources.ApplyResources(Me.TabStatsReprises, "TabStatsReprises")
        Me.TabStatsReprises.Name = "TabStatsReprises"
        Me.TabStatsReprises.UseVisualStyleBackColor = True
        '
        'dgStatsMarqueReprises
        '
        Me.dgStatsMarqueReprises.AllowUserToAddRows = False
        Me.dgStatsMarqueReprises.AllowUserToDeleteRows = False
        Me.dgStatsMarqueReprises.AllowUserToOrderColumns = True
        Me.dgStatsMarqueReprises.AllowUserToResizeRows = False
        Me.dgStatsMarqueReprises.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgStatsMarqueReprises.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgStatsMarqueReprises, "dgStatsMarqueReprises")
        Me.dgStatsMarqueReprises.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgStatsMarqueReprises.Name = "dgStatsMarqueReprises"
        Me.dgStatsMarqueReprises.ReadOnly = True
        Me.dgStatsMarqueReprises.RowHeadersVisible = False
        Me.dgStatsMarqueReprises.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgStatsMarqueReprisesTotaux
        '
        Me.dgStatsMarqueReprisesTotaux.AllowDrop = True
        Me.dgStatsMarqueReprisesTotaux.AllowUserToAddRows = False
        Me.dgStatsMarqueReprisesTotaux.AllowUserToDeleteRows = False
        Me.dgStatsMarqueReprisesTotaux.AllowUserToOrderColumns = True
        Me.dgStatsMarqueReprisesTotaux.AllowUserToResizeColumns = False
        Me.dgStatsMarqueReprisesTotaux.AllowUserToResizeRows = False
        Me.dgStatsMarqueReprisesTotaux.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgStatsMarqueReprisesTotaux.ColumnHeadersVisible = False
        resources.ApplyResources(Me.dgStatsMarqueReprisesTotaux, "dgStatsMarqueReprisesTotaux")
        Me.dgStatsMarqueReprisesTotaux.Name = "dgStatsMarqueReprisesTotaux"
        Me.dgStatsMarqueReprisesTotaux.ReadOnly = True
        Me.dgStatsMarqueReprisesTotaux.RowHeadersVisible = False
        Me.dgStatsMarqueReprisesTotaux.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TabGraphCA
        '
        Me.TabGraphCA.Controls.Add(Me.CaGraphPanel)
        resources.ApplyResources(Me.TabGraphCA, "TabGraphCA")
        Me.TabGraphCA.Name = "TabGraphCA"
        Me.TabGraphCA.UseVisualStyleBackColor = True
        '
        'CaGraphPanel
        '
        Me.CaGraphPanel.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.CaGraphPanel, "CaGraphPanel")
        Me.CaGraphPanel.Name = "CaGraphPanel"
        '
        'TabLivrabilite
        '
        Me.TabLivrabilite.Controls.Add(Me.LVLivra)
        resources.ApplyResources(Me.TabLivrabilite, "TabLivrabilite")
        Me.TabLivrabilite.Name = "TabLivrabilite"
        Me.TabLivrabilite.UseVisualStyleBackColor = True
        '
        'LVLivra
        '
        Me.LVLivra.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.n, Me.Ref, Me.CodeArticle, Me.Descr, Me.Quantite, Me.LivraisonDemande, Me.ResteALivrer, Me.Disponibilite, Me.Delai})
        resources.ApplyResources(Me.LVLivra, "LVLivra")
        Me.LVLivra.FullRowSelect = True
        Me.LVLivra.GridLines = True
        Me.LVLivra.HideSelection = False
        Me.LVLivra.MultiSelect = False
        Me.LVLivra.Name = "LVLivra"
        Me.LVLivra.UseCompatibleStateImageBehavior = False
        Me.LVLivra.View = System.Windows.Forms.View.Details
        '
        'n
        '
        Me.n.Tag = "DocNum"
        resources.ApplyResources(Me.n, "n")
        '
        'Ref
        '
        Me.Ref.Tag = "NumAtCard"
        resources.ApplyResources(Me.Ref, "Ref")
        '
        'CodeArticle
        '
        Me.CodeArticle.Tag = "ItemCode"
        resources.ApplyResources(Me.CodeArticle, "CodeArticle")
        '
        'Descr
        '
        Me.Descr.Tag = "ItemName"
        resources.ApplyResources(Me.Descr, "Descr")
        '
        'Quantite
        '
        Me.Quantite.Tag = "Quantity"
        resources.ApplyResources(Me.Quantite, "Quantite")
        '
        'LivraisonDemande
        '
        Me.LivraisonDemande.Tag = "ShipDate"
        resources.ApplyResources(Me.LivraisonDemande, "LivraisonDemande")
        '
        'ResteALivrer
        '
        Me.ResteALivrer.Tag = "OpenQty"
        resources.ApplyResources(Me.ResteALivrer, "ResteALivrer")
        '
        'Disponibilite
        '
        Me.Disponibilite.Tag = "Disponibilite"
        resources.ApplyResources(Me.Disponibilite, "Disponibilite")
        '
        'Delai
        '
        Me.Delai.Tag = "DateDeDispo"
        resources.ApplyResources(Me.Delai, "Delai")
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'bFermer
        '
        resources.ApplyResources(Me.bFermer, "bFermer")
        Me.bFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bFermer.Name = "bFermer"
        Me.bFermer.UseVisualStyleBackColor = True
        '
        'CBPCardName
        '
        resources.ApplyResources(Me.CBPCardName, "CBPCardName")
        Me.CBPCardName.Name = "CBPCardName"
        '
        'ChannlBP
        '
        resources.ApplyResources(Me.ChannlBP, "ChannlBP")
        Me.ChannlBP.Name = "ChannlBP"
        '
        'bCommande
        '
        resources.ApplyResources(Me.bCommande, "bCommande")
        Me.bCommande.Name = "bCommande"
        Me.bCommande.UseVisualStyleBackColor = True
        '
        'bRepriseGratuite
        '
        resources.ApplyResources(Me.bRepriseGratuite, "bRepriseGratuite")
        Me.bRepriseGratuite.Name = "bRepriseGratuite"
        Me.bRepriseGratuite.UseVisualStyleBackColor = True
        '
        'bReprise
        '
        resources.ApplyResources(Me.bReprise, "bReprise")
        Me.bReprise.Name = "bReprise"
        Me.bReprise.UseVisualStyleBackColor = True
        '
        'bVisite
        '
        resources.ApplyResources(Me.bVisite, "bVisite")
        Me.bVisite.Name = "bVisite"
        Me.bVisite.UseVisualStyleBackColor = True
        '
        'bPDVlies
        '
        resources.ApplyResources(Me.bPDVlies, "bPDVlies")
        Me.bPDVlies.Name = "bPDVlies"
        Me.bPDVlies.UseVisualStyleBackColor = True
        '
        'bDemandeLivr
        '
        resources.ApplyResources(Me.bDemandeLivr, "bDemandeLivr")
        Me.bDemandeLivr.Name = "bDemandeLivr"
        Me.bDemandeLivr.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.CBPCardName, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ChannlBP, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupName, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CardName, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CardCode, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.strCardType, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 3, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.TableLayoutPanel9)
        Me.Panel2.Name = "Panel2"
        '
        'TableLayoutPanel9
        '
        resources.ApplyResources(Me.TableLayoutPanel9, "TableLayoutPanel9")
        Me.TableLayoutPanel9.Controls.Add(Me.bCommande, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.bFermer, 8, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.bReprise, 2, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.bDemandeLivr, 6, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.bRepriseGratuite, 3, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.bPDVlies, 5, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.bVisite, 4, 0)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        '
        'frmBP
        '
        Me.AcceptButton = Me.bFermer
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.bFermer
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "frmBP"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Tag = "Browsable"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.Tabs.ResumeLayout(False)
        Me.TabDetails.ResumeLayout(False)
        Me.TabDetails.PerformLayout()
        Me.TableLayoutKSClientActif.ResumeLayout(False)
        Me.TableLayoutKSClientActif.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanelKSGroupements.ResumeLayout(False)
        Me.TableLayoutPanelKSGroupements.PerformLayout()
        Me.TabContacts.ResumeLayout(False)
        Me.TabAdresses.ResumeLayout(False)
        Me.TabHistoCdes.ResumeLayout(False)
        Me.TabHistoRep.ResumeLayout(False)
        Me.TabHistoCRM.ResumeLayout(False)
        Me.TabHistoSAV.ResumeLayout(False)
        Me.TabStats.ResumeLayout(False)
        CType(Me.dgStatsMarque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgStatsMarquesTotaux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabStatsReprises.ResumeLayout(False)
        CType(Me.dgStatsMarqueReprises, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgStatsMarqueReprisesTotaux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGraphCA.ResumeLayout(False)
        Me.TabLivrabilite.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
