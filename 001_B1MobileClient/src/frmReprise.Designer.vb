Partial Class frmReprise
    Inherits B1MobileClient.clsFrmDocBase

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReprise))
        Me.bValideLigne = New System.Windows.Forms.Button()
        Me.bAnnuler = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabContenu = New System.Windows.Forms.TabPage()
        Me.LVLignes = New System.Windows.Forms.ListView()
        Me.ItemCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Dscription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Quantity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PriceBefDi = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DiscPrcnt = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.U_ANCIENNETE = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.U_TX_CALCUL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.U_TX_APPLI = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Price = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LineTotal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.bSelArticle = New System.Windows.Forms.Button()
        Me.tDscription = New System.Windows.Forms.TextBox()
        Me.tU_TX_APPLI = New System.Windows.Forms.TextBox()
        Me.tQte = New System.Windows.Forms.NumericUpDown()
        Me.tU_TX_CALCUL = New System.Windows.Forms.TextBox()
        Me.tPriceBefDi = New System.Windows.Forms.TextBox()
        Me.tU_ANCIENNETE = New System.Windows.Forms.TextBox()
        Me.tDiscPrcnt = New System.Windows.Forms.TextBox()
        Me.tTotal = New System.Windows.Forms.TextBox()
        Me.tPrice = New System.Windows.Forms.TextBox()
        Me.tItemCode = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.bInserer = New System.Windows.Forms.Button()
        Me.bSupprimer = New System.Windows.Forms.Button()
        Me.bUP = New System.Windows.Forms.Button()
        Me.bDown = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tDocTotal = New System.Windows.Forms.TextBox()
        Me.TabLogistique = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tAdrFact = New System.Windows.Forms.TextBox()
        Me.cU_IXVINOR_B1M_ORIGDOC = New System.Windows.Forms.ComboBox()
        Me.cAdrFact = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cAdrLiv = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tAdrLiv = New System.Windows.Forms.TextBox()
        Me.cTrsnpCode = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabCommentaire = New System.Windows.Forms.TabPage()
        Me.tCommentaire = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.bSelClient2 = New System.Windows.Forms.Button()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.tCardCode2 = New System.Windows.Forms.TextBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.iBP2 = New System.Windows.Forms.PictureBox()
        Me.dDocDueDate = New System.Windows.Forms.DateTimePicker()
        Me.lClient = New System.Windows.Forms.Label()
        Me.lDateLivr = New System.Windows.Forms.Label()
        Me.tId = New System.Windows.Forms.TextBox()
        Me.cARValo = New System.Windows.Forms.ComboBox()
        Me.tCardName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cARMode = New System.Windows.Forms.ComboBox()
        Me.tReprCmde = New System.Windows.Forms.TextBox()
        Me.lAR = New System.Windows.Forms.Label()
        Me.lReprCmd = New System.Windows.Forms.Label()
        Me.bSelCmde = New System.Windows.Forms.Button()
        Me.lDateCde = New System.Windows.Forms.Label()
        Me.tNumAtCard = New System.Windows.Forms.TextBox()
        Me.CBPCardName = New System.Windows.Forms.TextBox()
        Me.lReference = New System.Windows.Forms.Label()
        Me.lProprietaire = New System.Windows.Forms.Label()
        Me.ChannlBP = New System.Windows.Forms.TextBox()
        Me.dDocDate = New System.Windows.Forms.DateTimePicker()
        Me.lGroupe = New System.Windows.Forms.Label()
        Me.GroupName = New System.Windows.Forms.TextBox()
        Me.tARDest = New System.Windows.Forms.TextBox()
        Me.bOk = New System.Windows.Forms.Button()
        Me.cTransmettre = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControl1.SuspendLayout()
        Me.TabContenu.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.tQte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabLogistique.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabCommentaire.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel17.SuspendLayout()
        CType(Me.iBP2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'bValideLigne
        '
        resources.ApplyResources(Me.bValideLigne, "bValideLigne")
        Me.bValideLigne.Image = Global.B1MobileClient.B1MTranslate.Resources.Resources.arrow_enter2_bleu_3_19x13
        Me.bValideLigne.Name = "bValideLigne"
        Me.bValideLigne.UseVisualStyleBackColor = True
        '
        'bAnnuler
        '
        resources.ApplyResources(Me.bAnnuler, "bAnnuler")
        Me.bAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bAnnuler.Name = "bAnnuler"
        Me.bAnnuler.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabContenu)
        Me.TabControl1.Controls.Add(Me.TabLogistique)
        Me.TabControl1.Controls.Add(Me.TabCommentaire)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabContenu
        '
        resources.ApplyResources(Me.TabContenu, "TabContenu")
        Me.TabContenu.Controls.Add(Me.LVLignes)
        Me.TabContenu.Controls.Add(Me.Panel4)
        Me.TabContenu.Controls.Add(Me.TableLayoutPanel5)
        Me.TabContenu.Name = "TabContenu"
        Me.TabContenu.UseVisualStyleBackColor = True
        '
        'LVLignes
        '
        resources.ApplyResources(Me.LVLignes, "LVLignes")
        Me.LVLignes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemCode, Me.Dscription, Me.Quantity, Me.PriceBefDi, Me.DiscPrcnt, Me.U_ANCIENNETE, Me.U_TX_CALCUL, Me.U_TX_APPLI, Me.Price, Me.LineTotal})
        Me.LVLignes.FullRowSelect = True
        Me.LVLignes.GridLines = True
        Me.LVLignes.HideSelection = False
        Me.LVLignes.Name = "LVLignes"
        Me.LVLignes.UseCompatibleStateImageBehavior = False
        Me.LVLignes.View = System.Windows.Forms.View.Details
        '
        'ItemCode
        '
        Me.ItemCode.Tag = "ItemCode"
        resources.ApplyResources(Me.ItemCode, "ItemCode")
        '
        'Dscription
        '
        Me.Dscription.Tag = "Dscription"
        resources.ApplyResources(Me.Dscription, "Dscription")
        '
        'Quantity
        '
        Me.Quantity.Tag = "Quantity"
        resources.ApplyResources(Me.Quantity, "Quantity")
        '
        'PriceBefDi
        '
        Me.PriceBefDi.Tag = "PriceBefDi"
        resources.ApplyResources(Me.PriceBefDi, "PriceBefDi")
        '
        'DiscPrcnt
        '
        Me.DiscPrcnt.Tag = "DiscPrcnt"
        resources.ApplyResources(Me.DiscPrcnt, "DiscPrcnt")
        '
        'U_ANCIENNETE
        '
        Me.U_ANCIENNETE.Tag = "U_ANCIENNETE"
        resources.ApplyResources(Me.U_ANCIENNETE, "U_ANCIENNETE")
        '
        'U_TX_CALCUL
        '
        Me.U_TX_CALCUL.Tag = "U_TX_CALCUL"
        resources.ApplyResources(Me.U_TX_CALCUL, "U_TX_CALCUL")
        '
        'U_TX_APPLI
        '
        Me.U_TX_APPLI.Tag = "U_TX_APPLI"
        resources.ApplyResources(Me.U_TX_APPLI, "U_TX_APPLI")
        '
        'Price
        '
        Me.Price.Tag = "Price"
        resources.ApplyResources(Me.Price, "Price")
        '
        'LineTotal
        '
        Me.LineTotal.Tag = "LineTotal"
        resources.ApplyResources(Me.LineTotal, "LineTotal")
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Controls.Add(Me.bValideLigne)
        Me.Panel4.Controls.Add(Me.bSelArticle)
        Me.Panel4.Controls.Add(Me.tDscription)
        Me.Panel4.Controls.Add(Me.tU_TX_APPLI)
        Me.Panel4.Controls.Add(Me.tQte)
        Me.Panel4.Controls.Add(Me.tU_TX_CALCUL)
        Me.Panel4.Controls.Add(Me.tPriceBefDi)
        Me.Panel4.Controls.Add(Me.tU_ANCIENNETE)
        Me.Panel4.Controls.Add(Me.tDiscPrcnt)
        Me.Panel4.Controls.Add(Me.tTotal)
        Me.Panel4.Controls.Add(Me.tPrice)
        Me.Panel4.Controls.Add(Me.tItemCode)
        Me.Panel4.Name = "Panel4"
        '
        'bSelArticle
        '
        resources.ApplyResources(Me.bSelArticle, "bSelArticle")
        Me.bSelArticle.BackgroundImage = Global.B1MobileClient.B1MTranslate.Resources.Resources.search
        Me.bSelArticle.Name = "bSelArticle"
        Me.bSelArticle.UseVisualStyleBackColor = True
        '
        'tDscription
        '
        resources.ApplyResources(Me.tDscription, "tDscription")
        Me.tDscription.Name = "tDscription"
        '
        'tU_TX_APPLI
        '
        resources.ApplyResources(Me.tU_TX_APPLI, "tU_TX_APPLI")
        Me.tU_TX_APPLI.Name = "tU_TX_APPLI"
        '
        'tQte
        '
        resources.ApplyResources(Me.tQte, "tQte")
        Me.tQte.Name = "tQte"
        '
        'tU_TX_CALCUL
        '
        resources.ApplyResources(Me.tU_TX_CALCUL, "tU_TX_CALCUL")
        Me.tU_TX_CALCUL.Name = "tU_TX_CALCUL"
        '
        'tPriceBefDi
        '
        resources.ApplyResources(Me.tPriceBefDi, "tPriceBefDi")
        Me.tPriceBefDi.Name = "tPriceBefDi"
        '
        'tU_ANCIENNETE
        '
        resources.ApplyResources(Me.tU_ANCIENNETE, "tU_ANCIENNETE")
        Me.tU_ANCIENNETE.Name = "tU_ANCIENNETE"
        '
        'tDiscPrcnt
        '
        resources.ApplyResources(Me.tDiscPrcnt, "tDiscPrcnt")
        Me.tDiscPrcnt.Name = "tDiscPrcnt"
        '
        'tTotal
        '
        resources.ApplyResources(Me.tTotal, "tTotal")
        Me.tTotal.Name = "tTotal"
        '
        'tPrice
        '
        resources.ApplyResources(Me.tPrice, "tPrice")
        Me.tPrice.Name = "tPrice"
        '
        'tItemCode
        '
        resources.ApplyResources(Me.tItemCode, "tItemCode")
        Me.tItemCode.Name = "tItemCode"
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.bInserer, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.bSupprimer, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.bUP, 2, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.bDown, 3, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Panel2, 4, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'bInserer
        '
        resources.ApplyResources(Me.bInserer, "bInserer")
        Me.bInserer.Name = "bInserer"
        Me.bInserer.UseVisualStyleBackColor = True
        '
        'bSupprimer
        '
        resources.ApplyResources(Me.bSupprimer, "bSupprimer")
        Me.bSupprimer.Name = "bSupprimer"
        Me.bSupprimer.UseVisualStyleBackColor = True
        '
        'bUP
        '
        resources.ApplyResources(Me.bUP, "bUP")
        Me.bUP.Image = Global.B1MobileClient.B1MTranslate.Resources.Resources.arrow_up_orange_18
        Me.bUP.Name = "bUP"
        Me.bUP.UseVisualStyleBackColor = True
        '
        'bDown
        '
        resources.ApplyResources(Me.bDown, "bDown")
        Me.bDown.Image = Global.B1MobileClient.B1MTranslate.Resources.Resources.arrow_down_orange_18
        Me.bDown.Name = "bDown"
        Me.bDown.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.tDocTotal)
        Me.Panel2.Name = "Panel2"
        '
        'tDocTotal
        '
        resources.ApplyResources(Me.tDocTotal, "tDocTotal")
        Me.tDocTotal.Name = "tDocTotal"
        '
        'TabLogistique
        '
        resources.ApplyResources(Me.TabLogistique, "TabLogistique")
        Me.TabLogistique.Controls.Add(Me.TableLayoutPanel2)
        Me.TabLogistique.Name = "TabLogistique"
        Me.TabLogistique.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.tAdrFact, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.cU_IXVINOR_B1M_ORIGDOC, 4, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cAdrFact, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.cAdrLiv, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.tAdrLiv, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cTrsnpCode, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 3, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'tAdrFact
        '
        Me.tAdrFact.AcceptsReturn = True
        resources.ApplyResources(Me.tAdrFact, "tAdrFact")
        Me.tAdrFact.Name = "tAdrFact"
        Me.TableLayoutPanel2.SetRowSpan(Me.tAdrFact, 4)
        '
        'cU_IXVINOR_B1M_ORIGDOC
        '
        resources.ApplyResources(Me.cU_IXVINOR_B1M_ORIGDOC, "cU_IXVINOR_B1M_ORIGDOC")
        Me.cU_IXVINOR_B1M_ORIGDOC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cU_IXVINOR_B1M_ORIGDOC.FormattingEnabled = True
        Me.cU_IXVINOR_B1M_ORIGDOC.Name = "cU_IXVINOR_B1M_ORIGDOC"
        '
        'cAdrFact
        '
        resources.ApplyResources(Me.cAdrFact, "cAdrFact")
        Me.cAdrFact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cAdrFact.FormattingEnabled = True
        Me.cAdrFact.Name = "cAdrFact"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'cAdrLiv
        '
        resources.ApplyResources(Me.cAdrLiv, "cAdrLiv")
        Me.cAdrLiv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cAdrLiv.FormattingEnabled = True
        Me.cAdrLiv.Name = "cAdrLiv"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'tAdrLiv
        '
        Me.tAdrLiv.AcceptsReturn = True
        resources.ApplyResources(Me.tAdrLiv, "tAdrLiv")
        Me.tAdrLiv.Name = "tAdrLiv"
        Me.TableLayoutPanel2.SetRowSpan(Me.tAdrLiv, 4)
        '
        'cTrsnpCode
        '
        resources.ApplyResources(Me.cTrsnpCode, "cTrsnpCode")
        Me.cTrsnpCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cTrsnpCode.FormattingEnabled = True
        Me.cTrsnpCode.Name = "cTrsnpCode"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'TabCommentaire
        '
        resources.ApplyResources(Me.TabCommentaire, "TabCommentaire")
        Me.TabCommentaire.Controls.Add(Me.tCommentaire)
        Me.TabCommentaire.Name = "TabCommentaire"
        Me.TabCommentaire.UseVisualStyleBackColor = True
        '
        'tCommentaire
        '
        Me.tCommentaire.AcceptsReturn = True
        resources.ApplyResources(Me.tCommentaire, "tCommentaire")
        Me.tCommentaire.Name = "tCommentaire"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dDocDueDate, 13, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lClient, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lDateLivr, 12, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tId, 12, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cARValo, 9, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tCardName, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 11, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cARMode, 9, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tReprCmde, 9, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lAR, 8, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lReprCmd, 8, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.bSelCmde, 10, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lDateCde, 12, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tNumAtCard, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CBPCardName, 7, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lReference, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lProprietaire, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ChannlBP, 6, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dDocDate, 13, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lGroupe, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupName, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tARDest, 10, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 2)
        Me.Panel3.Controls.Add(Me.TableLayoutPanel3)
        Me.Panel3.Name = "Panel3"
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.bSelClient2, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel9, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel17, 0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'bSelClient2
        '
        resources.ApplyResources(Me.bSelClient2, "bSelClient2")
        Me.bSelClient2.BackgroundImage = Global.B1MobileClient.B1MTranslate.Resources.Resources.search
        Me.bSelClient2.Name = "bSelClient2"
        Me.bSelClient2.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        resources.ApplyResources(Me.Panel9, "Panel9")
        Me.Panel9.Controls.Add(Me.tCardCode2)
        Me.Panel9.Name = "Panel9"
        '
        'tCardCode2
        '
        resources.ApplyResources(Me.tCardCode2, "tCardCode2")
        Me.tCardCode2.Name = "tCardCode2"
        '
        'Panel17
        '
        resources.ApplyResources(Me.Panel17, "Panel17")
        Me.Panel17.Controls.Add(Me.iBP2)
        Me.Panel17.Name = "Panel17"
        '
        'iBP2
        '
        resources.ApplyResources(Me.iBP2, "iBP2")
        Me.iBP2.BackgroundImage = Global.B1MobileClient.B1MTranslate.Resources.Resources.arrow_sbo88
        Me.iBP2.Name = "iBP2"
        Me.iBP2.TabStop = False
        '
        'dDocDueDate
        '
        resources.ApplyResources(Me.dDocDueDate, "dDocDueDate")
        Me.dDocDueDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dDocDueDate.Name = "dDocDueDate"
        '
        'lClient
        '
        resources.ApplyResources(Me.lClient, "lClient")
        Me.lClient.Name = "lClient"
        '
        'lDateLivr
        '
        resources.ApplyResources(Me.lDateLivr, "lDateLivr")
        Me.lDateLivr.Name = "lDateLivr"
        '
        'tId
        '
        resources.ApplyResources(Me.tId, "tId")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tId, 2)
        Me.tId.Name = "tId"
        Me.tId.ReadOnly = True
        '
        'cARValo
        '
        resources.ApplyResources(Me.cARValo, "cARValo")
        Me.TableLayoutPanel1.SetColumnSpan(Me.cARValo, 2)
        Me.cARValo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cARValo.FormattingEnabled = True
        Me.cARValo.Items.AddRange(New Object() {resources.GetString("cARValo.Items"), resources.GetString("cARValo.Items1")})
        Me.cARValo.Name = "cARValo"
        '
        'tCardName
        '
        resources.ApplyResources(Me.tCardName, "tCardName")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tCardName, 4)
        Me.tCardName.Name = "tCardName"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cARMode
        '
        resources.ApplyResources(Me.cARMode, "cARMode")
        Me.TableLayoutPanel1.SetColumnSpan(Me.cARMode, 2)
        Me.cARMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cARMode.FormattingEnabled = True
        Me.cARMode.Items.AddRange(New Object() {resources.GetString("cARMode.Items"), resources.GetString("cARMode.Items1"), resources.GetString("cARMode.Items2")})
        Me.cARMode.Name = "cARMode"
        '
        'tReprCmde
        '
        resources.ApplyResources(Me.tReprCmde, "tReprCmde")
        Me.tReprCmde.Name = "tReprCmde"
        '
        'lAR
        '
        resources.ApplyResources(Me.lAR, "lAR")
        Me.lAR.Name = "lAR"
        '
        'lReprCmd
        '
        resources.ApplyResources(Me.lReprCmd, "lReprCmd")
        Me.lReprCmd.Name = "lReprCmd"
        '
        'bSelCmde
        '
        resources.ApplyResources(Me.bSelCmde, "bSelCmde")
        Me.bSelCmde.BackgroundImage = Global.B1MobileClient.B1MTranslate.Resources.Resources.search
        Me.bSelCmde.Name = "bSelCmde"
        Me.bSelCmde.UseVisualStyleBackColor = True
        '
        'lDateCde
        '
        resources.ApplyResources(Me.lDateCde, "lDateCde")
        Me.lDateCde.Name = "lDateCde"
        '
        'tNumAtCard
        '
        resources.ApplyResources(Me.tNumAtCard, "tNumAtCard")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tNumAtCard, 6)
        Me.tNumAtCard.Name = "tNumAtCard"
        '
        'CBPCardName
        '
        resources.ApplyResources(Me.CBPCardName, "CBPCardName")
        Me.CBPCardName.Name = "CBPCardName"
        '
        'lReference
        '
        resources.ApplyResources(Me.lReference, "lReference")
        Me.lReference.Name = "lReference"
        '
        'lProprietaire
        '
        resources.ApplyResources(Me.lProprietaire, "lProprietaire")
        Me.lProprietaire.Name = "lProprietaire"
        '
        'ChannlBP
        '
        resources.ApplyResources(Me.ChannlBP, "ChannlBP")
        Me.ChannlBP.Name = "ChannlBP"
        '
        'dDocDate
        '
        resources.ApplyResources(Me.dDocDate, "dDocDate")
        Me.dDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dDocDate.Name = "dDocDate"
        '
        'lGroupe
        '
        resources.ApplyResources(Me.lGroupe, "lGroupe")
        Me.lGroupe.Name = "lGroupe"
        '
        'GroupName
        '
        resources.ApplyResources(Me.GroupName, "GroupName")
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupName, 3)
        Me.GroupName.Name = "GroupName"
        '
        'tARDest
        '
        resources.ApplyResources(Me.tARDest, "tARDest")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tARDest, 3)
        Me.tARDest.Name = "tARDest"
        '
        'bOk
        '
        resources.ApplyResources(Me.bOk, "bOk")
        Me.bOk.Name = "bOk"
        Me.bOk.UseVisualStyleBackColor = True
        '
        'cTransmettre
        '
        resources.ApplyResources(Me.cTransmettre, "cTransmettre")
        Me.cTransmettre.Checked = True
        Me.cTransmettre.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cTransmettre.Name = "cTransmettre"
        Me.cTransmettre.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.cTransmettre, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.bAnnuler, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.bOk, 3, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'frmReprise
        '
        Me.AcceptButton = Me.bValideLigne
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.bAnnuler
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Name = "frmReprise"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.TabControl1.ResumeLayout(False)
        Me.TabContenu.ResumeLayout(False)
        Me.TabContenu.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.tQte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabLogistique.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TabCommentaire.ResumeLayout(False)
        Me.TabCommentaire.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        CType(Me.iBP2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lClient As System.Windows.Forms.Label
    Friend WithEvents tCardName As System.Windows.Forms.TextBox
    Friend WithEvents bAnnuler As System.Windows.Forms.Button
    Friend WithEvents bOk As System.Windows.Forms.Button
    Friend WithEvents lDateCde As System.Windows.Forms.Label
End Class
