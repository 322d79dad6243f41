Partial Class FRMXXNUCO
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

    Public WithEvents lbOg_progr As SytaVan.NTSLabel
    Public WithEvents edOg_progr As SytaVan.NTSTextBoxNum
    Public WithEvents lbOg_descont As SytaVan.NTSLabel
    Public WithEvents edOg_descont As SytaVan.NTSTextBoxStr
    Public WithEvents lbOg_descont2 As SytaVan.NTSLabel
    Public WithEvents edOg_descont2 As SytaVan.NTSTextBoxStr
    Public WithEvents lbEmail As SytaVan.NTSLabel
    Public WithEvents lbXx_email As SytaVan.NTSLabel
    Public WithEvents cmdConferma As SytaVan.NTSButton
    Public WithEvents cmdAnnulla As SytaVan.NTSButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lbOg_progr = New SytaVan.NTSLabel
        Me.edOg_progr = New SytaVan.NTSTextBoxNum
        Me.lbOg_descont = New SytaVan.NTSLabel
        Me.edOg_descont = New SytaVan.NTSTextBoxStr
        Me.lbOg_descont2 = New SytaVan.NTSLabel
        Me.edOg_descont2 = New SytaVan.NTSTextBoxStr
        Me.lbEmail = New SytaVan.NTSLabel
        Me.lbXx_email = New SytaVan.NTSLabel
        Me.cmdConferma = New SytaVan.NTSButton
        Me.cmdAnnulla = New SytaVan.NTSButton
        Me.SuspendLayout()
        '
        'lbOg_progr
        '
        Me.lbOg_progr.AutoSize = True
        Me.lbOg_progr.BackColor = System.Drawing.Color.Transparent
        Me.lbOg_progr.Location = New System.Drawing.Point(10, 13)
        Me.lbOg_progr.Name = "lbOg_progr"
        Me.lbOg_progr.Text = "Codice"
        Me.lbOg_progr.UseMnemonic = False
        '
        'edOg_progr
        '
        Me.edOg_progr.Enabled = False
        Me.edOg_progr.Location = New System.Drawing.Point(110, 10)
        Me.edOg_progr.Name = "edOg_progr"
        Me.edOg_progr.NTSFormat = "0"
        Me.edOg_progr.Size = New System.Drawing.Size(80, 20)
        Me.edOg_progr.TabIndex = 0
        Me.edOg_progr.TabStop = False
        '
        'lbOg_descont
        '
        Me.lbOg_descont.AutoSize = True
        Me.lbOg_descont.BackColor = System.Drawing.Color.Transparent
        Me.lbOg_descont.Location = New System.Drawing.Point(10, 39)
        Me.lbOg_descont.Name = "lbOg_descont"
        Me.lbOg_descont.Text = "Nome"
        Me.lbOg_descont.UseMnemonic = False
        '
        'edOg_descont
        '
        Me.edOg_descont.Location = New System.Drawing.Point(110, 36)
        Me.edOg_descont.Name = "edOg_descont"
        Me.edOg_descont.Size = New System.Drawing.Size(300, 20)
        Me.edOg_descont.TabIndex = 1
        '
        'lbOg_descont2
        '
        Me.lbOg_descont2.AutoSize = True
        Me.lbOg_descont2.BackColor = System.Drawing.Color.Transparent
        Me.lbOg_descont2.Location = New System.Drawing.Point(10, 65)
        Me.lbOg_descont2.Name = "lbOg_descont2"
        Me.lbOg_descont2.Text = "Cognome"
        Me.lbOg_descont2.UseMnemonic = False
        '
        'edOg_descont2
        '
        Me.edOg_descont2.Location = New System.Drawing.Point(110, 62)
        Me.edOg_descont2.Name = "edOg_descont2"
        Me.edOg_descont2.Size = New System.Drawing.Size(300, 20)
        Me.edOg_descont2.TabIndex = 2
        '
        'lbEmail
        '
        Me.lbEmail.AutoSize = True
        Me.lbEmail.BackColor = System.Drawing.Color.Transparent
        Me.lbEmail.Location = New System.Drawing.Point(10, 91)
        Me.lbEmail.Name = "lbEmail"
        Me.lbEmail.Text = "E-mail"
        Me.lbEmail.UseMnemonic = False
        '
        'lbXx_email
        '
        Me.lbXx_email.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_email.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_email.Location = New System.Drawing.Point(110, 88)
        Me.lbXx_email.Name = "lbXx_email"
        Me.lbXx_email.Size = New System.Drawing.Size(300, 20)
        Me.lbXx_email.UseMnemonic = False
        '
        'cmdConferma
        '
        Me.cmdConferma.Location = New System.Drawing.Point(216, 122)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(94, 26)
        Me.cmdConferma.TabIndex = 3
        Me.cmdConferma.Text = "&Conferma"
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Location = New System.Drawing.Point(316, 122)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(94, 26)
        Me.cmdAnnulla.TabIndex = 4
        Me.cmdAnnulla.Text = "&Annulla"
        '
        'FRMXXNUCO
        '
        Me.ClientSize = New System.Drawing.Size(422, 160)
        Me.Controls.Add(Me.lbOg_progr)
        Me.Controls.Add(Me.edOg_progr)
        Me.Controls.Add(Me.lbOg_descont)
        Me.Controls.Add(Me.edOg_descont)
        Me.Controls.Add(Me.lbOg_descont2)
        Me.Controls.Add(Me.edOg_descont2)
        Me.Controls.Add(Me.lbEmail)
        Me.Controls.Add(Me.lbXx_email)
        Me.Controls.Add(Me.cmdConferma)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Name = "FRMXXNUCO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "NUOVO CONTATTO ORGANIZZAZIONE"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
