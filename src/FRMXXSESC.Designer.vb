Partial Public Class FRMXXSESC

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnTop = New SytaVan.NTSPanel
        Me.pnfiltri = New SytaVan.NTSPanel
        Me.lbDaconto = New SytaVan.NTSLabel
        Me.edContoDa = New SytaVan.NTSTextBoxNum
        Me.lbAconto = New SytaVan.NTSLabel
        Me.edContoA = New SytaVan.NTSTextBoxNum
        Me.lbDadata = New SytaVan.NTSLabel
        Me.edDataDa = New SytaVan.NTSTextBoxData
        Me.lbAdata = New SytaVan.NTSLabel
        Me.edDataA = New SytaVan.NTSTextBoxData
        Me.lbDaPaga = New SytaVan.NTSLabel
        Me.edDaPaga = New SytaVan.NTSTextBoxNum
        Me.lbAPagamento = New SytaVan.NTSLabel
        Me.edAPaga = New SytaVan.NTSTextBoxNum
        Me.lbBanca = New SytaVan.NTSLabel
        Me.edBanca = New SytaVan.NTSTextBoxNum
        Me.lbDesBanca = New SytaVan.NTSLabel
        Me.pnCommandbutton = New SytaVan.NTSPanel
        Me.cmdRicerca = New SytaVan.NTSButton
        Me.cmdSeleziona = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.pnGrid = New SytaVan.NTSPanel
        Me.grScad = New SytaVan.NTSGrid
        Me.grvScad = New SytaVan.NTSGridView
        Me.sc_conto = New SytaVan.NTSGridColumn With {.FieldName = "sc_conto", .Name = "sc_conto", .Visible = True, .VisibleIndex = 0}
        Me.xx_conto = New SytaVan.NTSGridColumn With {.FieldName = "xx_conto", .Name = "xx_conto", .Visible = True, .VisibleIndex = 1}
        Me.sc_annpar = New SytaVan.NTSGridColumn With {.FieldName = "sc_annpar", .Name = "sc_annpar", .Visible = True, .VisibleIndex = 2}
        Me.sc_alfpar = New SytaVan.NTSGridColumn With {.FieldName = "sc_alfpar", .Name = "sc_alfpar", .Visible = True, .VisibleIndex = 3}
        Me.sc_numpar = New SytaVan.NTSGridColumn With {.FieldName = "sc_numpar", .Name = "sc_numpar", .Visible = True, .VisibleIndex = 4}
        Me.sc_numrata = New SytaVan.NTSGridColumn With {.FieldName = "sc_numrata", .Name = "sc_numrata", .Visible = True, .VisibleIndex = 5}
        Me.sc_datsca = New SytaVan.NTSGridColumn With {.FieldName = "sc_datsca", .Name = "sc_datsca", .Visible = True, .VisibleIndex = 6}
        Me.sc_causale = New SytaVan.NTSGridColumn With {.FieldName = "sc_causale", .Name = "sc_causale", .Visible = True, .VisibleIndex = 7}
        Me.sc_descr = New SytaVan.NTSGridColumn With {.FieldName = "sc_descr", .Name = "sc_descr", .Visible = True, .VisibleIndex = 8}
        Me.sc_darave = New SytaVan.NTSGridColumn With {.FieldName = "sc_darave", .Name = "sc_darave", .Visible = True, .VisibleIndex = 9}
        Me.sc_importo = New SytaVan.NTSGridColumn With {.FieldName = "sc_importo", .Name = "sc_importo", .Visible = True, .VisibleIndex = 10}
        Me.sc_importoda = New SytaVan.NTSGridColumn With {.FieldName = "sc_importoda", .Name = "sc_importoda", .Visible = True, .VisibleIndex = 11}
        Me.sc_datdoc = New SytaVan.NTSGridColumn With {.FieldName = "sc_datdoc", .Name = "sc_datdoc", .Visible = True, .VisibleIndex = 12}
        Me.sc_alfdoc = New SytaVan.NTSGridColumn With {.FieldName = "sc_alfdoc", .Name = "sc_alfdoc", .Visible = True, .VisibleIndex = 13}
        Me.sc_numdoc = New SytaVan.NTSGridColumn With {.FieldName = "sc_numdoc", .Name = "sc_numdoc", .Visible = True, .VisibleIndex = 14}
        Me.sc_insolu = New SytaVan.NTSGridColumn With {.FieldName = "sc_insolu", .Name = "sc_insolu", .Visible = True, .VisibleIndex = 15}
        Me.sc_codpaga = New SytaVan.NTSGridColumn With {.FieldName = "sc_codpaga", .Name = "sc_codpaga", .Visible = True, .VisibleIndex = 16}
        Me.sc_tippaga = New SytaVan.NTSGridColumn With {.FieldName = "sc_tippaga", .Name = "sc_tippaga", .Visible = True, .VisibleIndex = 17}
        Me.sc_codbanc = New SytaVan.NTSGridColumn With {.FieldName = "sc_codbanc", .Name = "sc_codbanc", .Visible = True, .VisibleIndex = 18}
        Me.sc_sollec = New SytaVan.NTSGridColumn With {.FieldName = "sc_sollec", .Name = "sc_sollec", .Visible = True, .VisibleIndex = 19}
        Me.sc_codvalu = New SytaVan.NTSGridColumn With {.FieldName = "sc_codvalu", .Name = "sc_codvalu", .Visible = True, .VisibleIndex = 20}
        Me.sc_impval = New SytaVan.NTSGridColumn With {.FieldName = "sc_impval", .Name = "sc_impval", .Visible = True, .VisibleIndex = 21}
        Me.sc_impvalda = New SytaVan.NTSGridColumn With {.FieldName = "sc_impvalda", .Name = "sc_impvalda", .Visible = True, .VisibleIndex = 22}
        Me.sc_codcage = New SytaVan.NTSGridColumn With {.FieldName = "sc_codcage", .Name = "sc_codcage", .Visible = True, .VisibleIndex = 23}
        Me.sc_abi = New SytaVan.NTSGridColumn With {.FieldName = "sc_abi", .Name = "sc_abi", .Visible = True, .VisibleIndex = 24}
        Me.sc_cab = New SytaVan.NTSGridColumn With {.FieldName = "sc_cab", .Name = "sc_cab", .Visible = True, .VisibleIndex = 25}
        Me.sc_numcc = New SytaVan.NTSGridColumn With {.FieldName = "sc_numcc", .Name = "sc_numcc", .Visible = True, .VisibleIndex = 26}
        Me.sc_controp = New SytaVan.NTSGridColumn With {.FieldName = "sc_controp", .Name = "sc_controp", .Visible = True, .VisibleIndex = 27}
        Me.sc_cambio = New SytaVan.NTSGridColumn With {.FieldName = "sc_cambio", .Name = "sc_cambio", .Visible = True, .VisibleIndex = 28}
        Me.sc_impfat = New SytaVan.NTSGridColumn With {.FieldName = "sc_impfat", .Name = "sc_impfat", .Visible = True, .VisibleIndex = 29}
        Me.sc_salcon = New SytaVan.NTSGridColumn With {.FieldName = "sc_salcon", .Name = "sc_salcon", .Visible = True, .VisibleIndex = 30}
        Me.sc_banc1 = New SytaVan.NTSGridColumn With {.FieldName = "sc_banc1", .Name = "sc_banc1", .Visible = True, .VisibleIndex = 31}
        Me.sc_banc2 = New SytaVan.NTSGridColumn With {.FieldName = "sc_banc2", .Name = "sc_banc2", .Visible = True, .VisibleIndex = 32}
        Me.sc_flsta = New SytaVan.NTSGridColumn With {.FieldName = "sc_flsta", .Name = "sc_flsta", .Visible = True, .VisibleIndex = 33}
        Me.sc_fldis = New SytaVan.NTSGridColumn With {.FieldName = "sc_fldis", .Name = "sc_fldis", .Visible = True, .VisibleIndex = 34}
        Me.sc_flsaldato = New SytaVan.NTSGridColumn With {.FieldName = "sc_flsaldato", .Name = "sc_flsaldato", .Visible = True, .VisibleIndex = 35}
        Me.sc_dtdist = New SytaVan.NTSGridColumn With {.FieldName = "sc_dtdist", .Name = "sc_dtdist", .Visible = True, .VisibleIndex = 36}
        Me.sc_opdist = New SytaVan.NTSGridColumn With {.FieldName = "sc_opdist", .Name = "sc_opdist", .Visible = True, .VisibleIndex = 37}
        Me.sc_dtsaldato = New SytaVan.NTSGridColumn With {.FieldName = "sc_dtsaldato", .Name = "sc_dtsaldato", .Visible = True, .VisibleIndex = 38}
        Me.sc_coddest = New SytaVan.NTSGridColumn With {.FieldName = "sc_coddest", .Name = "sc_coddest", .Visible = True, .VisibleIndex = 39}
        Me.sc_bolli = New SytaVan.NTSGridColumn With {.FieldName = "sc_bolli", .Name = "sc_bolli", .Visible = True, .VisibleIndex = 40}
        Me.sc_speins = New SytaVan.NTSGridColumn With {.FieldName = "sc_speins", .Name = "sc_speins", .Visible = True, .VisibleIndex = 41}
        Me.sc_anneff = New SytaVan.NTSGridColumn With {.FieldName = "sc_anneff", .Name = "sc_anneff", .Visible = True, .VisibleIndex = 42}
        Me.sc_numeff = New SytaVan.NTSGridColumn With {.FieldName = "sc_numeff", .Name = "sc_numeff", .Visible = True, .VisibleIndex = 43}
        Me.sc_anndist = New SytaVan.NTSGridColumn With {.FieldName = "sc_anndist", .Name = "sc_anndist", .Visible = True, .VisibleIndex = 44}
        Me.sc_numdist = New SytaVan.NTSGridColumn With {.FieldName = "sc_numdist", .Name = "sc_numdist", .Visible = True, .VisibleIndex = 45}
        Me.sc_datreg = New SytaVan.NTSGridColumn With {.FieldName = "sc_datreg", .Name = "sc_datreg", .Visible = True, .VisibleIndex = 46}
        Me.sc_numreg = New SytaVan.NTSGridColumn With {.FieldName = "sc_numreg", .Name = "sc_numreg", .Visible = True, .VisibleIndex = 47}
        Me.sc_rgsaldato = New SytaVan.NTSGridColumn With {.FieldName = "sc_rgsaldato", .Name = "sc_rgsaldato", .Visible = True, .VisibleIndex = 48}
        Me.sc_integr = New SytaVan.NTSGridColumn With {.FieldName = "sc_integr", .Name = "sc_integr", .Visible = True, .VisibleIndex = 49}
        Me.sc_numprot = New SytaVan.NTSGridColumn With {.FieldName = "sc_numprot", .Name = "sc_numprot", .Visible = True, .VisibleIndex = 50}
        Me.sc_ultagg = New SytaVan.NTSGridColumn With {.FieldName = "sc_ultagg", .Name = "sc_ultagg", .Visible = True, .VisibleIndex = 51}
        Me.sc_caubloc = New SytaVan.NTSGridColumn With {.FieldName = "sc_caubloc", .Name = "sc_caubloc", .Visible = True, .VisibleIndex = 52}
        Me.sc_opnome = New SytaVan.NTSGridColumn With {.FieldName = "sc_opnome", .Name = "sc_opnome", .Visible = True, .VisibleIndex = 53}
        Me.sc_commeca = New SytaVan.NTSGridColumn With {.FieldName = "sc_commeca", .Name = "sc_commeca", .Visible = True, .VisibleIndex = 54}
        Me.sc_subcommeca = New SytaVan.NTSGridColumn With {.FieldName = "sc_subcommeca", .Name = "sc_subcommeca", .Visible = True, .VisibleIndex = 55}
        Me.sc_alfpro = New SytaVan.NTSGridColumn With {.FieldName = "sc_alfpro", .Name = "sc_alfpro", .Visible = True, .VisibleIndex = 56}
        Me.sc_gennac = New SytaVan.NTSGridColumn With {.FieldName = "sc_gennac", .Name = "sc_gennac", .Visible = True, .VisibleIndex = 57}
        Me.sc_impabb = New SytaVan.NTSGridColumn With {.FieldName = "sc_impabb", .Name = "sc_impabb", .Visible = True, .VisibleIndex = 58}
        Me.sc_cauval = New SytaVan.NTSGridColumn With {.FieldName = "sc_cauval", .Name = "sc_cauval", .Visible = True, .VisibleIndex = 59}
        Me.sc_tipcvs = New SytaVan.NTSGridColumn With {.FieldName = "sc_tipcvs", .Name = "sc_tipcvs", .Visible = True, .VisibleIndex = 60}
        Me.xx_controp = New SytaVan.NTSGridColumn With {.FieldName = "xx_controp", .Name = "xx_controp", .Caption = "Descr. contropartita", .Visible = True, .VisibleIndex = 61}
        Me.xx_codpaga = New SytaVan.NTSGridColumn With {.FieldName = "xx_codpaga", .Name = "xx_codpaga", .Visible = True, .VisibleIndex = 62}
        Me.xx_codvalu = New SytaVan.NTSGridColumn With {.FieldName = "xx_codvalu", .Name = "xx_codvalu", .Visible = True, .VisibleIndex = 63}
        Me.xx_commeca = New SytaVan.NTSGridColumn With {.FieldName = "xx_commeca", .Name = "xx_commeca", .Caption = "Descr. commessa", .Visible = True, .VisibleIndex = 64}
        Me.xx_codbanc = New SytaVan.NTSGridColumn With {.FieldName = "xx_codbanc", .Name = "xx_codbanc", .Visible = True, .VisibleIndex = 65}
        Me.xx_codcage = New SytaVan.NTSGridColumn With {.FieldName = "xx_codcage", .Name = "xx_codcage", .Caption = "Descr. agente", .Visible = True, .VisibleIndex = 66}
        Me.xx_coddest = New SytaVan.NTSGridColumn With {.FieldName = "xx_coddest", .Name = "xx_coddest", .Visible = True, .VisibleIndex = 67}
        Me.xx_causale = New SytaVan.NTSGridColumn With {.FieldName = "xx_causale", .Name = "xx_causale", .Visible = True, .VisibleIndex = 68}
        Me.sc_cin = New SytaVan.NTSGridColumn With {.FieldName = "sc_cin", .Name = "sc_cin", .Visible = True, .VisibleIndex = 69}
        Me.sc_prefiban = New SytaVan.NTSGridColumn With {.FieldName = "sc_prefiban", .Name = "sc_prefiban", .Visible = True, .VisibleIndex = 70}
        Me.sc_iban = New SytaVan.NTSGridColumn With {.FieldName = "sc_iban", .Name = "sc_iban", .Visible = True, .VisibleIndex = 71}
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.pnfiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnfiltri.SuspendLayout()
        CType(Me.pnCommandbutton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCommandbutton.SuspendLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.grScad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvScad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnTop
        '
        Me.pnTop.Controls.Add(Me.pnfiltri)
        Me.pnTop.Controls.Add(Me.pnCommandbutton)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(760, 118)
        Me.pnTop.TabIndex = 0
        '
        'pnfiltri
        '
        Me.pnfiltri.Controls.Add(Me.lbDaconto)
        Me.pnfiltri.Controls.Add(Me.edContoDa)
        Me.pnfiltri.Controls.Add(Me.lbAconto)
        Me.pnfiltri.Controls.Add(Me.edContoA)
        Me.pnfiltri.Controls.Add(Me.lbDadata)
        Me.pnfiltri.Controls.Add(Me.edDataDa)
        Me.pnfiltri.Controls.Add(Me.lbAdata)
        Me.pnfiltri.Controls.Add(Me.edDataA)
        Me.pnfiltri.Controls.Add(Me.lbDaPaga)
        Me.pnfiltri.Controls.Add(Me.edDaPaga)
        Me.pnfiltri.Controls.Add(Me.lbAPagamento)
        Me.pnfiltri.Controls.Add(Me.edAPaga)
        Me.pnfiltri.Controls.Add(Me.lbBanca)
        Me.pnfiltri.Controls.Add(Me.edBanca)
        Me.pnfiltri.Controls.Add(Me.lbDesBanca)
        Me.pnfiltri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnfiltri.Location = New System.Drawing.Point(0, 0)
        Me.pnfiltri.Name = "pnfiltri"
        Me.pnfiltri.Size = New System.Drawing.Size(650, 118)
        Me.pnfiltri.TabIndex = 0
        '
        'lbDaconto
        '
        Me.lbDaconto.AutoSize = True
        Me.lbDaconto.BackColor = System.Drawing.Color.Transparent
        Me.lbDaconto.Location = New System.Drawing.Point(8, 13)
        Me.lbDaconto.Name = "lbDaconto"
        Me.lbDaconto.Text = "Da conto"
        Me.lbDaconto.UseMnemonic = False
        '
        'edContoDa
        '
        Me.edContoDa.Location = New System.Drawing.Point(110, 10)
        Me.edContoDa.Name = "edContoDa"
        Me.edContoDa.NTSFormat = "0"
        Me.edContoDa.Size = New System.Drawing.Size(90, 20)
        Me.edContoDa.TabIndex = 1
        '
        'lbAconto
        '
        Me.lbAconto.AutoSize = True
        Me.lbAconto.BackColor = System.Drawing.Color.Transparent
        Me.lbAconto.Location = New System.Drawing.Point(220, 13)
        Me.lbAconto.Name = "lbAconto"
        Me.lbAconto.Text = "A conto"
        Me.lbAconto.UseMnemonic = False
        '
        'edContoA
        '
        Me.edContoA.Location = New System.Drawing.Point(320, 10)
        Me.edContoA.Name = "edContoA"
        Me.edContoA.NTSFormat = "0"
        Me.edContoA.Size = New System.Drawing.Size(90, 20)
        Me.edContoA.TabIndex = 2
        '
        'lbDadata
        '
        Me.lbDadata.AutoSize = True
        Me.lbDadata.BackColor = System.Drawing.Color.Transparent
        Me.lbDadata.Location = New System.Drawing.Point(8, 39)
        Me.lbDadata.Name = "lbDadata"
        Me.lbDadata.Text = "Da data scadenza"
        Me.lbDadata.UseMnemonic = False
        '
        'edDataDa
        '
        Me.edDataDa.Location = New System.Drawing.Point(110, 36)
        Me.edDataDa.Name = "edDataDa"
        Me.edDataDa.Size = New System.Drawing.Size(90, 20)
        Me.edDataDa.TabIndex = 3
        '
        'lbAdata
        '
        Me.lbAdata.AutoSize = True
        Me.lbAdata.BackColor = System.Drawing.Color.Transparent
        Me.lbAdata.Location = New System.Drawing.Point(220, 39)
        Me.lbAdata.Name = "lbAdata"
        Me.lbAdata.Text = "A data scadenza"
        Me.lbAdata.UseMnemonic = False
        '
        'edDataA
        '
        Me.edDataA.Location = New System.Drawing.Point(320, 36)
        Me.edDataA.Name = "edDataA"
        Me.edDataA.Size = New System.Drawing.Size(90, 20)
        Me.edDataA.TabIndex = 4
        '
        'lbDaPaga
        '
        Me.lbDaPaga.AutoSize = True
        Me.lbDaPaga.BackColor = System.Drawing.Color.Transparent
        Me.lbDaPaga.Location = New System.Drawing.Point(8, 65)
        Me.lbDaPaga.Name = "lbDaPaga"
        Me.lbDaPaga.Text = "Da pagamento"
        Me.lbDaPaga.UseMnemonic = False
        '
        'edDaPaga
        '
        Me.edDaPaga.Location = New System.Drawing.Point(110, 62)
        Me.edDaPaga.Name = "edDaPaga"
        Me.edDaPaga.NTSFormat = "0"
        Me.edDaPaga.Size = New System.Drawing.Size(90, 20)
        Me.edDaPaga.TabIndex = 5
        '
        'lbAPagamento
        '
        Me.lbAPagamento.AutoSize = True
        Me.lbAPagamento.BackColor = System.Drawing.Color.Transparent
        Me.lbAPagamento.Location = New System.Drawing.Point(220, 65)
        Me.lbAPagamento.Name = "lbAPagamento"
        Me.lbAPagamento.Text = "A pagamento"
        Me.lbAPagamento.UseMnemonic = False
        '
        'edAPaga
        '
        Me.edAPaga.Location = New System.Drawing.Point(320, 62)
        Me.edAPaga.Name = "edAPaga"
        Me.edAPaga.NTSFormat = "0"
        Me.edAPaga.Size = New System.Drawing.Size(90, 20)
        Me.edAPaga.TabIndex = 6
        '
        'lbBanca
        '
        Me.lbBanca.AutoSize = True
        Me.lbBanca.BackColor = System.Drawing.Color.Transparent
        Me.lbBanca.Location = New System.Drawing.Point(8, 91)
        Me.lbBanca.Name = "lbBanca"
        Me.lbBanca.Text = "Banca"
        Me.lbBanca.UseMnemonic = False
        '
        'edBanca
        '
        Me.edBanca.Location = New System.Drawing.Point(110, 88)
        Me.edBanca.Name = "edBanca"
        Me.edBanca.NTSFormat = "0"
        Me.edBanca.Size = New System.Drawing.Size(90, 20)
        Me.edBanca.TabIndex = 7
        '
        'lbDesBanca
        '
        Me.lbDesBanca.BackColor = System.Drawing.Color.Transparent
        Me.lbDesBanca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDesBanca.Location = New System.Drawing.Point(220, 88)
        Me.lbDesBanca.Name = "lbDesBanca"
        Me.lbDesBanca.Size = New System.Drawing.Size(190, 20)
        Me.lbDesBanca.UseMnemonic = False
        '
        'pnCommandbutton
        '
        Me.pnCommandbutton.Controls.Add(Me.cmdRicerca)
        Me.pnCommandbutton.Controls.Add(Me.cmdSeleziona)
        Me.pnCommandbutton.Controls.Add(Me.cmdAnnulla)
        Me.pnCommandbutton.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnCommandbutton.Location = New System.Drawing.Point(650, 0)
        Me.pnCommandbutton.Name = "pnCommandbutton"
        Me.pnCommandbutton.Size = New System.Drawing.Size(110, 118)
        Me.pnCommandbutton.TabIndex = 1
        '
        'cmdRicerca
        '
        Me.cmdRicerca.Location = New System.Drawing.Point(8, 8)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(94, 26)
        Me.cmdRicerca.TabIndex = 0
        Me.cmdRicerca.Text = "&Ricerca"
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.Location = New System.Drawing.Point(8, 40)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(94, 26)
        Me.cmdSeleziona.TabIndex = 1
        Me.cmdSeleziona.Text = "&Seleziona"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(8, 72)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(94, 26)
        Me.cmdAnnulla.TabIndex = 2
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'pnGrid
        '
        Me.pnGrid.Controls.Add(Me.grScad)
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 118)
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.Size = New System.Drawing.Size(760, 342)
        Me.pnGrid.TabIndex = 1
        '
        'grScad
        '
        Me.grScad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grScad.Location = New System.Drawing.Point(0, 0)
        Me.grScad.MainView = Me.grvScad
        Me.grScad.Name = "grScad"
        Me.grScad.Size = New System.Drawing.Size(760, 342)
        Me.grScad.TabIndex = 0
        '
        'grvScad
        '
        Me.grvScad.Name = "grvScad"
        Me.grvScad.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() { _
            Me.sc_conto, Me.xx_conto, Me.sc_annpar, Me.sc_alfpar, Me.sc_numpar, Me.sc_numrata, Me.sc_datsca, Me.sc_causale, Me.sc_descr, Me.sc_darave, _
            Me.sc_importo, Me.sc_importoda, Me.sc_datdoc, Me.sc_alfdoc, Me.sc_numdoc, Me.sc_insolu, Me.sc_codpaga, Me.sc_tippaga, Me.sc_codbanc, Me.sc_sollec, _
            Me.sc_codvalu, Me.sc_impval, Me.sc_impvalda, Me.sc_codcage, Me.sc_abi, Me.sc_cab, Me.sc_numcc, Me.sc_controp, Me.sc_cambio, Me.sc_impfat, _
            Me.sc_salcon, Me.sc_banc1, Me.sc_banc2, Me.sc_flsta, Me.sc_fldis, Me.sc_flsaldato, Me.sc_dtdist, Me.sc_opdist, Me.sc_dtsaldato, Me.sc_coddest, _
            Me.sc_bolli, Me.sc_speins, Me.sc_anneff, Me.sc_numeff, Me.sc_anndist, Me.sc_numdist, Me.sc_datreg, Me.sc_numreg, Me.sc_rgsaldato, Me.sc_integr, _
            Me.sc_numprot, Me.sc_ultagg, Me.sc_caubloc, Me.sc_opnome, Me.sc_commeca, Me.sc_subcommeca, Me.sc_alfpro, Me.sc_gennac, Me.sc_impabb, Me.sc_cauval, _
            Me.sc_tipcvs, Me.xx_controp, Me.xx_codpaga, Me.xx_codvalu, Me.xx_commeca, Me.xx_codbanc, Me.xx_codcage, Me.xx_coddest, Me.xx_causale, Me.sc_cin, _
            Me.sc_prefiban, Me.sc_iban})
        '
        'FRMXXSESC
        '
        Me.ClientSize = New System.Drawing.Size(760, 460)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnTop)
        Me.Name = "FRMXXSESC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SCELTA SCADENZA"
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.pnfiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnfiltri.ResumeLayout(False)
        Me.pnfiltri.PerformLayout()
        CType(Me.pnCommandbutton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCommandbutton.ResumeLayout(False)
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.grScad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvScad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
