Partial Class NTSXXVMAI
    Inherits SytaVan.NTSUserControl

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NTSXXVMAI))
        Me.pnLegenda = New SytaVan.NTSPanel()
        Me.lbInterno = New SytaVan.NTSLabel()
        Me.lbLead = New SytaVan.NTSLabel()
        Me.lbLegenda = New SytaVan.NTSLabel()
        Me.pnTutto = New SytaVan.NTSPanel()
        Me.pnEmail = New SytaVan.NTSPanel()
        Me.pnCorpo = New SytaVan.NTSPanel()
        Me.wbEmail = New SytaVan.NTSWebBrowser()
        Me.lbSfondo = New SytaVan.NTSLabel()
        Me.pnEvento = New SytaVan.NTSPanel()
        Me.lbNoConferma = New SytaVan.NTSLabel()
        Me.lbSiConferma = New SytaVan.NTSLabel()
        Me.cmdNoConferma = New SytaVan.NTSButton()
        Me.cmdSiConferma = New SytaVan.NTSButton()
        Me.lbEvento = New SytaVan.NTSLabel()
        Me.pnInfoBus = New SytaVan.NTSPanel()
        Me.lbXx_codcamp = New SytaVan.NTSLabel()
        Me.edEm_codcamp = New SytaVan.NTSTextBoxNum()
        Me.lbCampagna = New SytaVan.NTSLabel()
        Me.lbDitta = New SytaVan.NTSLabel()
        Me.cbCodditt = New SytaVan.NTSComboBox()
        Me.cmdRiferimenti = New SytaVan.NTSButton()
        Me.pnFitt = New SytaVan.NTSPanel()
        Me.pnTipo = New SytaVan.NTSPanel()
        Me.pnDocu = New SytaVan.NTSPanel()
        Me.edEm_vers = New SytaVan.NTSTextBoxNum()
        Me.lbXx_anno = New SytaVan.NTSLabel()
        Me.lbXx_serie = New SytaVan.NTSLabel()
        Me.edEm_serie = New SytaVan.NTSTextBoxStr()
        Me.edEm_numrata = New SytaVan.NTSTextBoxNum()
        Me.lbXx_numrata = New SytaVan.NTSLabel()
        Me.edEm_numord = New SytaVan.NTSTextBoxNum()
        Me.lbXx_numord = New SytaVan.NTSLabel()
        Me.lbXx_vers = New SytaVan.NTSLabel()
        Me.edEm_anno = New SytaVan.NTSTextBoxNum()
        Me.lbXx_offerta = New SytaVan.NTSLabel()
        Me.lbXx_descs = New SytaVan.NTSLabel()
        Me.pnCS = New SytaVan.NTSPanel()
        Me.edEm_numcontr = New SytaVan.NTSTextBoxNum()
        Me.lbXx_codchia = New SytaVan.NTSLabel()
        Me.lbXx_numcontr = New SytaVan.NTSLabel()
        Me.edEm_codchia = New SytaVan.NTSTextBoxNum()
        Me.cbEm_tipork = New SytaVan.NTSComboBox()
        Me.lbXx_codoppo = New SytaVan.NTSLabel()
        Me.edEm_codoppo = New SytaVan.NTSTextBoxNum()
        Me.lbOppo = New SytaVan.NTSLabel()
        Me.lbXx_attivita = New SytaVan.NTSLabel()
        Me.edEm_codcrac = New SytaVan.NTSTextBoxNum()
        Me.lbAttivita = New SytaVan.NTSLabel()
        Me.lbBarra = New SytaVan.NTSLabel()
        Me.pnInfo = New SytaVan.NTSPanel()
        Me.pnCcn = New SytaVan.NTSPanel()
        Me.lbCcn = New SytaVan.NTSLabel()
        Me.lbPerContoDi = New SytaVan.NTSLabel()
        Me.lbEm_indrisp = New SytaVan.NTSLabel()
        Me.lbNoLetta = New SytaVan.NTSLabel()
        Me.lbPrior = New SytaVan.NTSLabel()
        Me.lbEm_oggetto = New SytaVan.NTSLabel()
        Me.lbEm_dtorsent = New SytaVan.NTSLabel()
        Me.lbEm_nomemitt = New SytaVan.NTSLabel()
        Me.pnAllegati = New SytaVan.NTSPanel()
        Me.pnCc = New SytaVan.NTSPanel()
        Me.pnA = New SytaVan.NTSPanel()
        Me.lbXx_dtorsent = New SytaVan.NTSLabel()
        Me.lbAllegati = New SytaVan.NTSLabel()
        Me.lbXx_oggetto = New SytaVan.NTSLabel()
        Me.lbCc = New SytaVan.NTSLabel()
        Me.lbA = New SytaVan.NTSLabel()
        Me.lbXx_nomemitt = New SytaVan.NTSLabel()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.ttLabel = New System.Windows.Forms.ToolTip(Me.components)
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbCancella = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbRispondi = New SytaVan.NTSBarButtonItem()
        Me.tlbRispondiTutti = New SytaVan.NTSBarButtonItem()
        Me.tlbInoltra = New SytaVan.NTSBarButtonItem()
        Me.tlbNonLetta = New SytaVan.NTSBarButtonItem()
        Me.tlbPrecedente = New SytaVan.NTSBarButtonItem()
        Me.tlbSuccessivo = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbApriDoc = New SytaVan.NTSBarButtonItem()
        Me.tlbApriAtt = New SytaVan.NTSBarButtonItem()
        Me.tlbApriOppo = New SytaVan.NTSBarButtonItem()
        Me.tlbEncoding = New SytaVan.NTSBarButtonItem()
        Me.tlbStampa = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.tlbGestFile = New SytaVan.NTSBarSubItem()
        Me.tlbApriFile = New SytaVan.NTSBarButtonItem()
        Me.tlbSalvaFile = New SytaVan.NTSBarButtonItem()
        Me.tlbGestContatti = New SytaVan.NTSBarSubItem()
        Me.tlbModificaContatto = New SytaVan.NTSBarButtonItem()
        Me.tlbInviaAContatto = New SytaVan.NTSBarButtonItem()
        Me.tlbApriConto = New SytaVan.NTSBarButtonItem()
        Me.tlbApriLead = New SytaVan.NTSBarButtonItem()
        Me.tlbGestRiferimenti = New SytaVan.NTSBarSubItem()
        Me.tlbRimuovi = New SytaVan.NTSBarButtonItem()
        Me.ttController = New SytaVan.NTSToolTipController()
        Me.tmLetta = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pnLegenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLegenda.SuspendLayout()
        CType(Me.pnTutto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTutto.SuspendLayout()
        CType(Me.pnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnEmail.SuspendLayout()
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCorpo.SuspendLayout()
        CType(Me.pnEvento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnEvento.SuspendLayout()
        CType(Me.pnInfoBus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfoBus.SuspendLayout()
        CType(Me.edEm_codcamp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCodditt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFitt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTipo.SuspendLayout()
        CType(Me.pnDocu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDocu.SuspendLayout()
        CType(Me.edEm_vers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_serie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_numrata.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_numord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_anno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCS.SuspendLayout()
        CType(Me.edEm_numcontr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_codchia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEm_tipork.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_codoppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEm_codcrac.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnInfo.SuspendLayout()
        CType(Me.pnCcn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnAllegati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnLegenda
        '
        Me.pnLegenda.AllowDrop = True
        Me.pnLegenda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnLegenda.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLegenda.Appearance.Options.UseBackColor = True
        Me.pnLegenda.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnLegenda.Controls.Add(Me.lbInterno)
        Me.pnLegenda.Controls.Add(Me.lbLead)
        Me.pnLegenda.Controls.Add(Me.lbLegenda)
        Me.pnLegenda.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLegenda.Location = New System.Drawing.Point(385, 5)
        Me.pnLegenda.Name = "pnLegenda"
        Me.pnLegenda.NTSActiveTrasparency = True
        Me.pnLegenda.Size = New System.Drawing.Size(152, 23)
        Me.pnLegenda.TabIndex = 17
        Me.pnLegenda.Text = "NtsPanel1"
        Me.pnLegenda.Visible = False
        '
        'lbInterno
        '
        Me.lbInterno.AutoSize = True
        Me.lbInterno.BackColor = System.Drawing.Color.White
        Me.lbInterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbInterno.Location = New System.Drawing.Point(104, 4)
        Me.lbInterno.Name = "lbInterno"
        Me.lbInterno.NTSDbField = ""
        Me.lbInterno.Size = New System.Drawing.Size(42, 15)
        Me.lbInterno.TabIndex = 19
        Me.lbInterno.Text = "Interno"
        Me.lbInterno.Tooltip = ""
        Me.lbInterno.UseMnemonic = False
        '
        'lbLead
        '
        Me.lbLead.AutoSize = True
        Me.lbLead.BackColor = System.Drawing.Color.PaleGreen
        Me.lbLead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLead.Location = New System.Drawing.Point(53, 4)
        Me.lbLead.Name = "lbLead"
        Me.lbLead.NTSDbField = ""
        Me.lbLead.Size = New System.Drawing.Size(45, 15)
        Me.lbLead.TabIndex = 18
        Me.lbLead.Text = "Esterno"
        Me.lbLead.Tooltip = ""
        Me.lbLead.UseMnemonic = False
        '
        'lbLegenda
        '
        Me.lbLegenda.AutoSize = True
        Me.lbLegenda.BackColor = System.Drawing.Color.Transparent
        Me.lbLegenda.Location = New System.Drawing.Point(2, 5)
        Me.lbLegenda.Name = "lbLegenda"
        Me.lbLegenda.NTSDbField = ""
        Me.lbLegenda.Size = New System.Drawing.Size(52, 13)
        Me.lbLegenda.TabIndex = 0
        Me.lbLegenda.Text = "Legenda:"
        Me.lbLegenda.Tooltip = ""
        Me.lbLegenda.UseMnemonic = False
        '
        'pnTutto
        '
        Me.pnTutto.AllowDrop = True
        Me.pnTutto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTutto.Appearance.Options.UseBackColor = True
        Me.pnTutto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnTutto.Controls.Add(Me.pnEmail)
        Me.pnTutto.Controls.Add(Me.pnInfo)
        Me.pnTutto.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTutto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTutto.Location = New System.Drawing.Point(0, 30)
        Me.pnTutto.Name = "pnTutto"
        Me.pnTutto.NTSActiveTrasparency = True
        Me.pnTutto.Size = New System.Drawing.Size(685, 336)
        Me.pnTutto.TabIndex = 17
        Me.pnTutto.Text = "NtsPanel1"
        '
        'pnEmail
        '
        Me.pnEmail.AllowDrop = True
        Me.pnEmail.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnEmail.Appearance.Options.UseBackColor = True
        Me.pnEmail.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnEmail.Controls.Add(Me.pnCorpo)
        Me.pnEmail.Controls.Add(Me.pnEvento)
        Me.pnEmail.Controls.Add(Me.pnInfoBus)
        Me.pnEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnEmail.Location = New System.Drawing.Point(2, 142)
        Me.pnEmail.Name = "pnEmail"
        Me.pnEmail.NTSActiveTrasparency = True
        Me.pnEmail.Size = New System.Drawing.Size(681, 192)
        Me.pnEmail.TabIndex = 7
        Me.pnEmail.Text = "NtsPanel3"
        '
        'pnCorpo
        '
        Me.pnCorpo.AllowDrop = True
        Me.pnCorpo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCorpo.Appearance.Options.UseBackColor = True
        Me.pnCorpo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCorpo.Controls.Add(Me.wbEmail)
        Me.pnCorpo.Controls.Add(Me.lbSfondo)
        Me.pnCorpo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCorpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCorpo.Location = New System.Drawing.Point(0, 101)
        Me.pnCorpo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnCorpo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnCorpo.Name = "pnCorpo"
        Me.pnCorpo.NTSActiveTrasparency = True
        Me.pnCorpo.Size = New System.Drawing.Size(681, 58)
        Me.pnCorpo.TabIndex = 7
        Me.pnCorpo.Text = "NtsPanel1"
        '
        'wbEmail
        '
        Me.wbEmail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbEmail.DocumentHtml = ""
        Me.wbEmail.Location = New System.Drawing.Point(3, 3)
        Me.wbEmail.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbEmail.Name = "wbEmail"
        Me.wbEmail.ScriptErrorsSuppressed = True
        Me.wbEmail.Size = New System.Drawing.Size(675, 52)
        Me.wbEmail.TabIndex = 0
        Me.wbEmail.WebBrowserShortcutsEnabled = False
        '
        'lbSfondo
        '
        Me.lbSfondo.BackColor = System.Drawing.Color.Black
        Me.lbSfondo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSfondo.Location = New System.Drawing.Point(0, 0)
        Me.lbSfondo.Name = "lbSfondo"
        Me.lbSfondo.NTSDbField = ""
        Me.lbSfondo.Size = New System.Drawing.Size(681, 58)
        Me.lbSfondo.TabIndex = 1
        Me.lbSfondo.Tooltip = ""
        Me.lbSfondo.UseMnemonic = False
        '
        'pnEvento
        '
        Me.pnEvento.AllowDrop = True
        Me.pnEvento.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnEvento.Appearance.Options.UseBackColor = True
        Me.pnEvento.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnEvento.Controls.Add(Me.lbNoConferma)
        Me.pnEvento.Controls.Add(Me.lbSiConferma)
        Me.pnEvento.Controls.Add(Me.cmdNoConferma)
        Me.pnEvento.Controls.Add(Me.cmdSiConferma)
        Me.pnEvento.Controls.Add(Me.lbEvento)
        Me.pnEvento.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnEvento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnEvento.Location = New System.Drawing.Point(0, 159)
        Me.pnEvento.Name = "pnEvento"
        Me.pnEvento.NTSActiveTrasparency = True
        Me.pnEvento.Size = New System.Drawing.Size(681, 33)
        Me.pnEvento.TabIndex = 8
        Me.pnEvento.Text = "NtsPanel1"
        Me.pnEvento.Visible = False
        '
        'lbNoConferma
        '
        Me.lbNoConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNoConferma.AutoSize = True
        Me.lbNoConferma.BackColor = System.Drawing.Color.Tomato
        Me.lbNoConferma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNoConferma.Location = New System.Drawing.Point(531, 10)
        Me.lbNoConferma.Name = "lbNoConferma"
        Me.lbNoConferma.NTSDbField = ""
        Me.lbNoConferma.Size = New System.Drawing.Size(135, 15)
        Me.lbNoConferma.TabIndex = 4
        Me.lbNoConferma.Text = "Non parteciperai all'evento"
        Me.lbNoConferma.Tooltip = ""
        Me.lbNoConferma.UseMnemonic = False
        Me.lbNoConferma.Visible = False
        '
        'lbSiConferma
        '
        Me.lbSiConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSiConferma.AutoSize = True
        Me.lbSiConferma.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbSiConferma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSiConferma.Location = New System.Drawing.Point(510, 10)
        Me.lbSiConferma.Name = "lbSiConferma"
        Me.lbSiConferma.NTSDbField = ""
        Me.lbSiConferma.Size = New System.Drawing.Size(156, 15)
        Me.lbSiConferma.TabIndex = 3
        Me.lbSiConferma.Text = "Hai confermato la tua presenza"
        Me.lbSiConferma.Tooltip = ""
        Me.lbSiConferma.UseMnemonic = False
        Me.lbSiConferma.Visible = False
        '
        'cmdNoConferma
        '
        Me.cmdNoConferma.ImagePath = ""
        Me.cmdNoConferma.ImageText = ""
        Me.cmdNoConferma.Location = New System.Drawing.Point(292, 4)
        Me.cmdNoConferma.Name = "cmdNoConferma"
        Me.cmdNoConferma.NTSContextMenu = Nothing
        Me.cmdNoConferma.Size = New System.Drawing.Size(90, 25)
        Me.cmdNoConferma.TabIndex = 2
        Me.cmdNoConferma.Text = "Non parteciperò"
        '
        'cmdSiConferma
        '
        Me.cmdSiConferma.ImagePath = ""
        Me.cmdSiConferma.ImageText = ""
        Me.cmdSiConferma.Location = New System.Drawing.Point(196, 4)
        Me.cmdSiConferma.Name = "cmdSiConferma"
        Me.cmdSiConferma.NTSContextMenu = Nothing
        Me.cmdSiConferma.Size = New System.Drawing.Size(90, 25)
        Me.cmdSiConferma.TabIndex = 1
        Me.cmdSiConferma.Text = "Parteciperò"
        '
        'lbEvento
        '
        Me.lbEvento.AutoSize = True
        Me.lbEvento.BackColor = System.Drawing.Color.Transparent
        Me.lbEvento.Location = New System.Drawing.Point(6, 10)
        Me.lbEvento.Name = "lbEvento"
        Me.lbEvento.NTSDbField = ""
        Me.lbEvento.Size = New System.Drawing.Size(185, 13)
        Me.lbEvento.TabIndex = 0
        Me.lbEvento.Text = "Confermi la partecipazione all'evento?"
        Me.lbEvento.Tooltip = ""
        Me.lbEvento.UseMnemonic = False
        '
        'pnInfoBus
        '
        Me.pnInfoBus.AllowDrop = True
        Me.pnInfoBus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfoBus.Appearance.Options.UseBackColor = True
        Me.pnInfoBus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfoBus.Controls.Add(Me.lbXx_codcamp)
        Me.pnInfoBus.Controls.Add(Me.edEm_codcamp)
        Me.pnInfoBus.Controls.Add(Me.lbCampagna)
        Me.pnInfoBus.Controls.Add(Me.lbDitta)
        Me.pnInfoBus.Controls.Add(Me.cbCodditt)
        Me.pnInfoBus.Controls.Add(Me.cmdRiferimenti)
        Me.pnInfoBus.Controls.Add(Me.pnFitt)
        Me.pnInfoBus.Controls.Add(Me.pnTipo)
        Me.pnInfoBus.Controls.Add(Me.cbEm_tipork)
        Me.pnInfoBus.Controls.Add(Me.lbXx_codoppo)
        Me.pnInfoBus.Controls.Add(Me.edEm_codoppo)
        Me.pnInfoBus.Controls.Add(Me.lbOppo)
        Me.pnInfoBus.Controls.Add(Me.lbXx_attivita)
        Me.pnInfoBus.Controls.Add(Me.edEm_codcrac)
        Me.pnInfoBus.Controls.Add(Me.lbAttivita)
        Me.pnInfoBus.Controls.Add(Me.lbBarra)
        Me.pnInfoBus.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfoBus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnInfoBus.Location = New System.Drawing.Point(0, 0)
        Me.pnInfoBus.Name = "pnInfoBus"
        Me.pnInfoBus.NTSActiveTrasparency = True
        Me.pnInfoBus.Size = New System.Drawing.Size(681, 101)
        Me.pnInfoBus.TabIndex = 6
        Me.pnInfoBus.Text = "NtsPanel1"
        '
        'lbXx_codcamp
        '
        Me.lbXx_codcamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codcamp.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codcamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codcamp.Location = New System.Drawing.Point(450, 53)
        Me.lbXx_codcamp.Name = "lbXx_codcamp"
        Me.lbXx_codcamp.NTSDbField = ""
        Me.lbXx_codcamp.Size = New System.Drawing.Size(210, 20)
        Me.lbXx_codcamp.TabIndex = 60
        Me.lbXx_codcamp.Tooltip = ""
        Me.lbXx_codcamp.UseMnemonic = False
        '
        'edEm_codcamp
        '
        Me.edEm_codcamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edEm_codcamp.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_codcamp.EditValue = "0"
        Me.edEm_codcamp.Location = New System.Drawing.Point(366, 53)
        Me.edEm_codcamp.Name = "edEm_codcamp"
        Me.edEm_codcamp.NTSDbField = ""
        Me.edEm_codcamp.NTSFormat = "0"
        Me.edEm_codcamp.NTSForzaVisZoom = False
        Me.edEm_codcamp.NTSOldValue = ""
        Me.edEm_codcamp.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_codcamp.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_codcamp.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_codcamp.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_codcamp.Properties.AutoHeight = False
        Me.edEm_codcamp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_codcamp.Properties.MaxLength = 65536
        Me.edEm_codcamp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_codcamp.Size = New System.Drawing.Size(82, 20)
        Me.edEm_codcamp.TabIndex = 59
        '
        'lbCampagna
        '
        Me.lbCampagna.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCampagna.AutoSize = True
        Me.lbCampagna.BackColor = System.Drawing.Color.Transparent
        Me.lbCampagna.Location = New System.Drawing.Point(302, 56)
        Me.lbCampagna.Name = "lbCampagna"
        Me.lbCampagna.NTSDbField = ""
        Me.lbCampagna.Size = New System.Drawing.Size(58, 13)
        Me.lbCampagna.TabIndex = 58
        Me.lbCampagna.Text = "Campagna"
        Me.lbCampagna.Tooltip = ""
        Me.lbCampagna.UseMnemonic = False
        '
        'lbDitta
        '
        Me.lbDitta.AutoSize = True
        Me.lbDitta.BackColor = System.Drawing.Color.Transparent
        Me.lbDitta.Location = New System.Drawing.Point(12, 10)
        Me.lbDitta.Name = "lbDitta"
        Me.lbDitta.NTSDbField = ""
        Me.lbDitta.Size = New System.Drawing.Size(29, 13)
        Me.lbDitta.TabIndex = 57
        Me.lbDitta.Text = "Ditta"
        Me.lbDitta.Tooltip = ""
        Me.lbDitta.UseMnemonic = False
        '
        'cbCodditt
        '
        Me.cbCodditt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCodditt.DataSource = Nothing
        Me.cbCodditt.DisplayMember = ""
        Me.cbCodditt.Location = New System.Drawing.Point(77, 7)
        Me.cbCodditt.Name = "cbCodditt"
        Me.cbCodditt.NTSDbField = ""
        Me.cbCodditt.Properties.AutoHeight = False
        Me.cbCodditt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbCodditt.Properties.DropDownRows = 30
        Me.cbCodditt.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbCodditt.SelectedValue = ""
        Me.cbCodditt.Size = New System.Drawing.Size(82, 20)
        Me.cbCodditt.TabIndex = 56
        Me.cbCodditt.TabStop = False
        Me.cbCodditt.ValueMember = ""
        '
        'cmdRiferimenti
        '
        Me.cmdRiferimenti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRiferimenti.ImagePath = ""
        Me.cmdRiferimenti.ImageText = ""
        Me.cmdRiferimenti.Location = New System.Drawing.Point(13, 73)
        Me.cmdRiferimenti.Name = "cmdRiferimenti"
        Me.cmdRiferimenti.NTSContextMenu = Nothing
        Me.cmdRiferimenti.Size = New System.Drawing.Size(61, 23)
        Me.cmdRiferimenti.TabIndex = 55
        Me.cmdRiferimenti.Text = "Collega a"
        '
        'pnFitt
        '
        Me.pnFitt.AllowDrop = True
        Me.pnFitt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnFitt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFitt.Appearance.Options.UseBackColor = True
        Me.pnFitt.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFitt.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFitt.Location = New System.Drawing.Point(77, 77)
        Me.pnFitt.Name = "pnFitt"
        Me.pnFitt.NTSActiveTrasparency = True
        Me.pnFitt.Size = New System.Drawing.Size(583, 15)
        Me.pnFitt.TabIndex = 54
        Me.pnFitt.Text = "NtsPanel1"
        '
        'pnTipo
        '
        Me.pnTipo.AllowDrop = True
        Me.pnTipo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnTipo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTipo.Appearance.Options.UseBackColor = True
        Me.pnTipo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTipo.Controls.Add(Me.pnDocu)
        Me.pnTipo.Controls.Add(Me.pnCS)
        Me.pnTipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTipo.Location = New System.Drawing.Point(270, 5)
        Me.pnTipo.Name = "pnTipo"
        Me.pnTipo.NTSActiveTrasparency = True
        Me.pnTipo.Size = New System.Drawing.Size(394, 24)
        Me.pnTipo.TabIndex = 52
        Me.pnTipo.Text = "NtsPanel1"
        '
        'pnDocu
        '
        Me.pnDocu.AllowDrop = True
        Me.pnDocu.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDocu.Appearance.Options.UseBackColor = True
        Me.pnDocu.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDocu.Controls.Add(Me.edEm_vers)
        Me.pnDocu.Controls.Add(Me.lbXx_anno)
        Me.pnDocu.Controls.Add(Me.lbXx_serie)
        Me.pnDocu.Controls.Add(Me.edEm_serie)
        Me.pnDocu.Controls.Add(Me.edEm_numrata)
        Me.pnDocu.Controls.Add(Me.lbXx_numrata)
        Me.pnDocu.Controls.Add(Me.edEm_numord)
        Me.pnDocu.Controls.Add(Me.lbXx_numord)
        Me.pnDocu.Controls.Add(Me.lbXx_vers)
        Me.pnDocu.Controls.Add(Me.edEm_anno)
        Me.pnDocu.Controls.Add(Me.lbXx_offerta)
        Me.pnDocu.Controls.Add(Me.lbXx_descs)
        Me.pnDocu.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnDocu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDocu.Location = New System.Drawing.Point(132, 0)
        Me.pnDocu.Name = "pnDocu"
        Me.pnDocu.NTSActiveTrasparency = True
        Me.pnDocu.Size = New System.Drawing.Size(262, 24)
        Me.pnDocu.TabIndex = 50
        Me.pnDocu.Text = "NtsPanel1"
        '
        'edEm_vers
        '
        Me.edEm_vers.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_vers.EditValue = "0"
        Me.edEm_vers.Location = New System.Drawing.Point(287, 2)
        Me.edEm_vers.Name = "edEm_vers"
        Me.edEm_vers.NTSDbField = ""
        Me.edEm_vers.NTSFormat = "0"
        Me.edEm_vers.NTSForzaVisZoom = False
        Me.edEm_vers.NTSOldValue = ""
        Me.edEm_vers.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_vers.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_vers.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_vers.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_vers.Properties.AutoHeight = False
        Me.edEm_vers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_vers.Properties.MaxLength = 65536
        Me.edEm_vers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_vers.Size = New System.Drawing.Size(46, 20)
        Me.edEm_vers.TabIndex = 19
        '
        'lbXx_anno
        '
        Me.lbXx_anno.AutoSize = True
        Me.lbXx_anno.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_anno.Location = New System.Drawing.Point(3, 5)
        Me.lbXx_anno.Name = "lbXx_anno"
        Me.lbXx_anno.NTSDbField = ""
        Me.lbXx_anno.Size = New System.Drawing.Size(32, 13)
        Me.lbXx_anno.TabIndex = 21
        Me.lbXx_anno.Text = "Anno"
        Me.lbXx_anno.Tooltip = ""
        Me.lbXx_anno.UseMnemonic = False
        '
        'lbXx_serie
        '
        Me.lbXx_serie.AutoSize = True
        Me.lbXx_serie.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_serie.Location = New System.Drawing.Point(87, 5)
        Me.lbXx_serie.Name = "lbXx_serie"
        Me.lbXx_serie.NTSDbField = ""
        Me.lbXx_serie.Size = New System.Drawing.Size(31, 13)
        Me.lbXx_serie.TabIndex = 23
        Me.lbXx_serie.Text = "Serie"
        Me.lbXx_serie.Tooltip = ""
        Me.lbXx_serie.UseMnemonic = False
        '
        'edEm_serie
        '
        Me.edEm_serie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_serie.EditValue = ""
        Me.edEm_serie.Location = New System.Drawing.Point(119, 2)
        Me.edEm_serie.Name = "edEm_serie"
        Me.edEm_serie.NTSDbField = ""
        Me.edEm_serie.NTSForzaVisZoom = False
        Me.edEm_serie.NTSOldValue = ""
        Me.edEm_serie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_serie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_serie.Properties.AutoHeight = False
        Me.edEm_serie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_serie.Properties.MaxLength = 65536
        Me.edEm_serie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_serie.Size = New System.Drawing.Size(45, 20)
        Me.edEm_serie.TabIndex = 17
        '
        'edEm_numrata
        '
        Me.edEm_numrata.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_numrata.EditValue = "0"
        Me.edEm_numrata.Location = New System.Drawing.Point(366, 2)
        Me.edEm_numrata.Name = "edEm_numrata"
        Me.edEm_numrata.NTSDbField = ""
        Me.edEm_numrata.NTSFormat = "0"
        Me.edEm_numrata.NTSForzaVisZoom = False
        Me.edEm_numrata.NTSOldValue = ""
        Me.edEm_numrata.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_numrata.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_numrata.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_numrata.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_numrata.Properties.AutoHeight = False
        Me.edEm_numrata.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_numrata.Properties.MaxLength = 65536
        Me.edEm_numrata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_numrata.Size = New System.Drawing.Size(50, 20)
        Me.edEm_numrata.TabIndex = 42
        '
        'lbXx_numrata
        '
        Me.lbXx_numrata.AutoSize = True
        Me.lbXx_numrata.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_numrata.Location = New System.Drawing.Point(332, 5)
        Me.lbXx_numrata.Name = "lbXx_numrata"
        Me.lbXx_numrata.NTSDbField = ""
        Me.lbXx_numrata.Size = New System.Drawing.Size(30, 13)
        Me.lbXx_numrata.TabIndex = 43
        Me.lbXx_numrata.Text = "Rata"
        Me.lbXx_numrata.Tooltip = ""
        Me.lbXx_numrata.UseMnemonic = False
        '
        'edEm_numord
        '
        Me.edEm_numord.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_numord.EditValue = "0"
        Me.edEm_numord.Location = New System.Drawing.Point(197, 2)
        Me.edEm_numord.Name = "edEm_numord"
        Me.edEm_numord.NTSDbField = ""
        Me.edEm_numord.NTSFormat = "0"
        Me.edEm_numord.NTSForzaVisZoom = False
        Me.edEm_numord.NTSOldValue = ""
        Me.edEm_numord.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_numord.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_numord.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_numord.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_numord.Properties.AutoHeight = False
        Me.edEm_numord.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_numord.Properties.MaxLength = 65536
        Me.edEm_numord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_numord.Size = New System.Drawing.Size(56, 20)
        Me.edEm_numord.TabIndex = 18
        '
        'lbXx_numord
        '
        Me.lbXx_numord.AutoSize = True
        Me.lbXx_numord.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_numord.Location = New System.Drawing.Point(163, 5)
        Me.lbXx_numord.Name = "lbXx_numord"
        Me.lbXx_numord.NTSDbField = ""
        Me.lbXx_numord.Size = New System.Drawing.Size(32, 13)
        Me.lbXx_numord.TabIndex = 22
        Me.lbXx_numord.Text = "Num."
        Me.lbXx_numord.Tooltip = ""
        Me.lbXx_numord.UseMnemonic = False
        '
        'lbXx_vers
        '
        Me.lbXx_vers.AutoSize = True
        Me.lbXx_vers.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_vers.Location = New System.Drawing.Point(254, 5)
        Me.lbXx_vers.Name = "lbXx_vers"
        Me.lbXx_vers.NTSDbField = ""
        Me.lbXx_vers.Size = New System.Drawing.Size(31, 13)
        Me.lbXx_vers.TabIndex = 24
        Me.lbXx_vers.Text = "Vers."
        Me.lbXx_vers.Tooltip = ""
        Me.lbXx_vers.UseMnemonic = False
        '
        'edEm_anno
        '
        Me.edEm_anno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_anno.EditValue = "0"
        Me.edEm_anno.Location = New System.Drawing.Point(37, 2)
        Me.edEm_anno.Name = "edEm_anno"
        Me.edEm_anno.NTSDbField = ""
        Me.edEm_anno.NTSFormat = "0"
        Me.edEm_anno.NTSForzaVisZoom = False
        Me.edEm_anno.NTSOldValue = ""
        Me.edEm_anno.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_anno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_anno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_anno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_anno.Properties.AutoHeight = False
        Me.edEm_anno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_anno.Properties.MaxLength = 65536
        Me.edEm_anno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_anno.Size = New System.Drawing.Size(49, 20)
        Me.edEm_anno.TabIndex = 15
        '
        'lbXx_offerta
        '
        Me.lbXx_offerta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_offerta.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_offerta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_offerta.Location = New System.Drawing.Point(339, 2)
        Me.lbXx_offerta.Name = "lbXx_offerta"
        Me.lbXx_offerta.NTSDbField = ""
        Me.lbXx_offerta.Size = New System.Drawing.Size(0, 20)
        Me.lbXx_offerta.TabIndex = 26
        Me.lbXx_offerta.Tooltip = ""
        Me.lbXx_offerta.UseMnemonic = False
        '
        'lbXx_descs
        '
        Me.lbXx_descs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_descs.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_descs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_descs.Location = New System.Drawing.Point(6, 2)
        Me.lbXx_descs.Name = "lbXx_descs"
        Me.lbXx_descs.NTSDbField = ""
        Me.lbXx_descs.Size = New System.Drawing.Size(252, 20)
        Me.lbXx_descs.TabIndex = 48
        Me.lbXx_descs.Tooltip = ""
        Me.lbXx_descs.UseMnemonic = False
        '
        'pnCS
        '
        Me.pnCS.AllowDrop = True
        Me.pnCS.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCS.Appearance.Options.UseBackColor = True
        Me.pnCS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCS.Controls.Add(Me.edEm_numcontr)
        Me.pnCS.Controls.Add(Me.lbXx_codchia)
        Me.pnCS.Controls.Add(Me.lbXx_numcontr)
        Me.pnCS.Controls.Add(Me.edEm_codchia)
        Me.pnCS.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCS.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnCS.Location = New System.Drawing.Point(0, 0)
        Me.pnCS.Name = "pnCS"
        Me.pnCS.NTSActiveTrasparency = True
        Me.pnCS.Size = New System.Drawing.Size(132, 24)
        Me.pnCS.TabIndex = 49
        Me.pnCS.Text = "NtsPanel1"
        '
        'edEm_numcontr
        '
        Me.edEm_numcontr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_numcontr.EditValue = "0"
        Me.edEm_numcontr.Location = New System.Drawing.Point(60, 2)
        Me.edEm_numcontr.Name = "edEm_numcontr"
        Me.edEm_numcontr.NTSDbField = ""
        Me.edEm_numcontr.NTSFormat = "0"
        Me.edEm_numcontr.NTSForzaVisZoom = False
        Me.edEm_numcontr.NTSOldValue = ""
        Me.edEm_numcontr.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_numcontr.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_numcontr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_numcontr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_numcontr.Properties.AutoHeight = False
        Me.edEm_numcontr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_numcontr.Properties.MaxLength = 65536
        Me.edEm_numcontr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_numcontr.Size = New System.Drawing.Size(70, 20)
        Me.edEm_numcontr.TabIndex = 46
        '
        'lbXx_codchia
        '
        Me.lbXx_codchia.AutoSize = True
        Me.lbXx_codchia.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codchia.Location = New System.Drawing.Point(3, 5)
        Me.lbXx_codchia.Name = "lbXx_codchia"
        Me.lbXx_codchia.NTSDbField = ""
        Me.lbXx_codchia.Size = New System.Drawing.Size(51, 13)
        Me.lbXx_codchia.TabIndex = 45
        Me.lbXx_codchia.Text = "Chiamata"
        Me.lbXx_codchia.Tooltip = ""
        Me.lbXx_codchia.UseMnemonic = False
        '
        'lbXx_numcontr
        '
        Me.lbXx_numcontr.AutoSize = True
        Me.lbXx_numcontr.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_numcontr.Location = New System.Drawing.Point(3, 5)
        Me.lbXx_numcontr.Name = "lbXx_numcontr"
        Me.lbXx_numcontr.NTSDbField = ""
        Me.lbXx_numcontr.Size = New System.Drawing.Size(50, 13)
        Me.lbXx_numcontr.TabIndex = 47
        Me.lbXx_numcontr.Text = "Contratto"
        Me.lbXx_numcontr.Tooltip = ""
        Me.lbXx_numcontr.UseMnemonic = False
        '
        'edEm_codchia
        '
        Me.edEm_codchia.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_codchia.EditValue = "0"
        Me.edEm_codchia.Location = New System.Drawing.Point(60, 2)
        Me.edEm_codchia.Name = "edEm_codchia"
        Me.edEm_codchia.NTSDbField = ""
        Me.edEm_codchia.NTSFormat = "0"
        Me.edEm_codchia.NTSForzaVisZoom = False
        Me.edEm_codchia.NTSOldValue = ""
        Me.edEm_codchia.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_codchia.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_codchia.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_codchia.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_codchia.Properties.AutoHeight = False
        Me.edEm_codchia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_codchia.Properties.MaxLength = 65536
        Me.edEm_codchia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_codchia.Size = New System.Drawing.Size(70, 20)
        Me.edEm_codchia.TabIndex = 44
        '
        'cbEm_tipork
        '
        Me.cbEm_tipork.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEm_tipork.DataSource = Nothing
        Me.cbEm_tipork.DisplayMember = ""
        Me.cbEm_tipork.Location = New System.Drawing.Point(162, 7)
        Me.cbEm_tipork.Name = "cbEm_tipork"
        Me.cbEm_tipork.NTSDbField = ""
        Me.cbEm_tipork.Properties.AutoHeight = False
        Me.cbEm_tipork.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEm_tipork.Properties.DropDownRows = 30
        Me.cbEm_tipork.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEm_tipork.SelectedValue = ""
        Me.cbEm_tipork.Size = New System.Drawing.Size(107, 20)
        Me.cbEm_tipork.TabIndex = 34
        Me.cbEm_tipork.TabStop = False
        Me.cbEm_tipork.ValueMember = ""
        '
        'lbXx_codoppo
        '
        Me.lbXx_codoppo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_codoppo.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_codoppo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_codoppo.Location = New System.Drawing.Point(162, 53)
        Me.lbXx_codoppo.Name = "lbXx_codoppo"
        Me.lbXx_codoppo.NTSDbField = ""
        Me.lbXx_codoppo.Size = New System.Drawing.Size(135, 20)
        Me.lbXx_codoppo.TabIndex = 33
        Me.lbXx_codoppo.Tooltip = ""
        Me.lbXx_codoppo.UseMnemonic = False
        '
        'edEm_codoppo
        '
        Me.edEm_codoppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_codoppo.EditValue = "0"
        Me.edEm_codoppo.Location = New System.Drawing.Point(77, 53)
        Me.edEm_codoppo.Name = "edEm_codoppo"
        Me.edEm_codoppo.NTSDbField = ""
        Me.edEm_codoppo.NTSFormat = "0"
        Me.edEm_codoppo.NTSForzaVisZoom = False
        Me.edEm_codoppo.NTSOldValue = ""
        Me.edEm_codoppo.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_codoppo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_codoppo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_codoppo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_codoppo.Properties.AutoHeight = False
        Me.edEm_codoppo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_codoppo.Properties.MaxLength = 65536
        Me.edEm_codoppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_codoppo.Size = New System.Drawing.Size(82, 20)
        Me.edEm_codoppo.TabIndex = 32
        '
        'lbOppo
        '
        Me.lbOppo.AutoSize = True
        Me.lbOppo.BackColor = System.Drawing.Color.Transparent
        Me.lbOppo.Location = New System.Drawing.Point(12, 56)
        Me.lbOppo.Name = "lbOppo"
        Me.lbOppo.NTSDbField = ""
        Me.lbOppo.Size = New System.Drawing.Size(62, 13)
        Me.lbOppo.TabIndex = 31
        Me.lbOppo.Text = "Opportunità"
        Me.lbOppo.Tooltip = ""
        Me.lbOppo.UseMnemonic = False
        '
        'lbXx_attivita
        '
        Me.lbXx_attivita.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_attivita.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_attivita.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_attivita.Location = New System.Drawing.Point(162, 30)
        Me.lbXx_attivita.Name = "lbXx_attivita"
        Me.lbXx_attivita.NTSDbField = ""
        Me.lbXx_attivita.Size = New System.Drawing.Size(498, 20)
        Me.lbXx_attivita.TabIndex = 29
        Me.lbXx_attivita.Tooltip = ""
        Me.lbXx_attivita.UseMnemonic = False
        '
        'edEm_codcrac
        '
        Me.edEm_codcrac.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEm_codcrac.EditValue = "0"
        Me.edEm_codcrac.Location = New System.Drawing.Point(77, 30)
        Me.edEm_codcrac.Name = "edEm_codcrac"
        Me.edEm_codcrac.NTSDbField = ""
        Me.edEm_codcrac.NTSFormat = "0"
        Me.edEm_codcrac.NTSForzaVisZoom = False
        Me.edEm_codcrac.NTSOldValue = ""
        Me.edEm_codcrac.Properties.Appearance.Options.UseTextOptions = True
        Me.edEm_codcrac.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEm_codcrac.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEm_codcrac.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEm_codcrac.Properties.AutoHeight = False
        Me.edEm_codcrac.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEm_codcrac.Properties.MaxLength = 65536
        Me.edEm_codcrac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEm_codcrac.Size = New System.Drawing.Size(82, 20)
        Me.edEm_codcrac.TabIndex = 28
        '
        'lbAttivita
        '
        Me.lbAttivita.AutoSize = True
        Me.lbAttivita.BackColor = System.Drawing.Color.Transparent
        Me.lbAttivita.Location = New System.Drawing.Point(12, 33)
        Me.lbAttivita.Name = "lbAttivita"
        Me.lbAttivita.NTSDbField = ""
        Me.lbAttivita.Size = New System.Drawing.Size(39, 13)
        Me.lbAttivita.TabIndex = 27
        Me.lbAttivita.Text = "Attività"
        Me.lbAttivita.Tooltip = ""
        Me.lbAttivita.UseMnemonic = False
        '
        'lbBarra
        '
        Me.lbBarra.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbBarra.BackColor = System.Drawing.Color.Transparent
        Me.lbBarra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbBarra.Location = New System.Drawing.Point(9, 2)
        Me.lbBarra.Name = "lbBarra"
        Me.lbBarra.NTSDbField = ""
        Me.lbBarra.Size = New System.Drawing.Size(657, 97)
        Me.lbBarra.TabIndex = 30
        Me.lbBarra.Tooltip = ""
        Me.lbBarra.UseMnemonic = False
        '
        'pnInfo
        '
        Me.pnInfo.AllowDrop = True
        Me.pnInfo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnInfo.Appearance.Options.UseBackColor = True
        Me.pnInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnInfo.Controls.Add(Me.pnCcn)
        Me.pnInfo.Controls.Add(Me.lbCcn)
        Me.pnInfo.Controls.Add(Me.lbPerContoDi)
        Me.pnInfo.Controls.Add(Me.lbEm_indrisp)
        Me.pnInfo.Controls.Add(Me.pnLegenda)
        Me.pnInfo.Controls.Add(Me.lbNoLetta)
        Me.pnInfo.Controls.Add(Me.lbPrior)
        Me.pnInfo.Controls.Add(Me.lbEm_oggetto)
        Me.pnInfo.Controls.Add(Me.lbEm_dtorsent)
        Me.pnInfo.Controls.Add(Me.lbEm_nomemitt)
        Me.pnInfo.Controls.Add(Me.pnAllegati)
        Me.pnInfo.Controls.Add(Me.pnCc)
        Me.pnInfo.Controls.Add(Me.pnA)
        Me.pnInfo.Controls.Add(Me.lbXx_dtorsent)
        Me.pnInfo.Controls.Add(Me.lbAllegati)
        Me.pnInfo.Controls.Add(Me.lbXx_oggetto)
        Me.pnInfo.Controls.Add(Me.lbCc)
        Me.pnInfo.Controls.Add(Me.lbA)
        Me.pnInfo.Controls.Add(Me.lbXx_nomemitt)
        Me.pnInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnInfo.Location = New System.Drawing.Point(2, 2)
        Me.pnInfo.Name = "pnInfo"
        Me.pnInfo.NTSActiveTrasparency = True
        Me.pnInfo.Size = New System.Drawing.Size(681, 140)
        Me.pnInfo.TabIndex = 6
        '
        'pnCcn
        '
        Me.pnCcn.AllowDrop = True
        Me.pnCcn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnCcn.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCcn.Appearance.Options.UseBackColor = True
        Me.pnCcn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCcn.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCcn.Location = New System.Drawing.Point(69, 74)
        Me.pnCcn.Name = "pnCcn"
        Me.pnCcn.NTSActiveTrasparency = True
        Me.pnCcn.Size = New System.Drawing.Size(597, 15)
        Me.pnCcn.TabIndex = 21
        Me.pnCcn.Text = "NtsPanel1"
        '
        'lbCcn
        '
        Me.lbCcn.AutoSize = True
        Me.lbCcn.BackColor = System.Drawing.Color.Transparent
        Me.lbCcn.Location = New System.Drawing.Point(12, 75)
        Me.lbCcn.Name = "lbCcn"
        Me.lbCcn.NTSDbField = ""
        Me.lbCcn.Size = New System.Drawing.Size(29, 13)
        Me.lbCcn.TabIndex = 20
        Me.lbCcn.Text = "Ccn:"
        Me.lbCcn.Tooltip = ""
        Me.lbCcn.UseMnemonic = False
        '
        'lbPerContoDi
        '
        Me.lbPerContoDi.AutoSize = True
        Me.lbPerContoDi.BackColor = System.Drawing.Color.Transparent
        Me.lbPerContoDi.Location = New System.Drawing.Point(117, 10)
        Me.lbPerContoDi.Name = "lbPerContoDi"
        Me.lbPerContoDi.NTSDbField = ""
        Me.lbPerContoDi.Size = New System.Drawing.Size(63, 13)
        Me.lbPerContoDi.TabIndex = 18
        Me.lbPerContoDi.Text = "per conto di"
        Me.lbPerContoDi.Tooltip = ""
        Me.lbPerContoDi.UseMnemonic = False
        '
        'lbEm_indrisp
        '
        Me.lbEm_indrisp.AutoSize = True
        Me.lbEm_indrisp.BackColor = System.Drawing.Color.Transparent
        Me.lbEm_indrisp.Location = New System.Drawing.Point(177, 10)
        Me.lbEm_indrisp.Name = "lbEm_indrisp"
        Me.lbEm_indrisp.NTSDbField = ""
        Me.lbEm_indrisp.Size = New System.Drawing.Size(45, 13)
        Me.lbEm_indrisp.TabIndex = 19
        Me.lbEm_indrisp.Text = "Mittente"
        Me.lbEm_indrisp.Tooltip = ""
        Me.lbEm_indrisp.UseMnemonic = False
        '
        'lbNoLetta
        '
        Me.lbNoLetta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNoLetta.AutoSize = True
        Me.lbNoLetta.BackColor = System.Drawing.Color.SkyBlue
        Me.lbNoLetta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNoLetta.Location = New System.Drawing.Point(406, 9)
        Me.lbNoLetta.Name = "lbNoLetta"
        Me.lbNoLetta.NTSDbField = ""
        Me.lbNoLetta.Size = New System.Drawing.Size(61, 15)
        Me.lbNoLetta.TabIndex = 16
        Me.lbNoLetta.Text = "Da leggere"
        Me.lbNoLetta.Tooltip = ""
        Me.lbNoLetta.UseMnemonic = False
        '
        'lbPrior
        '
        Me.lbPrior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbPrior.AutoSize = True
        Me.lbPrior.BackColor = System.Drawing.Color.Gold
        Me.lbPrior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbPrior.Location = New System.Drawing.Point(471, 9)
        Me.lbPrior.Name = "lbPrior"
        Me.lbPrior.NTSDbField = ""
        Me.lbPrior.Size = New System.Drawing.Size(65, 15)
        Me.lbPrior.TabIndex = 15
        Me.lbPrior.Text = "Priorità: Alta"
        Me.lbPrior.Tooltip = ""
        Me.lbPrior.UseMnemonic = False
        Me.lbPrior.Visible = False
        '
        'lbEm_oggetto
        '
        Me.lbEm_oggetto.AutoSize = True
        Me.lbEm_oggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbEm_oggetto.Location = New System.Drawing.Point(69, 96)
        Me.lbEm_oggetto.Name = "lbEm_oggetto"
        Me.lbEm_oggetto.NTSDbField = ""
        Me.lbEm_oggetto.Size = New System.Drawing.Size(33, 13)
        Me.lbEm_oggetto.TabIndex = 14
        Me.lbEm_oggetto.Text = "Titolo"
        Me.lbEm_oggetto.Tooltip = ""
        Me.lbEm_oggetto.UseMnemonic = False
        '
        'lbEm_dtorsent
        '
        Me.lbEm_dtorsent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbEm_dtorsent.AutoSize = True
        Me.lbEm_dtorsent.BackColor = System.Drawing.Color.Transparent
        Me.lbEm_dtorsent.Location = New System.Drawing.Point(573, 10)
        Me.lbEm_dtorsent.Name = "lbEm_dtorsent"
        Me.lbEm_dtorsent.NTSDbField = ""
        Me.lbEm_dtorsent.Size = New System.Drawing.Size(55, 13)
        Me.lbEm_dtorsent.TabIndex = 13
        Me.lbEm_dtorsent.Text = "Data invio"
        Me.lbEm_dtorsent.Tooltip = ""
        Me.lbEm_dtorsent.UseMnemonic = False
        '
        'lbEm_nomemitt
        '
        Me.lbEm_nomemitt.AutoSize = True
        Me.lbEm_nomemitt.BackColor = System.Drawing.Color.Transparent
        Me.lbEm_nomemitt.Location = New System.Drawing.Point(69, 10)
        Me.lbEm_nomemitt.Name = "lbEm_nomemitt"
        Me.lbEm_nomemitt.NTSDbField = ""
        Me.lbEm_nomemitt.Size = New System.Drawing.Size(45, 13)
        Me.lbEm_nomemitt.TabIndex = 12
        Me.lbEm_nomemitt.Text = "Mittente"
        Me.lbEm_nomemitt.Tooltip = ""
        Me.lbEm_nomemitt.UseMnemonic = False
        '
        'pnAllegati
        '
        Me.pnAllegati.AllowDrop = True
        Me.pnAllegati.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnAllegati.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnAllegati.Appearance.Options.UseBackColor = True
        Me.pnAllegati.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnAllegati.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnAllegati.Location = New System.Drawing.Point(69, 114)
        Me.pnAllegati.Name = "pnAllegati"
        Me.pnAllegati.NTSActiveTrasparency = True
        Me.pnAllegati.Size = New System.Drawing.Size(597, 20)
        Me.pnAllegati.TabIndex = 11
        Me.pnAllegati.Text = "NtsPanel1"
        '
        'pnCc
        '
        Me.pnCc.AllowDrop = True
        Me.pnCc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnCc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnCc.Appearance.Options.UseBackColor = True
        Me.pnCc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnCc.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnCc.Location = New System.Drawing.Point(69, 53)
        Me.pnCc.Name = "pnCc"
        Me.pnCc.NTSActiveTrasparency = True
        Me.pnCc.Size = New System.Drawing.Size(597, 15)
        Me.pnCc.TabIndex = 10
        Me.pnCc.Text = "NtsPanel1"
        '
        'pnA
        '
        Me.pnA.AllowDrop = True
        Me.pnA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnA.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnA.Appearance.Options.UseBackColor = True
        Me.pnA.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnA.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnA.Location = New System.Drawing.Point(69, 32)
        Me.pnA.Name = "pnA"
        Me.pnA.NTSActiveTrasparency = True
        Me.pnA.Size = New System.Drawing.Size(597, 15)
        Me.pnA.TabIndex = 9
        Me.pnA.Text = "NtsPanel1"
        '
        'lbXx_dtorsent
        '
        Me.lbXx_dtorsent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbXx_dtorsent.AutoSize = True
        Me.lbXx_dtorsent.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_dtorsent.Location = New System.Drawing.Point(536, 10)
        Me.lbXx_dtorsent.Name = "lbXx_dtorsent"
        Me.lbXx_dtorsent.NTSDbField = ""
        Me.lbXx_dtorsent.Size = New System.Drawing.Size(42, 13)
        Me.lbXx_dtorsent.TabIndex = 8
        Me.lbXx_dtorsent.Text = "Inviato:"
        Me.lbXx_dtorsent.Tooltip = ""
        Me.lbXx_dtorsent.UseMnemonic = False
        '
        'lbAllegati
        '
        Me.lbAllegati.AutoSize = True
        Me.lbAllegati.BackColor = System.Drawing.Color.Transparent
        Me.lbAllegati.Location = New System.Drawing.Point(12, 117)
        Me.lbAllegati.Name = "lbAllegati"
        Me.lbAllegati.NTSDbField = ""
        Me.lbAllegati.Size = New System.Drawing.Size(44, 13)
        Me.lbAllegati.TabIndex = 4
        Me.lbAllegati.Text = "Allegati:"
        Me.lbAllegati.Tooltip = ""
        Me.lbAllegati.UseMnemonic = False
        '
        'lbXx_oggetto
        '
        Me.lbXx_oggetto.AutoSize = True
        Me.lbXx_oggetto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_oggetto.Location = New System.Drawing.Point(12, 96)
        Me.lbXx_oggetto.Name = "lbXx_oggetto"
        Me.lbXx_oggetto.NTSDbField = ""
        Me.lbXx_oggetto.Size = New System.Drawing.Size(48, 13)
        Me.lbXx_oggetto.TabIndex = 3
        Me.lbXx_oggetto.Text = "Oggetto:"
        Me.lbXx_oggetto.Tooltip = ""
        Me.lbXx_oggetto.UseMnemonic = False
        '
        'lbCc
        '
        Me.lbCc.AutoSize = True
        Me.lbCc.BackColor = System.Drawing.Color.Transparent
        Me.lbCc.Location = New System.Drawing.Point(12, 54)
        Me.lbCc.Name = "lbCc"
        Me.lbCc.NTSDbField = ""
        Me.lbCc.Size = New System.Drawing.Size(23, 13)
        Me.lbCc.TabIndex = 2
        Me.lbCc.Text = "Cc:"
        Me.lbCc.Tooltip = ""
        Me.lbCc.UseMnemonic = False
        '
        'lbA
        '
        Me.lbA.AutoSize = True
        Me.lbA.BackColor = System.Drawing.Color.Transparent
        Me.lbA.Location = New System.Drawing.Point(12, 32)
        Me.lbA.Name = "lbA"
        Me.lbA.NTSDbField = ""
        Me.lbA.Size = New System.Drawing.Size(17, 13)
        Me.lbA.TabIndex = 1
        Me.lbA.Text = "A:"
        Me.lbA.Tooltip = ""
        Me.lbA.UseMnemonic = False
        '
        'lbXx_nomemitt
        '
        Me.lbXx_nomemitt.AutoSize = True
        Me.lbXx_nomemitt.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_nomemitt.Location = New System.Drawing.Point(12, 10)
        Me.lbXx_nomemitt.Name = "lbXx_nomemitt"
        Me.lbXx_nomemitt.NTSDbField = ""
        Me.lbXx_nomemitt.Size = New System.Drawing.Size(24, 13)
        Me.lbXx_nomemitt.TabIndex = 0
        Me.lbXx_nomemitt.Text = "Da:"
        Me.lbXx_nomemitt.Tooltip = ""
        Me.lbXx_nomemitt.UseMnemonic = False
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me.pnTutto
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbCancella, Me.tlbRispondi, Me.tlbRispondiTutti, Me.tlbInoltra, Me.tlbNonLetta, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbGuida, Me.tlbEsci, Me.tlbGestFile, Me.tlbGestContatti, Me.tlbApriFile, Me.tlbSalvaFile, Me.tlbModificaContatto, Me.tlbInviaAContatto, Me.tlbSalva, Me.tlbRipristina, Me.tlbZoom, Me.tlbNuovo, Me.tlbStampa, Me.tlbGestRiferimenti, Me.tlbRimuovi, Me.tlbStrumenti, Me.tlbApriDoc, Me.tlbApriAtt, Me.tlbApriOppo, Me.tlbApriConto, Me.tlbApriLead, Me.tlbEncoding})
        Me.NtsBarManager1.MaxItemId = 37
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRispondi, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRispondiTutti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInoltra), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNonLetta, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbGestFile, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbGestContatti, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tlbGestRiferimenti, False)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Hint = "Nuovo"
        Me.tlbNuovo.Id = 24
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys))
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Hint = "Salva"
        Me.tlbSalva.Id = 21
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F9, System.Windows.Forms.Keys))
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Hint = "Ripristina"
        Me.tlbRipristina.Id = 22
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F8, System.Windows.Forms.Keys))
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Hint = "Cancella"
        Me.tlbCancella.Id = 0
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F4, System.Windows.Forms.Keys))
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Hint = "Zoom"
        Me.tlbZoom.Id = 23
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys))
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbRispondi
        '
        Me.tlbRispondi.Caption = "Rispondi"
        Me.tlbRispondi.Glyph = CType(resources.GetObject("tlbRispondi.Glyph"), System.Drawing.Image)
        Me.tlbRispondi.GlyphPath = ""
        Me.tlbRispondi.Hint = "Rispondi"
        Me.tlbRispondi.Id = 2
        Me.tlbRispondi.Name = "tlbRispondi"
        Me.tlbRispondi.Visible = True
        '
        'tlbRispondiTutti
        '
        Me.tlbRispondiTutti.Caption = "Rispondi a tutti"
        Me.tlbRispondiTutti.Glyph = CType(resources.GetObject("tlbRispondiTutti.Glyph"), System.Drawing.Image)
        Me.tlbRispondiTutti.GlyphPath = ""
        Me.tlbRispondiTutti.Hint = "Rispondi a tutti"
        Me.tlbRispondiTutti.Id = 3
        Me.tlbRispondiTutti.Name = "tlbRispondiTutti"
        Me.tlbRispondiTutti.Visible = True
        '
        'tlbInoltra
        '
        Me.tlbInoltra.Caption = "Inoltra"
        Me.tlbInoltra.Glyph = CType(resources.GetObject("tlbInoltra.Glyph"), System.Drawing.Image)
        Me.tlbInoltra.GlyphPath = ""
        Me.tlbInoltra.Hint = "Inoltra"
        Me.tlbInoltra.Id = 4
        Me.tlbInoltra.Name = "tlbInoltra"
        Me.tlbInoltra.Visible = True
        '
        'tlbNonLetta
        '
        Me.tlbNonLetta.Caption = "Segna come da leggere"
        Me.tlbNonLetta.Glyph = CType(resources.GetObject("tlbNonLetta.Glyph"), System.Drawing.Image)
        Me.tlbNonLetta.GlyphPath = ""
        Me.tlbNonLetta.Hint = "Segna da leggere\Come non letta"
        Me.tlbNonLetta.Id = 5
        Me.tlbNonLetta.Name = "tlbNonLetta"
        Me.tlbNonLetta.Visible = True
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Glyph = CType(resources.GetObject("tlbPrecedente.Glyph"), System.Drawing.Image)
        Me.tlbPrecedente.GlyphPath = ""
        Me.tlbPrecedente.Hint = "Indietro"
        Me.tlbPrecedente.Id = 6
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tlbPrecedente.Name = "tlbPrecedente"
        Me.tlbPrecedente.Visible = True
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Successiva"
        Me.tlbSuccessivo.Glyph = CType(resources.GetObject("tlbSuccessivo.Glyph"), System.Drawing.Image)
        Me.tlbSuccessivo.GlyphPath = ""
        Me.tlbSuccessivo.Hint = "Avanti"
        Me.tlbSuccessivo.Id = 7
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        Me.tlbSuccessivo.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 29
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriAtt), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriOppo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEncoding, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tlbStrumenti.Visible = True
        '
        'tlbApriDoc
        '
        Me.tlbApriDoc.Caption = "Apri documento collegato"
        Me.tlbApriDoc.GlyphPath = ""
        Me.tlbApriDoc.Id = 30
        Me.tlbApriDoc.Name = "tlbApriDoc"
        Me.tlbApriDoc.Visible = True
        '
        'tlbApriAtt
        '
        Me.tlbApriAtt.Caption = "Apri attività collegata"
        Me.tlbApriAtt.GlyphPath = ""
        Me.tlbApriAtt.Id = 31
        Me.tlbApriAtt.Name = "tlbApriAtt"
        Me.tlbApriAtt.Visible = True
        '
        'tlbApriOppo
        '
        Me.tlbApriOppo.Caption = "Apri opportunità collegata"
        Me.tlbApriOppo.GlyphPath = ""
        Me.tlbApriOppo.Id = 32
        Me.tlbApriOppo.Name = "tlbApriOppo"
        Me.tlbApriOppo.Visible = True
        '
        'tlbEncoding
        '
        Me.tlbEncoding.Caption = "Tenta di correggere lettere accentate"
        Me.tlbEncoding.GlyphPath = ""
        Me.tlbEncoding.Id = 35
        Me.tlbEncoding.Name = "tlbEncoding"
        Me.tlbEncoding.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Hint = "Stampa a video"
        Me.tlbStampa.Id = 25
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Hint = "Guida"
        Me.tlbGuida.Id = 8
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Hint = "Esci"
        Me.tlbEsci.Id = 9
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbGestFile
        '
        Me.tlbGestFile.Caption = "File"
        Me.tlbGestFile.GlyphPath = ""
        Me.tlbGestFile.Id = 15
        Me.tlbGestFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaFile)})
        Me.tlbGestFile.Name = "tlbGestFile"
        Me.tlbGestFile.Visible = False
        '
        'tlbApriFile
        '
        Me.tlbApriFile.Caption = "Apri"
        Me.tlbApriFile.GlyphPath = ""
        Me.tlbApriFile.Id = 17
        Me.tlbApriFile.Name = "tlbApriFile"
        Me.tlbApriFile.Visible = True
        '
        'tlbSalvaFile
        '
        Me.tlbSalvaFile.Caption = "Salva"
        Me.tlbSalvaFile.GlyphPath = ""
        Me.tlbSalvaFile.Id = 18
        Me.tlbSalvaFile.Name = "tlbSalvaFile"
        Me.tlbSalvaFile.Visible = True
        '
        'tlbGestContatti
        '
        Me.tlbGestContatti.Caption = "Contatti"
        Me.tlbGestContatti.GlyphPath = ""
        Me.tlbGestContatti.Id = 16
        Me.tlbGestContatti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbModificaContatto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInviaAContatto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriConto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriLead)})
        Me.tlbGestContatti.Name = "tlbGestContatti"
        Me.tlbGestContatti.Visible = False
        '
        'tlbModificaContatto
        '
        Me.tlbModificaContatto.Caption = "Modifica"
        Me.tlbModificaContatto.GlyphPath = ""
        Me.tlbModificaContatto.Id = 19
        Me.tlbModificaContatto.Name = "tlbModificaContatto"
        Me.tlbModificaContatto.Visible = True
        '
        'tlbInviaAContatto
        '
        Me.tlbInviaAContatto.Caption = "Invia e-mail"
        Me.tlbInviaAContatto.GlyphPath = ""
        Me.tlbInviaAContatto.Id = 20
        Me.tlbInviaAContatto.Name = "tlbInviaAContatto"
        Me.tlbInviaAContatto.Visible = True
        '
        'tlbApriConto
        '
        Me.tlbApriConto.Caption = "Apri conto collegato"
        Me.tlbApriConto.GlyphPath = ""
        Me.tlbApriConto.Id = 33
        Me.tlbApriConto.Name = "tlbApriConto"
        Me.tlbApriConto.Visible = True
        '
        'tlbApriLead
        '
        Me.tlbApriLead.Caption = "Apri lead collegato"
        Me.tlbApriLead.GlyphPath = ""
        Me.tlbApriLead.Id = 34
        Me.tlbApriLead.Name = "tlbApriLead"
        Me.tlbApriLead.Visible = True
        '
        'tlbGestRiferimenti
        '
        Me.tlbGestRiferimenti.Caption = "Riferimenti"
        Me.tlbGestRiferimenti.GlyphPath = ""
        Me.tlbGestRiferimenti.Id = 26
        Me.tlbGestRiferimenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRimuovi)})
        Me.tlbGestRiferimenti.Name = "tlbGestRiferimenti"
        Me.tlbGestRiferimenti.Visible = False
        '
        'tlbRimuovi
        '
        Me.tlbRimuovi.Caption = "Rimuovi"
        Me.tlbRimuovi.GlyphPath = ""
        Me.tlbRimuovi.Id = 27
        Me.tlbRimuovi.Name = "tlbRimuovi"
        Me.tlbRimuovi.Visible = True
        '
        'tmLetta
        '
        Me.tmLetta.Interval = 3000
        '
        'NTSXXVMAI
        '
        Me.Controls.Add(Me.pnTutto)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "NTSXXVMAI"
        Me.Size = New System.Drawing.Size(685, 366)
        CType(Me.pnLegenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLegenda.ResumeLayout(False)
        Me.pnLegenda.PerformLayout()
        CType(Me.pnTutto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTutto.ResumeLayout(False)
        CType(Me.pnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnEmail.ResumeLayout(False)
        CType(Me.pnCorpo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCorpo.ResumeLayout(False)
        CType(Me.pnEvento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnEvento.ResumeLayout(False)
        Me.pnEvento.PerformLayout()
        CType(Me.pnInfoBus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfoBus.ResumeLayout(False)
        Me.pnInfoBus.PerformLayout()
        CType(Me.edEm_codcamp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCodditt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFitt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTipo.ResumeLayout(False)
        CType(Me.pnDocu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDocu.ResumeLayout(False)
        Me.pnDocu.PerformLayout()
        CType(Me.edEm_vers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_serie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_numrata.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_numord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_anno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCS.ResumeLayout(False)
        Me.pnCS.PerformLayout()
        CType(Me.edEm_numcontr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_codchia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEm_tipork.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_codoppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEm_codcrac.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnInfo.ResumeLayout(False)
        Me.pnInfo.PerformLayout()
        CType(Me.pnCcn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnAllegati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
