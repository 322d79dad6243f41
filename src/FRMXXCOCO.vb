' Edits one contact row for the record whose key is in oPar.dPar1, and links it on save. The
' caller must run Init and then InitEntity before the form loads, because the Load handler uses
' oCleVmai. On load, oCleVmai.ApriContatto fills dttContatti, and dcContatti binds that table to
' the operator, organization, lead, account and type controls. The validation and zoom handlers
' write codes back through NTSTextDB. Save sends the same table to SalvaContatto and sets bSalvato
' before closing. Restore and close check rows in Modified state before discarding anything.
Imports BEXXVMAI
Imports BE__FRWK

Public Class FRMXXCOCO : Inherits FRM__CHIL
    ''' <summary>
    ''' Set only by InitEntity. Load, save and the organization dialog all use this object.
    ''' </summary>
    Public oCleVmai As CLEXXVMAI
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Filled by ApriContatto. Every handler below reads or changes it, mostly at row 0.
    ''' </summary>
    Public dttContatti As DataTable = New DataTable
    Public dcContatti As BindingSource = New BindingSource
    ''' <summary>
    ''' Turns True only after SalvaContatto succeeds, just before the form closes.
    ''' </summary>
    Public bSalvato As Boolean = False
    ''' <summary>
    ''' Set in Load from the module flags. It decides whether the lead field and the CRM-style
    ''' organization zoom are available for external contacts.
    ''' </summary>
    Public bModCrm As Boolean

    ''' <summary>
    ''' Returns True when setup completes. If an exception is caught, the function leaves the Try
    ''' without a Return, so it returns False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                            Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            oPar = Param
            ' An empty Ditta argument falls back to the application's current value.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()
            ' Taken right after InitializeComponent, so the window cannot shrink below its
            ' designed size.
            Me.MinimumSize = Me.Size

            Return True
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    
    ''' <summary>
    ''' Hooks RemoteEvent each time it is called, so calling it twice registers GestisciEventiEntity
    ''' twice.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleVmai As CLEXXVMAI)
        oCleVmai = cleVmai
        AddHandler oCleVmai.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Overridable Sub InitControls()
        ' The matching call with True sits outside the Try, so it runs even when setup fails
        ' partway.
        InitControlsBeginEndInit(Me, False)
        Dim dttCbx As New DataTable
        Try
            ' Image loading failures are swallowed so that a missing glyph does not stop the
            ' remaining control setup.
            Try
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            tlbMain.NTSSetToolTip()
            Me.edXx_operat.NTSSetParam(oMenu, oApp.Tr(Me, 128916067121245583, "Operatore"), 20)
            Me.edXx_organig.NTSSetParam(oMenu, oApp.Tr(Me, 128916052342738291, "Organizzazione"), "0", 9, 0, 999999999)
            Me.edXx_lead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128916052343207044, "Lead"), 14)
            Me.edXx_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129042159968750000, "Conto"), 4)
            Me.cbXx_tipo.NTSSetParam(oApp.Tr(Me, 128916052343519546, "Tipo operatore"))

            edXx_operat.NTSSetParamZoom("ZOOMOPERAT")
            edXx_organig.NTSForzaVisZoom = True
            'impostazione tipo contatto
            dttCbx.Columns.Add("cod")
            dttCbx.Columns.Add("val")
            dttCbx.Rows.Add()
            dttCbx.Rows.Add()
            dttCbx.Rows(0)("cod") = "Esterno"
            dttCbx.Rows(0)("val") = "E"
            dttCbx.Rows(1)("cod") = "Interno"
            dttCbx.Rows(1)("val") = "I"
            ' Marks the two rows unchanged so the lookup table itself carries no pending edits.
            dttCbx.AcceptChanges()
            cbXx_tipo.DataSource = dttCbx
            cbXx_tipo.ValueMember = "val"
            cbXx_tipo.DisplayMember = "cod"

            Me.NTSScriptExec("InitControls", Me)
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub Bindcontrols()
        Try
            ' Existing bindings are cleared before the NTSDbField names are set and the form is
            ' rebound to dcContatti.
            NTSFormClearDataBinding(Me)

            'metto il campo db a tutti i controlli
            Me.edXx_operat.NTSDbField = "CONTATTI.xx_operat"
            Me.edXx_organig.NTSDbField = "CONTATTI.xx_organig"
            Me.edXx_lead.NTSDbField = "CONTATTI.xx_lead"
            Me.cbXx_tipo.NTSDbField = "CONTATTI.xx_tipo"
            Me.edXx_conto.NTSDbField = "CONTATTI.xx_conto"

            NTSFormAddDataBinding(dcContatti, Me)

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub FRMXXCOCO_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            ' Bitwise tests on two module masks. For example, an extended value of 33 gives 33 And
            ' 32 = 32, which is non-zero, so bModCrm is True whatever the second mask holds.
            bModCrm = (oMenu.ModuliExtDittaDitt(DittaCorrente) And 32) <> 0 Or (oMenu.ModuliSupDittaDitt(DittaCorrente) And 8) <> 0

            ' Controls are configured before the oPar check, so even a form that closes at once
            ' has been set up.
            InitControls()
            If oPar Is Nothing Then
                Me.Close()
                Exit Sub
            End If

            ' The form closes when no contact can be opened for this key. Save passes the same key
            ' and -2.
            If Not oCleVmai.ApriContatto(NTSCInt(oPar.dPar1), -2, dttContatti) Then
                Me.Close()
                Exit Sub
            End If
            Me.dcContatti.DataSource = dttContatti
            Bindcontrols()

            oCleVmai.bSalta = False

            Me.GctlSetRoules()
            Me.GctlApplicaDefaultValue(False)
            ' Called directly so the enabled state matches the loaded xx_tipo even if binding
            ' raised no change event.
            Call cbXx_tipo_SelectedValueChanged(Me.cbXx_tipo, Nothing)
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub FRMXXCOCO_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ValidaLastControl()
            ' Only rows in the Modified state count. The non-zero array length is used as True and
            ' leads to the confirmation, whose default answer is No.
            If dttContatti.Select("", "", DataViewRowState.ModifiedCurrent).Length Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128916083101450127, "Esistono delle modifiche non salvate. Uscire senza salvare?")) = DialogResult.No Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cbXx_tipo_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbXx_tipo.SelectedValueChanged
        Try
            ' Any value other than "I" or "E", including no selection, leaves the enabled states
            ' as they were.
            Select Case cbXx_tipo.SelectedValue
                Case "I"
                    edXx_operat.Enabled = True
                    edXx_lead.Enabled = False
                    edXx_conto.Enabled = False
                    edXx_organig.Enabled = True
                Case "E"
                    edXx_operat.Enabled = False
                    ' The lead field is enabled only for external contacts and only when bModCrm
                    ' is True.
                    If bModCrm Then
                        edXx_lead.Enabled = True
                    Else
                        edXx_lead.Enabled = False
                    End If
                    edXx_conto.Enabled = True
                    edXx_organig.Enabled = True
            End Select
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edXx_lead_Validated(sender As Object, e As System.EventArgs) Handles edXx_lead.Validated
        Dim dttCod As New DataTable
        Try
            ' A code of "0" clears the description. The value is still passed through ValCodiceDb.
            If edXx_lead.Text = "0" Then
                lbXx_deslead.Text = ""
            End If
            edXx_lead.NTSTextDB = edXx_lead.Text
            If Not oMenu.ValCodiceDb(edXx_lead.Text, DittaCorrente, "LEADS", "N", lbXx_deslead.Text, dttCod) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128916262601457069, "Leads inesistente"))
                ' On a failed lookup the field goes back to its previous value.
                Me.edXx_lead.NTSTextDB = edXx_lead.NTSOldValue
            End If
            ' This runs whenever the lookup returned rows, independent of the check above. A
            ' non-zero le_conto such as 1234 overwrites the account with "1234", while 0 leaves it
            ' unchanged.
            If dttCod.Rows.Count Then
                If NTSCInt(dttCod.Rows(0)("le_conto")) Then edXx_conto.NTSTextDB = NTSCStr(dttCod.Rows(0)("le_conto"))
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edXx_conto_Validated(sender As Object, e As System.EventArgs) Handles edXx_conto.Validated
        Try
            If edXx_conto.Text = "0" Then
                lbXx_desconto.Text = ""
            End If
            edXx_conto.NTSTextDB = edXx_conto.Text
            If Not oMenu.ValCodiceDb(edXx_conto.Text, DittaCorrente, "ANAGRACF", "N", lbXx_desconto.Text, Nothing) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129042161133906250, "Conto inesistente"))
                Me.edXx_conto.NTSTextDB = edXx_conto.NTSOldValue
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edXx_organig_Validated(sender As Object, e As System.EventArgs) Handles edXx_organig.Validated
        Dim dttCod As New DataTable
        Try
            ' Zero means no organization, so validation and the description lookup are skipped.
            If edXx_organig.Text = "0" Then
                lbXx_desorganig.Text = ""
                Exit Sub
            End If
            If Not oMenu.ValCodiceDb(Me.edXx_organig.Text, DittaCorrente, "ORGANIG", "N", "", dttCod) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128916849814549895, "Codice organizzazione inesistente"))
                ' An unknown code resets the field to "0" instead of restoring the old value.
                edXx_organig.NTSTextDB = "0"
            Else
                ' Builds the description from both og_descont fields, separated by a space.
                lbXx_desorganig.Text = NTSCStr(dttCod.Rows(0)("og_descont")) & " " & NTSCStr(dttCod.Rows(0)("og_descont2"))
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdOrganizzazione_Click(sender As Object, e As System.EventArgs)
        Dim oForm As FRMXXNUCO = Nothing
        Try
            oForm = CType(NTSNewFormModal("FRMXXNUCO"), FRMXXNUCO)
            ' At least one of lead or account must be non-zero. Otherwise the dialog is never
            ' shown.
            If NTSCInt(Me.edXx_lead.Text) <> 0 Or NTSCInt(Me.edXx_conto.Text) <> 0 Then
                oForm.Init(oMenu, Nothing, DittaCorrente)
                oForm.lProgr = 0
                oForm.lCodlead = NTSCInt(Me.edXx_lead.Text)
                oForm.lConto = NTSCInt(Me.edXx_conto.Text)
                oForm.lCoddest = 0 'io non uso destinatari quindi uso sempre quello standard
                ' Reads the email from row 0, so dttContatti must hold at least one row.
                oForm.strEmail = NTSCStr(dttContatti.Rows(0)("xx_email"))
                oForm.InitEntity(oCleVmai)
                oForm.ShowDialog()
                If oForm.bOk Then
                    ' The new organization code is copied only when the dialog reports bOk.
                    Me.edXx_organig.NTSTextDB = oForm.edOg_progr.Text
                End If
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129083821209531520, "Specificare prima un conto o un lead"))
                Exit Sub
            End If

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Runs on every exit path, including the early Exit Sub, so the dialog is always
            ' disposed once created.
            If Not oForm Is Nothing Then oForm.Dispose()
            oForm = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Help is reached by sending an F1 keystroke rather than opening it directly.
            SendKeys.SendWait("{F1}")
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ValidaLastControl()
            If dttContatti.Select("", "", DataViewRowState.ModifiedCurrent).Length Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128916072331937279, "Ripristinare le modifiche al contatto?")) = DialogResult.Yes Then
                    ' Reverts every row in dttContatti to its original values. Bound controls then
                    ' show the loaded data again.
                    dttContatti.RejectChanges()
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ValidaLastControl()

            ' Answering No leaves the form open with its edits intact.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128916073027414931, "Collegare il contatto all'e-mail?")) = DialogResult.Yes Then
                ' A failed save exits without setting bSalvato or closing.
                If Not oCleVmai.SalvaContatto(NTSCInt(oPar.dPar1), -2, dttContatti) Then Exit Sub
                Me.bSalvato = True
                ' Close raises FormClosing, which checks again for Modified rows. Whether it
                ' prompts depends on the row states SalvaContatto leaves behind.
                Me.Close()
            End If
        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim c As Control
        Try
            ValidaLastControl()
            ' Nothing happens when no zoomable control is found.
            c = NTSFindControlForZoom()
            If c Is Nothing Then
                Exit Sub
            End If
            Dim ppar As New CLE__PATB
            If Me.edXx_organig.Focused Then
                SetFastZoom(Me.edXx_organig.Text, ppar)
                NTSZOOM.strIn = Me.edXx_organig.Text
                ' The zoom filter mode follows the contact type. "A" sends lead and account, "C"
                ' sends only the account, and internal contacts use "O" with both set to 0.
                If cbXx_tipo.SelectedValue = "E" Then
                    If bModCrm Then
                        ppar.strTipo = "A"
                        ppar.lCommessa = NTSCInt(edXx_lead.Text)
                        ppar.lContoCF = NTSCInt(edXx_conto.Text)
                    Else
                        'zoom organizzazione filtrato per anagra
                        ppar.strTipo = "C"
                        ppar.lCommessa = 0
                        ppar.lContoCF = NTSCInt(edXx_conto.Text)
                    End If
                Else
                    ppar.strTipo = "O"
                    ppar.lCommessa = 0
                    ppar.lContoCF = 0
                End If
                NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, ppar)
                ' Only a changed selection is written back. It is then revalidated so that the
                ' description label refreshes.
                If NTSZOOM.strIn <> Me.edXx_organig.Text Then
                    Me.edXx_organig.NTSTextDB = NTSZOOM.strIn
                    Me.edXx_organig_Validated(Me, Nothing)
                End If
            Else
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
End Class
