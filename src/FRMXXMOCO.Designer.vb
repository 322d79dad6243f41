Option Strict Off
Option Explicit On

Partial Class FRMXXMOCO
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public WithEvents lbXx_desconto As SytaVan.NTSLabel
    Public WithEvents edXx_conto As SytaVan.NTSTextBoxNum
    Public WithEvents lbConto As SytaVan.NTSLabel
    Public WithEvents cmdOrganizzazione As SytaVan.NTSButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMXXMOCO))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbApplica = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.lbTipo = New SytaVan.NTSLabel()
        Me.cbXx_tipo = New SytaVan.NTSComboBox()
        Me.lbInfo = New SytaVan.NTSLabel()
        Me.fmLead = New SytaVan.NTSGroupBox()
        Me.lbXx_desconto = New SytaVan.NTSLabel()
        Me.edXx_conto = New SytaVan.NTSTextBoxNum()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.lbXx_deslead = New SytaVan.NTSLabel()
        Me.edXx_lead = New SytaVan.NTSTextBoxNum()
        Me.lbLead = New SytaVan.NTSLabel()
        Me.lbXx_desorganig = New SytaVan.NTSLabel()
        Me.edXx_organig = New SytaVan.NTSTextBoxNum()
        Me.lbOrganig = New SytaVan.NTSLabel()
        Me.fmInterno = New SytaVan.NTSGroupBox()
        Me.edXx_operat = New SytaVan.NTSTextBoxStr()
        Me.lbOperatore = New SytaVan.NTSLabel()
        Me.cmdOrganizzazione = New SytaVan.NTSButton()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbXx_tipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmLead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmLead.SuspendLayout()
        CType(Me.edXx_conto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXx_lead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edXx_organig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmInterno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmInterno.SuspendLayout()
        CType(Me.edXx_operat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbSalva, Me.tlbRipristina, Me.tlbGuida, Me.tlbEsci, Me.tlbApplica, Me.tlbZoom})
        Me.NtsBarManager1.MaxItemId = 6
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApplica), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbApplica
        '
        Me.tlbApplica.Caption = "Applica a tutti"
        Me.tlbApplica.Glyph = CType(resources.GetObject("tlbApplica.Glyph"), System.Drawing.Image)
        Me.tlbApplica.Id = 4
        Me.tlbApplica.Name = "tlbApplica"
        Me.tlbApplica.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.Id = 0
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Id = 1
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 5
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 2
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 3
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.BackColor = System.Drawing.Color.Transparent
        Me.lbTipo.Location = New System.Drawing.Point(12, 53)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.NTSDbField = ""
        Me.lbTipo.Size = New System.Drawing.Size(71, 13)
        Me.lbTipo.TabIndex = 4
        Me.lbTipo.Text = "Tipo contatto"
        Me.lbTipo.UseMnemonic = False
        '
        'cbXx_tipo
        '
        Me.cbXx_tipo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbXx_tipo.DataSource = Nothing
        Me.cbXx_tipo.DisplayMember = ""
        Me.cbXx_tipo.Location = New System.Drawing.Point(89, 50)
        Me.cbXx_tipo.Name = "cbXx_tipo"
        Me.cbXx_tipo.NTSDbField = ""
        Me.cbXx_tipo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbXx_tipo.Properties.DropDownRows = 30
        Me.cbXx_tipo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cbXx_tipo.SelectedValue = ""
        Me.cbXx_tipo.Size = New System.Drawing.Size(100, 20)
        Me.cbXx_tipo.TabIndex = 5
        Me.cbXx_tipo.ValueMember = ""
        '
        'lbInfo
        '
        Me.lbInfo.AutoSize = True
        Me.lbInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbInfo.Location = New System.Drawing.Point(12, 33)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.NTSDbField = ""
        Me.lbInfo.Size = New System.Drawing.Size(181, 13)
        Me.lbInfo.TabIndex = 6
        Me.lbInfo.Text = "Descrizione contatto (Nome - e-mail)"
        Me.lbInfo.UseMnemonic = False
        '
        'fmLead
        '
        Me.fmLead.AllowDrop = True
        Me.fmLead.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmLead.Appearance.Options.UseBackColor = True
        Me.fmLead.Controls.Add(Me.lbXx_desconto)
        Me.fmLead.Controls.Add(Me.edXx_conto)
        Me.fmLead.Controls.Add(Me.lbConto)
        Me.fmLead.Controls.Add(Me.lbXx_deslead)
        Me.fmLead.Controls.Add(Me.edXx_lead)
        Me.fmLead.Controls.Add(Me.lbLead)
        Me.fmLead.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmLead.Location = New System.Drawing.Point(15, 76)
        Me.fmLead.Name = "fmLead"
        Me.fmLead.Size = New System.Drawing.Size(375, 76)
        Me.fmLead.TabIndex = 7
        Me.fmLead.Text = "Esterno"
        '
        'lbXx_desconto
        '
        Me.lbXx_desconto.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_desconto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_desconto.Location = New System.Drawing.Point(158, 49)
        Me.lbXx_desconto.Name = "lbXx_desconto"
        Me.lbXx_desconto.NTSDbField = ""
        Me.lbXx_desconto.Size = New System.Drawing.Size(212, 20)
        Me.lbXx_desconto.TabIndex = 5
        Me.lbXx_desconto.UseMnemonic = False
        '
        'edXx_conto
        '
        Me.edXx_conto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_conto.Location = New System.Drawing.Point(74, 49)
        Me.edXx_conto.Name = "edXx_conto"
        Me.edXx_conto.NTSDbField = ""
        Me.edXx_conto.NTSFormat = "0"
        Me.edXx_conto.NTSForzaVisZoom = False
        Me.edXx_conto.NTSOldValue = ""
        Me.edXx_conto.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_conto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_conto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_conto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_conto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXx_conto.Properties.MaxLength = 65536
        Me.edXx_conto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_conto.Size = New System.Drawing.Size(78, 20)
        Me.edXx_conto.TabIndex = 4
        '
        'lbConto
        '
        Me.lbConto.AutoSize = True
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(5, 52)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSDbField = ""
        Me.lbConto.Size = New System.Drawing.Size(36, 13)
        Me.lbConto.TabIndex = 3
        Me.lbConto.Text = "Conto"
        Me.lbConto.UseMnemonic = False
        '
        'lbXx_deslead
        '
        Me.lbXx_deslead.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_deslead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_deslead.Location = New System.Drawing.Point(158, 23)
        Me.lbXx_deslead.Name = "lbXx_deslead"
        Me.lbXx_deslead.NTSDbField = ""
        Me.lbXx_deslead.Size = New System.Drawing.Size(212, 20)
        Me.lbXx_deslead.TabIndex = 2
        Me.lbXx_deslead.UseMnemonic = False
        '
        'edXx_lead
        '
        Me.edXx_lead.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_lead.Location = New System.Drawing.Point(74, 23)
        Me.edXx_lead.Name = "edXx_lead"
        Me.edXx_lead.NTSDbField = ""
        Me.edXx_lead.NTSFormat = "0"
        Me.edXx_lead.NTSForzaVisZoom = False
        Me.edXx_lead.NTSOldValue = ""
        Me.edXx_lead.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_lead.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_lead.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_lead.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_lead.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXx_lead.Properties.MaxLength = 65536
        Me.edXx_lead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_lead.Size = New System.Drawing.Size(78, 20)
        Me.edXx_lead.TabIndex = 1
        '
        'lbLead
        '
        Me.lbLead.AutoSize = True
        Me.lbLead.BackColor = System.Drawing.Color.Transparent
        Me.lbLead.Location = New System.Drawing.Point(5, 26)
        Me.lbLead.Name = "lbLead"
        Me.lbLead.NTSDbField = ""
        Me.lbLead.Size = New System.Drawing.Size(56, 13)
        Me.lbLead.TabIndex = 0
        Me.lbLead.Text = "Cod. Lead"
        Me.lbLead.UseMnemonic = False
        '
        'lbXx_desorganig
        '
        Me.lbXx_desorganig.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_desorganig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_desorganig.Location = New System.Drawing.Point(149, 214)
        Me.lbXx_desorganig.Name = "lbXx_desorganig"
        Me.lbXx_desorganig.NTSDbField = ""
        Me.lbXx_desorganig.Size = New System.Drawing.Size(141, 20)
        Me.lbXx_desorganig.TabIndex = 5
        Me.lbXx_desorganig.UseMnemonic = False
        '
        'edXx_organig
        '
        Me.edXx_organig.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_organig.Location = New System.Drawing.Point(89, 214)
        Me.edXx_organig.Name = "edXx_organig"
        Me.edXx_organig.NTSDbField = ""
        Me.edXx_organig.NTSFormat = "0"
        Me.edXx_organig.NTSForzaVisZoom = False
        Me.edXx_organig.NTSOldValue = ""
        Me.edXx_organig.Properties.Appearance.Options.UseTextOptions = True
        Me.edXx_organig.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edXx_organig.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_organig.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_organig.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXx_organig.Properties.MaxLength = 65536
        Me.edXx_organig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_organig.Size = New System.Drawing.Size(54, 20)
        Me.edXx_organig.TabIndex = 4
        '
        'lbOrganig
        '
        Me.lbOrganig.AutoSize = True
        Me.lbOrganig.BackColor = System.Drawing.Color.Transparent
        Me.lbOrganig.Location = New System.Drawing.Point(12, 217)
        Me.lbOrganig.Name = "lbOrganig"
        Me.lbOrganig.NTSDbField = ""
        Me.lbOrganig.Size = New System.Drawing.Size(48, 13)
        Me.lbOrganig.TabIndex = 3
        Me.lbOrganig.Text = "Organiz."
        Me.lbOrganig.UseMnemonic = False
        '
        'fmInterno
        '
        Me.fmInterno.AllowDrop = True
        Me.fmInterno.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmInterno.Appearance.Options.UseBackColor = True
        Me.fmInterno.Controls.Add(Me.edXx_operat)
        Me.fmInterno.Controls.Add(Me.lbOperatore)
        Me.fmInterno.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmInterno.Location = New System.Drawing.Point(15, 158)
        Me.fmInterno.Name = "fmInterno"
        Me.fmInterno.Size = New System.Drawing.Size(375, 50)
        Me.fmInterno.TabIndex = 8
        Me.fmInterno.Text = "Interno"
        '
        'edXx_operat
        '
        Me.edXx_operat.Cursor = System.Windows.Forms.Cursors.Default
        Me.edXx_operat.Location = New System.Drawing.Point(74, 23)
        Me.edXx_operat.Name = "edXx_operat"
        Me.edXx_operat.NTSDbField = ""
        Me.edXx_operat.NTSForzaVisZoom = False
        Me.edXx_operat.NTSOldValue = ""
        Me.edXx_operat.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edXx_operat.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edXx_operat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edXx_operat.Properties.MaxLength = 65536
        Me.edXx_operat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edXx_operat.Size = New System.Drawing.Size(162, 20)
        Me.edXx_operat.TabIndex = 8
        '
        'lbOperatore
        '
        Me.lbOperatore.AutoSize = True
        Me.lbOperatore.BackColor = System.Drawing.Color.Transparent
        Me.lbOperatore.Location = New System.Drawing.Point(5, 26)
        Me.lbOperatore.Name = "lbOperatore"
        Me.lbOperatore.NTSDbField = ""
        Me.lbOperatore.Size = New System.Drawing.Size(57, 13)
        Me.lbOperatore.TabIndex = 6
        Me.lbOperatore.Text = "Operatore"
        Me.lbOperatore.UseMnemonic = False
        '
        'cmdOrganizzazione
        '
        Me.cmdOrganizzazione.Location = New System.Drawing.Point(296, 213)
        Me.cmdOrganizzazione.Name = "cmdOrganizzazione"
        Me.cmdOrganizzazione.Size = New System.Drawing.Size(94, 23)
        Me.cmdOrganizzazione.TabIndex = 6
        Me.cmdOrganizzazione.Text = "Nuovo contatto"
        '
        'FRMXXMOCO
        '
        Me.ClientSize = New System.Drawing.Size(402, 242)
        Me.Controls.Add(Me.cmdOrganizzazione)
        Me.Controls.Add(Me.lbXx_desorganig)
        Me.Controls.Add(Me.fmInterno)
        Me.Controls.Add(Me.edXx_organig)
        Me.Controls.Add(Me.fmLead)
        Me.Controls.Add(Me.lbOrganig)
        Me.Controls.Add(Me.lbInfo)
        Me.Controls.Add(Me.cbXx_tipo)
        Me.Controls.Add(Me.lbTipo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMXXMOCO"
        Me.Text = "MODIFICA CONTATTO"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbXx_tipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmLead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmLead.ResumeLayout(False)
        Me.fmLead.PerformLayout()
        CType(Me.edXx_conto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXx_lead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edXx_organig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmInterno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmInterno.ResumeLayout(False)
        Me.fmInterno.PerformLayout()
        CType(Me.edXx_operat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents cbXx_tipo As SytaVan.NTSComboBox
    Public WithEvents lbTipo As SytaVan.NTSLabel
    Public WithEvents lbInfo As SytaVan.NTSLabel
    Public WithEvents fmInterno As SytaVan.NTSGroupBox
    Public WithEvents fmLead As SytaVan.NTSGroupBox
    Public WithEvents lbXx_deslead As SytaVan.NTSLabel
    Public WithEvents edXx_lead As SytaVan.NTSTextBoxNum
    Public WithEvents lbLead As SytaVan.NTSLabel
    Public WithEvents lbOperatore As SytaVan.NTSLabel
    Public WithEvents lbXx_desorganig As SytaVan.NTSLabel
    Public WithEvents edXx_organig As SytaVan.NTSTextBoxNum
    Public WithEvents lbOrganig As SytaVan.NTSLabel
    Public WithEvents edXx_operat As SytaVan.NTSTextBoxStr
    Public WithEvents tlbApplica As SytaVan.NTSBarButtonItem
    Public WithEvents tlbZoom As SytaVan.NTSBarButtonItem
End Class
