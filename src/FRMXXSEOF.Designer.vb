Partial Class FRMXXSEOF
    Inherits FRM__CHIL

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents lbAnno As SytaVan.NTSLabel
    Public WithEvents edAnno As SytaVan.NTSTextBoxNum
    Public WithEvents lbSerie As SytaVan.NTSLabel
    Public WithEvents edSerie As SytaVan.NTSTextBoxStr
    Public WithEvents cmdRicerca As SytaVan.NTSButton
    Public WithEvents pnGrid As SytaVan.NTSPanel
    Public WithEvents grOff As SytaVan.NTSGrid
    Public WithEvents grvOff As SytaVan.NTSGridView
    Public WithEvents of_anno As SytaVan.NTSGridColumn
    Public WithEvents of_serie As SytaVan.NTSGridColumn
    Public WithEvents of_numoff As SytaVan.NTSGridColumn
    Public WithEvents of_vers As SytaVan.NTSGridColumn
    Public WithEvents of_dtoff As SytaVan.NTSGridColumn
    Public WithEvents of_conto As SytaVan.NTSGridColumn
    Public WithEvents xx_conto As SytaVan.NTSGridColumn
    Public WithEvents of_descr As SytaVan.NTSGridColumn
    Public WithEvents pnCommandbutton As SytaVan.NTSPanel
    Public WithEvents cmdSeleziona As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnTop = New SytaVan.NTSPanel
        Me.lbAnno = New SytaVan.NTSLabel
        Me.edAnno = New SytaVan.NTSTextBoxNum
        Me.lbSerie = New SytaVan.NTSLabel
        Me.edSerie = New SytaVan.NTSTextBoxStr
        Me.cmdRicerca = New SytaVan.NTSButton
        Me.pnGrid = New SytaVan.NTSPanel
        Me.grOff = New SytaVan.NTSGrid
        Me.grvOff = New SytaVan.NTSGridView
        Me.of_anno = New SytaVan.NTSGridColumn With {.FieldName = "of_anno", .Name = "of_anno", .Visible = True, .VisibleIndex = 0}
        Me.of_serie = New SytaVan.NTSGridColumn With {.FieldName = "of_serie", .Name = "of_serie", .Visible = True, .VisibleIndex = 1}
        Me.of_numoff = New SytaVan.NTSGridColumn With {.FieldName = "of_numoff", .Name = "of_numoff", .Visible = True, .VisibleIndex = 2}
        Me.of_vers = New SytaVan.NTSGridColumn With {.FieldName = "of_vers", .Name = "of_vers", .Visible = True, .VisibleIndex = 3}
        Me.of_dtoff = New SytaVan.NTSGridColumn With {.FieldName = "of_dtoff", .Name = "of_dtoff", .Visible = True, .VisibleIndex = 4}
        Me.of_conto = New SytaVan.NTSGridColumn With {.FieldName = "of_conto", .Name = "of_conto", .Visible = True, .VisibleIndex = 5}
        Me.xx_conto = New SytaVan.NTSGridColumn With {.FieldName = "xx_conto", .Name = "xx_conto", .Visible = True, .VisibleIndex = 6}
        Me.of_descr = New SytaVan.NTSGridColumn With {.FieldName = "of_descr", .Name = "of_descr", .Visible = True, .VisibleIndex = 7}
        Me.pnCommandbutton = New SytaVan.NTSPanel
        Me.cmdSeleziona = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.grOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnCommandbutton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCommandbutton.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnTop
        '
        Me.pnTop.Controls.Add(Me.lbAnno)
        Me.pnTop.Controls.Add(Me.edAnno)
        Me.pnTop.Controls.Add(Me.lbSerie)
        Me.pnTop.Controls.Add(Me.edSerie)
        Me.pnTop.Controls.Add(Me.cmdRicerca)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 0)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(640, 40)
        Me.pnTop.TabIndex = 0
        '
        'lbAnno
        '
        Me.lbAnno.AutoSize = True
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(8, 13)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.Text = "Anno"
        Me.lbAnno.UseMnemonic = False
        '
        'edAnno
        '
        Me.edAnno.Location = New System.Drawing.Point(50, 10)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.NTSFormat = "0"
        Me.edAnno.Size = New System.Drawing.Size(60, 20)
        Me.edAnno.TabIndex = 0
        '
        'lbSerie
        '
        Me.lbSerie.AutoSize = True
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(125, 13)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.Text = "Serie"
        Me.lbSerie.UseMnemonic = False
        '
        'edSerie
        '
        Me.edSerie.Location = New System.Drawing.Point(170, 10)
        Me.edSerie.Name = "edSerie"
        Me.edSerie.Size = New System.Drawing.Size(40, 20)
        Me.edSerie.TabIndex = 1
        '
        'cmdRicerca
        '
        Me.cmdRicerca.Location = New System.Drawing.Point(230, 7)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(94, 26)
        Me.cmdRicerca.TabIndex = 2
        Me.cmdRicerca.Text = "&Ricerca"
        '
        'pnGrid
        '
        Me.pnGrid.Controls.Add(Me.grOff)
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(0, 40)
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.Size = New System.Drawing.Size(640, 320)
        Me.pnGrid.TabIndex = 1
        '
        'grOff
        '
        Me.grOff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grOff.Location = New System.Drawing.Point(0, 0)
        Me.grOff.MainView = Me.grvOff
        Me.grOff.Name = "grOff"
        Me.grOff.Size = New System.Drawing.Size(640, 320)
        Me.grOff.TabIndex = 0
        '
        'grvOff
        '
        Me.grvOff.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.of_anno, Me.of_serie, Me.of_numoff, Me.of_vers, Me.of_dtoff, Me.of_conto, Me.xx_conto, Me.of_descr})
        Me.grvOff.Name = "grvOff"
        '
        'pnCommandbutton
        '
        Me.pnCommandbutton.Controls.Add(Me.cmdSeleziona)
        Me.pnCommandbutton.Controls.Add(Me.cmdAnnulla)
        Me.pnCommandbutton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnCommandbutton.Location = New System.Drawing.Point(0, 360)
        Me.pnCommandbutton.Name = "pnCommandbutton"
        Me.pnCommandbutton.Size = New System.Drawing.Size(640, 40)
        Me.pnCommandbutton.TabIndex = 2
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSeleziona.Location = New System.Drawing.Point(438, 7)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.Size = New System.Drawing.Size(94, 26)
        Me.cmdSeleziona.TabIndex = 0
        Me.cmdSeleziona.Text = "&Seleziona"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnulla.Location = New System.Drawing.Point(538, 7)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(94, 26)
        Me.cmdAnnulla.TabIndex = 1
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'FRMXXSEOF
        '
        Me.ClientSize = New System.Drawing.Size(640, 400)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnCommandbutton)
        Me.Controls.Add(Me.pnTop)
        Me.Name = "FRMXXSEOF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SCELTA OFFERTA"
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.grOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnCommandbutton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCommandbutton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
