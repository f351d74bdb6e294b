Partial Class frmDoc
    Inherits clsFrmDocBase

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form.
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDoc))
        Me.lClient = New System.Windows.Forms.Label()
        Me.tCardCode = New System.Windows.Forms.TextBox()
        Me.tCardName = New System.Windows.Forms.TextBox()
        Me.bAnnuler = New System.Windows.Forms.Button()
        Me.bOk = New System.Windows.Forms.Button()
        Me.lDateCde = New System.Windows.Forms.Label()
        Me.lDateLivr = New System.Windows.Forms.Label()
        Me.lReference = New System.Windows.Forms.Label()
        Me.tNumAtCard = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabContenu = New System.Windows.Forms.TabPage()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.LVLignes = New System.Windows.Forms.ListView()
        Me.ItemCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Dscription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Quantity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PriceBefDi = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DiscPrcnt = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Price = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LineTotal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.U_TYPE = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ShipDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Reliquat = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Stock = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ForcePriceLigne = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.cbForcePriceLigne = New System.Windows.Forms.ComboBox()
        Me.bSelArticle = New System.Windows.Forms.Button()
        Me.tItemCode = New System.Windows.Forms.TextBox()
        Me.bValideLigne = New System.Windows.Forms.Button()
        Me.tTotal = New System.Windows.Forms.TextBox()
        Me.cTypeL = New System.Windows.Forms.ComboBox()
        Me.tPrice = New System.Windows.Forms.TextBox()
        Me.tStock = New System.Windows.Forms.TextBox()
        Me.tDiscPrcnt = New System.Windows.Forms.TextBox()
        Me.tReliquat = New System.Windows.Forms.TextBox()
        Me.tPriceBefDi = New System.Windows.Forms.TextBox()
        Me.tQte = New System.Windows.Forms.NumericUpDown()
        Me.dShipDate = New System.Windows.Forms.DateTimePicker()
        Me.tDscription = New System.Windows.Forms.TextBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.bInserer = New System.Windows.Forms.Button()
        Me.bSupprimer = New System.Windows.Forms.Button()
        Me.bUP = New System.Windows.Forms.Button()
        Me.bDown = New System.Windows.Forms.Button()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.tDocTotal = New System.Windows.Forms.TextBox()
        Me.TabLogistique = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cDepot = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cAdrLiv = New System.Windows.Forms.ComboBox()
        Me.tAdrLiv = New System.Windows.Forms.TextBox()
        Me.cInfoPort = New System.Windows.Forms.ComboBox()
        Me.lFraisDePort = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cAdrFact = New System.Windows.Forms.ComboBox()
        Me.cU_IXVINOR_B1M_ORIGDOC = New System.Windows.Forms.ComboBox()
        Me.tAdrFact = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cTrsnpCode = New System.Windows.Forms.ComboBox()
        Me.TabCommentaire = New System.Windows.Forms.TabPage()
        Me.tCommentaire = New System.Windows.Forms.TextBox()
        Me.CBPCardName = New System.Windows.Forms.TextBox()
        Me.ChannlBP = New System.Windows.Forms.TextBox()
        Me.GroupName = New System.Windows.Forms.TextBox()
        Me.lGroupe = New System.Windows.Forms.Label()
        Me.lProprietaire = New System.Windows.Forms.Label()
        Me.cTransmettre = New System.Windows.Forms.CheckBox()
        Me.lAR = New System.Windows.Forms.Label()
        Me.cARMode = New System.Windows.Forms.ComboBox()
        Me.cARValo = New System.Windows.Forms.ComboBox()
        Me.iBP = New System.Windows.Forms.PictureBox()
        Me.bSelClient = New System.Windows.Forms.Button()
        Me.tARDest = New System.Windows.Forms.TextBox()
        Me.tId = New System.Windows.Forms.TextBox()
        Me.tIdLabel = New System.Windows.Forms.Label()
        Me.tCommercial = New System.Windows.Forms.TextBox()
        Me.lCommercial = New System.Windows.Forms.Label()
        Me.cForcePrice = New System.Windows.Forms.ComboBox()
        Me.lForcePrice = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.dDocDueDate = New System.Windows.Forms.DateTimePicker()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.dDocDate = New System.Windows.Forms.DateTimePicker()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.bImportExcel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabContenu.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel21.SuspendLayout()
        CType(Me.tQte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel19.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.TabLogistique.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TabCommentaire.SuspendLayout()
        CType(Me.iBP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lClient
        '
        resources.ApplyResources(Me.lClient, "lClient")
        Me.lClient.Name = "lClient"
        '
        'tCardCode
        '
        resources.ApplyResources(Me.tCardCode, "tCardCode")
        Me.tCardCode.Name = "tCardCode"
        '
        'tCardName
        '
        resources.ApplyResources(Me.tCardName, "tCardName")
        Me.tCardName.Name = "tCardName"
        '
        'bAnnuler
        '
        resources.ApplyResources(Me.bAnnuler, "bAnnuler")
        Me.bAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bAnnuler.Name = "bAnnuler"
        Me.bAnnuler.UseVisualStyleBackColor = True
        '
        'bOk
        '
        resources.ApplyResources(Me.bOk, "bOk")
        Me.bOk.Name = "bOk"
        Me.bOk.UseVisualStyleBackColor = True
        '
        'lDateCde
        '
        resources.ApplyResources(Me.lDateCde, "lDateCde")
        Me.lDateCde.Name = "lDateCde"
        '
        'lDateLivr
        '
        resources.ApplyResources(Me.lDateLivr, "lDateLivr")
        Me.lDateLivr.Name = "lDateLivr"
        '
        'lReference
        '
        resources.ApplyResources(Me.lReference, "lReference")
        Me.lReference.Name = "lReference"
        '
        'tNumAtCard
        '
        resources.ApplyResources(Me.tNumAtCard, "tNumAtCard")
        Me.tNumAtCard.Name = "tNumAtCard"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabContenu)
        Me.TabControl1.Controls.Add(Me.TabLogistique)
        Me.TabControl1.Controls.Add(Me.TabCommentaire)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabContenu
        '
        Me.TabContenu.Controls.Add(Me.Panel18)
        Me.TabContenu.Controls.Add(Me.Panel19)
        resources.ApplyResources(Me.TabContenu, "TabContenu")
        Me.TabContenu.Name = "TabContenu"
        Me.TabContenu.UseVisualStyleBackColor = True
        '
        'Panel18
        '
        resources.ApplyResources(Me.Panel18, "Panel18")
        Me.Panel18.Controls.Add(Me.LVLignes)
        Me.Panel18.Controls.Add(Me.Panel21)
        Me.Panel18.Name = "Panel18"
        '
        'LVLignes
        '
        Me.LVLignes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemCode, Me.Dscription, Me.Quantity, Me.PriceBefDi, Me.DiscPrcnt, Me.Price, Me.LineTotal, Me.U_TYPE, Me.ShipDate, Me.Reliquat, Me.Stock, Me.ForcePriceLigne})
        resources.ApplyResources(Me.LVLignes, "LVLignes")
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
        'U_TYPE
        '
        Me.U_TYPE.Tag = "U_TYPE"
        resources.ApplyResources(Me.U_TYPE, "U_TYPE")
        '
        'ShipDate
        '
        Me.ShipDate.Tag = "ShipDate"
        resources.ApplyResources(Me.ShipDate, "ShipDate")
        '
        'Reliquat
        '
        Me.Reliquat.Tag = "OpenQty"
        resources.ApplyResources(Me.Reliquat, "Reliquat")
        '
        'Stock
        '
        resources.ApplyResources(Me.Stock, "Stock")
        '
        'ForcePriceLigne
        '
        resources.ApplyResources(Me.ForcePriceLigne, "ForcePriceLigne")
        '
        'Panel21
        '
        resources.ApplyResources(Me.Panel21, "Panel21")
        Me.Panel21.Controls.Add(Me.cbForcePriceLigne)
        Me.Panel21.Controls.Add(Me.bSelArticle)
        Me.Panel21.Controls.Add(Me.tItemCode)
        Me.Panel21.Controls.Add(Me.bValideLigne)
        Me.Panel21.Controls.Add(Me.tTotal)
        Me.Panel21.Controls.Add(Me.cTypeL)
        Me.Panel21.Controls.Add(Me.tPrice)
        Me.Panel21.Controls.Add(Me.tStock)
        Me.Panel21.Controls.Add(Me.tDiscPrcnt)
        Me.Panel21.Controls.Add(Me.tReliquat)
        Me.Panel21.Controls.Add(Me.tPriceBefDi)
        Me.Panel21.Controls.Add(Me.tQte)
        Me.Panel21.Controls.Add(Me.dShipDate)
        Me.Panel21.Controls.Add(Me.tDscription)
        Me.Panel21.Name = "Panel21"
        '
        'cbForcePriceLigne
        '
        Me.cbForcePriceLigne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbForcePriceLigne.FormattingEnabled = True
        Me.cbForcePriceLigne.Items.AddRange(New Object() {resources.GetString("cbForcePriceLigne.Items"), resources.GetString("cbForcePriceLigne.Items1")})
        resources.ApplyResources(Me.cbForcePriceLigne, "cbForcePriceLigne")
        Me.cbForcePriceLigne.Name = "cbForcePriceLigne"
        '
        'bSelArticle
        '
        resources.ApplyResources(Me.bSelArticle, "bSelArticle")
        Me.bSelArticle.BackgroundImage = Global.B1MobileClient.B1MTranslate.Resources.Resources.search
        Me.bSelArticle.Name = "bSelArticle"
        Me.bSelArticle.UseVisualStyleBackColor = True
        '
        'tItemCode
        '
        resources.ApplyResources(Me.tItemCode, "tItemCode")
        Me.tItemCode.Name = "tItemCode"
        '
        'bValideLigne
        '
        resources.ApplyResources(Me.bValideLigne, "bValideLigne")
        Me.bValideLigne.Image = Global.B1MobileClient.B1MTranslate.Resources.Resources.arrow_enter2_bleu_3_19x13
        Me.bValideLigne.Name = "bValideLigne"
        Me.bValideLigne.UseVisualStyleBackColor = True
        '
        'tTotal
        '
        resources.ApplyResources(Me.tTotal, "tTotal")
        Me.tTotal.Name = "tTotal"
        '
        'cTypeL
        '
        resources.ApplyResources(Me.cTypeL, "cTypeL")
        Me.cTypeL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cTypeL.FormattingEnabled = True
        Me.cTypeL.Items.AddRange(New Object() {resources.GetString("cTypeL.Items"), resources.GetString("cTypeL.Items1"), resources.GetString("cTypeL.Items2")})
        Me.cTypeL.Name = "cTypeL"
        '
        'tPrice
        '
        resources.ApplyResources(Me.tPrice, "tPrice")
        Me.tPrice.Name = "tPrice"
        '
        'tStock
        '
        resources.ApplyResources(Me.tStock, "tStock")
        Me.tStock.Name = "tStock"
        '
        'tDiscPrcnt
        '
        resources.ApplyResources(Me.tDiscPrcnt, "tDiscPrcnt")
        Me.tDiscPrcnt.Name = "tDiscPrcnt"
        '
        'tReliquat
        '
        resources.ApplyResources(Me.tReliquat, "tReliquat")
        Me.tReliquat.Name = "tReliquat"
        '
        'tPriceBefDi
        '
        resources.ApplyResources(Me.tPriceBefDi, "tPriceBefDi")
        Me.tPriceBefDi.Name = "tPriceBefDi"
        '
        'tQte
        '
        resources.ApplyResources(Me.tQte, "tQte")
        Me.tQte.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.tQte.Name = "tQte"
        '
        'dShipDate
        '
        resources.ApplyResources(Me.dShipDate, "dShipDate")
        Me.dShipDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dShipDate.Name = "dShipDate"
        '
        'tDscription
        '
        resources.ApplyResources(Me.tDscription, "tDscription")
        Me.tDscription.Name = "tDscription"
        '
        'Panel19
        '
        resources.ApplyResources(Me.Panel19, "Panel19")
        Me.Panel19.Controls.Add(Me.TableLayoutPanel5)
        Me.Panel19.Name = "Panel19"
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.bInserer, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.bSupprimer, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.bUP, 2, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.bDown, 3, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Panel20, 4, 0)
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
        Me.bUP.Name = "bUP"
        '
        'bDown
        '
        resources.ApplyResources(Me.bDown, "bDown")
        Me.bDown.Name = "bDown"
        '
        'Panel20
        '
        resources.ApplyResources(Me.Panel20, "Panel20")
        Me.Panel20.Controls.Add(Me.tDocTotal)
        Me.Panel20.Name = "Panel20"
        '
        'tDocTotal
        '
        resources.ApplyResources(Me.tDocTotal, "tDocTotal")
        Me.tDocTotal.Name = "tDocTotal"
        '
        'TabLogistique
        '
        Me.TabLogistique.Controls.Add(Me.TableLayoutPanel4)
        resources.ApplyResources(Me.TabLogistique, "TabLogistique")
        Me.TabLogistique.Name = "TabLogistique"
        Me.TabLogistique.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.cDepot, 4, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 3, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.cAdrLiv, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.tAdrLiv, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.cInfoPort, 4, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.lFraisDePort, 3, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.cAdrFact, 0, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.cU_IXVINOR_B1M_ORIGDOC, 4, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.tAdrFact, 1, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 3, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label9, 3, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.cTrsnpCode, 4, 2)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'cDepot
        '
        resources.ApplyResources(Me.cDepot, "cDepot")
        Me.cDepot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cDepot.FormattingEnabled = True
        Me.cDepot.Items.AddRange(New Object() {resources.GetString("cDepot.Items"), resources.GetString("cDepot.Items1")})
        Me.cDepot.Name = "cDepot"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cAdrLiv
        '
        resources.ApplyResources(Me.cAdrLiv, "cAdrLiv")
        Me.cAdrLiv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cAdrLiv.FormattingEnabled = True
        Me.cAdrLiv.Name = "cAdrLiv"
        '
        'tAdrLiv
        '
        Me.tAdrLiv.AcceptsReturn = True
        resources.ApplyResources(Me.tAdrLiv, "tAdrLiv")
        Me.tAdrLiv.Name = "tAdrLiv"
        Me.TableLayoutPanel4.SetRowSpan(Me.tAdrLiv, 4)
        '
        'cInfoPort
        '
        resources.ApplyResources(Me.cInfoPort, "cInfoPort")
        Me.cInfoPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cInfoPort.FormattingEnabled = True
        Me.cInfoPort.Name = "cInfoPort"
        '
        'lFraisDePort
        '
        resources.ApplyResources(Me.lFraisDePort, "lFraisDePort")
        Me.lFraisDePort.Name = "lFraisDePort"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'cAdrFact
        '
        resources.ApplyResources(Me.cAdrFact, "cAdrFact")
        Me.cAdrFact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cAdrFact.FormattingEnabled = True
        Me.cAdrFact.Name = "cAdrFact"
        '
        'cU_IXVINOR_B1M_ORIGDOC
        '
        resources.ApplyResources(Me.cU_IXVINOR_B1M_ORIGDOC, "cU_IXVINOR_B1M_ORIGDOC")
        Me.cU_IXVINOR_B1M_ORIGDOC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cU_IXVINOR_B1M_ORIGDOC.FormattingEnabled = True
        Me.cU_IXVINOR_B1M_ORIGDOC.Name = "cU_IXVINOR_B1M_ORIGDOC"
        '
        'tAdrFact
        '
        Me.tAdrFact.AcceptsReturn = True
        resources.ApplyResources(Me.tAdrFact, "tAdrFact")
        Me.tAdrFact.Name = "tAdrFact"
        Me.TableLayoutPanel4.SetRowSpan(Me.tAdrFact, 4)
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'cTrsnpCode
        '
        resources.ApplyResources(Me.cTrsnpCode, "cTrsnpCode")
        Me.cTrsnpCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cTrsnpCode.FormattingEnabled = True
        Me.cTrsnpCode.Name = "cTrsnpCode"
        '
        'TabCommentaire
        '
        Me.TabCommentaire.Controls.Add(Me.tCommentaire)
        resources.ApplyResources(Me.TabCommentaire, "TabCommentaire")
        Me.TabCommentaire.Name = "TabCommentaire"
        Me.TabCommentaire.UseVisualStyleBackColor = True
        '
        'tCommentaire
        '
        Me.tCommentaire.AcceptsReturn = True
        resources.ApplyResources(Me.tCommentaire, "tCommentaire")
        Me.tCommentaire.Name = "tCommentaire"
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
        'GroupName
        '
        resources.ApplyResources(Me.GroupName, "GroupName")
        Me.GroupName.Name = "GroupName"
        '
        'lGroupe
        '
        resources.ApplyResources(Me.lGroupe, "lGroupe")
        Me.lGroupe.Name = "lGroupe"
        '
        'lProprietaire
        '
        resources.ApplyResources(Me.lProprietaire, "lProprietaire")
        Me.lProprietaire.Name = "lProprietaire"
        '
        'cTransmettre
        '
        resources.ApplyResources(Me.cTransmettre, "cTransmettre")
        Me.cTransmettre.Checked = True
        Me.cTransmettre.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cTransmettre.Name = "cTransmettre"
        Me.cTransmettre.UseVisualStyleBackColor = True
        '
        'lAR
        '
        resources.ApplyResources(Me.lAR, "lAR")
        Me.lAR.Name = "lAR"
        '
        'cARMode
        '
        resources.ApplyResources(Me.cARMode, "cARMode")
        Me.cARMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cARMode.FormattingEnabled = True
        Me.cARMode.Items.AddRange(New Object() {resources.GetString("cARMode.Items"), resources.GetString("cARMode.Items1"), resources.GetString("cARMode.Items2")})
        Me.cARMode.Name = "cARMode"
        '
        'cARValo
        '
        resources.ApplyResources(Me.cARValo, "cARValo")
        Me.cARValo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cARValo.FormattingEnabled = True
        Me.cARValo.Items.AddRange(New Object() {resources.GetString("cARValo.Items"), resources.GetString("cARValo.Items1")})
        Me.cARValo.Name = "cARValo"
        '
        'iBP
        '
        Me.iBP.BackgroundImage = Global.B1MobileClient.B1MTranslate.Resources.Resources.arrow_sbo88
        resources.ApplyResources(Me.iBP, "iBP")
        Me.iBP.Name = "iBP"
        Me.iBP.TabStop = False
        '
        'bSelClient
        '
        Me.bSelClient.BackgroundImage = Global.B1MobileClient.B1MTranslate.Resources.Resources.search
        resources.ApplyResources(Me.bSelClient, "bSelClient")
        Me.bSelClient.Name = "bSelClient"
        Me.bSelClient.UseVisualStyleBackColor = True
        '
        'tARDest
        '
        resources.ApplyResources(Me.tARDest, "tARDest")
        Me.tARDest.Name = "tARDest"
        '
        'tId
        '
        resources.ApplyResources(Me.tId, "tId")
        Me.tId.Name = "tId"
        Me.tId.ReadOnly = True
        '
        'tIdLabel
        '
        resources.ApplyResources(Me.tIdLabel, "tIdLabel")
        Me.tIdLabel.Name = "tIdLabel"
        '
        'tCommercial
        '
        resources.ApplyResources(Me.tCommercial, "tCommercial")
        Me.tCommercial.Name = "tCommercial"
        '
        'lCommercial
        '
        resources.ApplyResources(Me.lCommercial, "lCommercial")
        Me.lCommercial.Name = "lCommercial"
        '
        'cForcePrice
        '
        resources.ApplyResources(Me.cForcePrice, "cForcePrice")
        Me.cForcePrice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cForcePrice.FormattingEnabled = True
        Me.cForcePrice.Items.AddRange(New Object() {resources.GetString("cForcePrice.Items"), resources.GetString("cForcePrice.Items1")})
        Me.cForcePrice.Name = "cForcePrice"
        '
        'lForcePrice
        '
        resources.ApplyResources(Me.lForcePrice, "lForcePrice")
        Me.lForcePrice.Name = "lForcePrice"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Panel16, 12, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel15, Me.icStock, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel14, 12, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel13, Me.icForcePriceLigne, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel12, 9, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel11, 9, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel10, 9, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel8, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel7, 7, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.cARValo, 9, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lForcePrice, 8, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel6, 6, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.tIdLabel, Me.icStock, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lCommercial, 8, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel5, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lDateLivr, Me.icForcePriceLigne, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel3, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lClient, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lGroupe, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lProprietaire, 5, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lReference, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lAR, 8, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lDateCde, Me.icForcePriceLigne, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Panel16
        '
        resources.ApplyResources(Me.Panel16, "Panel16")
        Me.Panel16.Controls.Add(Me.dDocDueDate)
        Me.Panel16.Name = "Panel16"
        '
        'dDocDueDate
        '
        resources.ApplyResources(Me.dDocDueDate, "dDocDueDate")
        Me.dDocDueDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dDocDueDate.Name = "dDocDueDate"
        '
        'Panel15
        '
        resources.ApplyResources(Me.Panel15, "Panel15")
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel15, 3)
        Me.Panel15.Controls.Add(Me.tARDest)
        Me.Panel15.Name = "Panel15"
        '
        'Panel14
        '
        resources.ApplyResources(Me.Panel14, "Panel14")
        Me.Panel14.Controls.Add(Me.dDocDate)
        Me.Panel14.Name = "Panel14"
        '
        'dDocDate
        '
        resources.ApplyResources(Me.dDocDate, "dDocDate")
        Me.dDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dDocDate.Name = "dDocDate"
        '
        'Panel13
        '
        resources.ApplyResources(Me.Panel13, "Panel13")
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel13, 2)
        Me.Panel13.Controls.Add(Me.tId)
        Me.Panel13.Name = "Panel13"
        '
        'Panel12
        '
        resources.ApplyResources(Me.Panel12, "Panel12")
        Me.Panel12.Controls.Add(Me.cARMode)
        Me.Panel12.Name = "Panel12"
        '
        'Panel11
        '
        resources.ApplyResources(Me.Panel11, "Panel11")
        Me.Panel11.Controls.Add(Me.cForcePrice)
        Me.Panel11.Name = "Panel11"
        '
        'Panel10
        '
        resources.ApplyResources(Me.Panel10, "Panel10")
        Me.Panel10.Controls.Add(Me.tCommercial)
        Me.Panel10.Name = "Panel10"
        '
        'Panel8
        '
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel8, 6)
        Me.Panel8.Controls.Add(Me.tNumAtCard)
        Me.Panel8.Name = "Panel8"
        '
        'Panel7
        '
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Controls.Add(Me.CBPCardName)
        Me.Panel7.Name = "Panel7"
        '
        'Panel6
        '
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Controls.Add(Me.ChannlBP)
        Me.Panel6.Name = "Panel6"
        '
        'Panel5
        '
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel5, 3)
        Me.Panel5.Controls.Add(Me.GroupName)
        Me.Panel5.Name = "Panel5"
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel4, 4)
        Me.Panel4.Controls.Add(Me.tCardName)
        Me.Panel4.Name = "Panel4"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel3, 2)
        Me.Panel3.Controls.Add(Me.TableLayoutPanel3)
        Me.Panel3.Name = "Panel3"
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.bSelClient, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel9, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel17, 0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Panel9
        '
        resources.ApplyResources(Me.Panel9, "Panel9")
        Me.Panel9.Controls.Add(Me.tCardCode)
        Me.Panel9.Name = "Panel9"
        '
        'Panel17
        '
        resources.ApplyResources(Me.Panel17, "Panel17")
        Me.Panel17.Controls.Add(Me.iBP)
        Me.Panel17.Name = "Panel17"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel2.Name = "Panel2"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.bImportExcel, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bOk, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cTransmettre, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bAnnuler, 3, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'bImportExcel
        '
        resources.ApplyResources(Me.bImportExcel, "bImportExcel")
        Me.bImportExcel.Name = "bImportExcel"
        Me.bImportExcel.UseVisualStyleBackColor = True
        '
        'frmDoc
        '
        Me.AcceptButton = Me.bValideLigne
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.bAnnuler
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmDoc"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.TabControl1.ResumeLayout(False)
        Me.TabContenu.ResumeLayout(False)
        Me.TabContenu.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        CType(Me.tQte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.TabLogistique.ResumeLayout(False)
        Me.TabLogistique.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TabCommentaire.ResumeLayout(False)
        Me.TabCommentaire.PerformLayout()
        CType(Me.iBP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
