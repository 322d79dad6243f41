' Edits a single contact row for the current company. Init must run first, then InitEntity, and
' only then can the Load handler open the row. Load fills the type combo, opens the row through
' ApriContatto using oPar.dPar1 and dPar2, binds five fields to dttContatti, and closes the form
' if anything is missing. The type combo decides which code fields are editable, and each code
' field's Validated handler checks its code against a database table. Modified rows in dttContatti
' drive the unsaved-changes prompts on restore and close, while Salva and Applica write the row
' back through the entity.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Public Class FRMXXMOCO

    ''' <summary>
    ''' Assigned in InitEntity and used to open, save and apply the contact. It is also handed to
    ''' the organization form, so that form shares the same instance.
    ''' </summary>
    Public oCleVmai As CLEXXVMAI
    ''' <summary>
    ''' dPar1 and dPar2, converted to integers, identify the contact both when it is opened and when
    ''' it is saved. If this is Nothing, Load closes the form.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Filled by ApriContatto, and row 0 is the contact being edited. Its row state is the only
    ''' record of unsaved edits.
    ''' </summary>
    Public dttContatti As New DataTable
    ''' <summary>
    ''' Set to True after a successful save and never reset here, so it stays True even if later
    ''' edits are restored.
    ''' </summary>
    Public dcContatti As New BindingSource, bSalvato As Boolean = False
    ''' <summary>
    ''' Computed once in Load. It controls whether the lead field is enabled for external contacts
    ''' and which filter type the organization zoom uses.
    ''' </summary>
    Public bModCrm As Boolean

    ''' <summary>
    ''' Returns True only when every step completes. An empty Ditta falls back to the application's
    ''' company. MinimumSize is taken from the designed size after InitializeComponent, so the form
    ''' cannot shrink below it.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                Optional ByVal Ditta As String = "", _
                Optional ByRef SharedControls As CLE__EVNT = Nothing) _
                As Boolean
        Init = False
        Try
            'imposta menu
            oMenu = Menu
            oApp = oMenu.App
            oPar = Param

            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else : DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()
            MinimumSize = Size
            Init = True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Must be called before the form loads, because Load calls ApriContatto on this object.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleVmai As CLEXXVMAI)
        oCleVmai = cleVmai
        AddHandler oCleVmai.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub
    Public Overridable Sub InitControls()
        ' Suspends control initialization. The matching call with True sits outside the Try, so it
        ' still runs after an exception.
        InitControlsBeginEndInit(Me, False)
        Dim dttCombo As New DataTable

        Try
            ' A missing image or folder is swallowed here, so the toolbar and fields are still
            ' configured.
            Try
                tlbApplica.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()

            edXx_operat.NTSSetParam(oMenu, oApp.Tr(Me, 128916067121245583, "Operatore"), 20)
            ' The organization code is numeric and limited to the range 0 to 999999999. The
            ' default of "0" means no organization.
            edXx_organig.NTSSetParam(oMenu, oApp.Tr(Me, 128916052342738291, "Organizzazione"), "0", 9, 0, 999999999)
            edXx_lead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128916052343207044, "Lead"), 14)
            edXx_conto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129042159968750000, "Conto"), 4)
            cbXx_tipo.NTSSetParam(oApp.Tr(Me, 128916052343519546, "Tipo operatore"))

            edXx_operat.NTSSetParamZoom("ZOOMOPERAT")
            edXx_organig.NTSForzaVisZoom = True

            dttCombo.Columns.Add("cod")
            dttCombo.Columns.Add("val")
            dttCombo.Rows.Add()
            dttCombo.Rows.Add()
            dttCombo.Rows.Add()

            dttCombo.Rows(0).Item("cod") = "Sconosciuto"
            dttCombo.Rows(0).Item("val") = "X"
            dttCombo.Rows(1).Item("cod") = "Esterno"
            dttCombo.Rows(1).Item("val") = "E"
            dttCombo.Rows(2).Item("cod") = "Interno"
            dttCombo.Rows(2).Item("val") = "I"
            ' Marks the three rows as unchanged, so the combo's own table never counts as
            ' modified.
            dttCombo.AcceptChanges()

            cbXx_tipo.DataSource = dttCombo
            cbXx_tipo.ValueMember = "val"
            cbXx_tipo.DisplayMember = "cod"

            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
    Public Overridable Sub Bindcontrols()
        Try
            ' Clears existing bindings first, so that calling this again does not bind the fields
            ' twice.
            NTSFormClearDataBinding(Me)
            edXx_operat.NTSDbField = "CONTATTI.xx_operat"
            edXx_organig.NTSDbField = "CONTATTI.xx_organig"
            edXx_lead.NTSDbField = "CONTATTI.xx_lead"
            cbXx_tipo.NTSDbField = "CONTATTI.xx_tipo"
            edXx_conto.NTSDbField = "CONTATTI.xx_conto"

            ' Binds through dcContatti, whose DataSource must already be dttContatti; Load sets it
            ' just before calling here.
            NTSFormAddDataBinding(dcContatti, Me)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMXXMOCO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Runs before the parameter check, so the controls are set up even when the form
            ' closes straight away.
            InitControls()

            If oPar Is Nothing Then
                Me.Close()
                Return
            End If

            ' A failed open, or a successful open that returns no rows, closes the form. Later
            ' code reads row 0 without checking again.
            If oCleVmai.ApriContatto(NTSCInt(oPar.dPar1), NTSCInt(oPar.dPar2), dttContatti) = False Then
                Me.Close()
                Return
            End If

            If dttContatti.Rows.Count = 0 Then
                Me.Close()
                Return
            End If

            ' Bit tests on two module masks. For example, an extended mask of 33 gives 33 And 32 =
            ' 32, which is non-zero, so bModCrm is True. Bit 8 of the supplementary mask alone is
            ' also enough.
            bModCrm = ((oMenu.ModuliExtDittaDitt(DittaCorrente) And 32) <> 0) Or ((oMenu.ModuliSupDittaDitt(DittaCorrente) And 8) <> 0)

            dcContatti.DataSource = dttContatti

            Bindcontrols()

            oCleVmai.bSalta = False
            ' Shows the contact name in double quotes, followed by the email in angle brackets.
            lbInfo.Text = Chr(34) & NTSCStr(dttContatti.Rows(0).Item("xx_nome")) & Chr(34) & "  <" & NTSCStr(dttContatti.Rows(0).Item("xx_email")) & ">"
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMXXMOCO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Pushes the value of the control being edited into the row first, so a pending edit
            ' counts as a change.
            ValidaLastControl()

            ' Select returns the modified rows. With Option Strict Off, a non-zero Length is
            ' treated as True.
            If dttContatti.Select("", "", DataViewRowState.ModifiedCurrent).Length Then
                ' The default answer is No, and No cancels the close so the user stays on the
                ' form.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128916083101450127, "Esistono delle modifiche non salvate. Uscire senza salvare?")) = DialogResult.No Then e.Cancel = True
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbXx_tipo_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbXx_tipo.SelectedValueChanged
        Dim strTipo As String

        Try
            ' Before a value is selected nothing matches, so the enabled states stay as they are.
            strTipo = cbXx_tipo.SelectedValue

            ' Internal contacts take an operator and an organization code but no lead or account,
            ' and the organization picker is off.
            If strTipo = "I" Then
                edXx_operat.Enabled = True
                edXx_lead.Enabled = False
                edXx_conto.Enabled = False
                edXx_organig.Enabled = True
                cmdOrganizzazione.Enabled = False
            ElseIf strTipo = "E" Then
                edXx_operat.Enabled = False
                If bModCrm Then
                    edXx_lead.Enabled = True
                Else
                    edXx_lead.Enabled = False
                End If
                edXx_conto.Enabled = True
                edXx_organig.Enabled = True
                cmdOrganizzazione.Enabled = True
            ElseIf strTipo = "X" Then
                edXx_operat.Enabled = False
                edXx_lead.Enabled = False
                edXx_conto.Enabled = False
                edXx_organig.Enabled = False
                cmdOrganizzazione.Enabled = False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub edXx_lead_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edXx_lead.Validated
        Dim dttLead As New DataTable

        Try
            ' A code of "0" means no lead, so its description is cleared.
            If edXx_lead.Text = "0" Then lbXx_deslead.Text = ""
            edXx_lead.NTSTextDB = edXx_lead.Text
            If Not oMenu.ValCodiceDb(edXx_lead.Text, DittaCorrente, "LEADS", "N", lbXx_deslead.Text, dttLead, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128916262601457069, "Leads inesistente"))
                ' When the code is not found, an error is shown and the previous value is put
                ' back.
                edXx_lead.NTSTextDB = edXx_lead.NTSOldValue
            End If

            ' When the lead exists and has a non-zero le_conto, that account is copied into the
            ' account field. For example, le_conto 1001 sets the field to "1001", while 0 keeps
            ' the current account. The account's Validated handler is not triggered by this.
            If dttLead.Rows.Count Then
                If NTSCInt(dttLead.Rows(0).Item("le_conto")) <> 0 Then edXx_conto.NTSTextDB = NTSCStr(dttLead.Rows(0).Item("le_conto"))
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edXx_conto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edXx_conto.Validated
        Try
            If edXx_conto.Text = "0" Then lbXx_desconto.Text = ""
            edXx_conto.NTSTextDB = edXx_conto.Text
            ' Nothing is passed for the result table because only the existence check and the
            ' description are needed.
            If Not oMenu.ValCodiceDb(edXx_conto.Text, DittaCorrente, "ANAGRACF", "N", lbXx_desconto.Text, Nothing, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129042161133906250, "Conto inesistente"))
                edXx_conto.NTSTextDB = edXx_conto.NTSOldValue
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edXx_organig_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edXx_organig.Validated
        Dim dttOrgan As New DataTable

        Try
            ' Zero means no organization, so the handler skips the lookup and clears the label.
            If edXx_organig.Text = "0" Then
                lbXx_desorganig.Text = ""
                Exit Sub
            End If
            If Not oMenu.ValCodiceDb(edXx_organig.Text, DittaCorrente, "ORGANIG", "N", "", dttOrgan, "", "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128916849814549895, "Codice organizzazione inesistente"))
                ' An invalid code is reset to 0 rather than to the previous value, unlike the lead
                ' and account fields.
                edXx_organig.NTSTextDB = "0"
            Else
                ' The description joins two fields from the first matching row, separated by a
                ' space.
                lbXx_desorganig.Text = NTSCStr(dttOrgan.Rows(0).Item("og_descont")) & " " & NTSCStr(dttOrgan.Rows(0).Item("og_descont2"))
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdOrganizzazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrganizzazione.Click
        Dim frmOrganizzazione As FRMXXNUCO = Nothing

        Try
            frmOrganizzazione = NTSNewFormModal("FRMXXNUCO")

            ' The picker needs a lead or an account to filter on. With both at 0 it shows an error
            ' and stops.
            If NTSCInt(edXx_lead.Text) <> 0 Or NTSCInt(edXx_conto.Text) <> 0 Then
                frmOrganizzazione.Init(oMenu, Nothing, DittaCorrente, Nothing)
                frmOrganizzazione.lProgr = 0
                frmOrganizzazione.lCodlead = NTSCInt(edXx_lead.Text)
                frmOrganizzazione.lConto = NTSCInt(edXx_conto.Text)
                frmOrganizzazione.lCoddest = 0
                ' Passes the contact's email from row 0 along with the lead and account codes.
                frmOrganizzazione.strEmail = NTSCStr(dttContatti.Rows(0).Item("xx_email"))
                frmOrganizzazione.InitEntity(oCleVmai)
                frmOrganizzazione.ShowDialog()

                ' The chosen code is copied back only when the dialog reports bOk.
                If frmOrganizzazione.bOk Then edXx_organig.NTSTextDB = frmOrganizzazione.edOg_progr.Text
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129083821209531520, "Specificare prima un conto o un lead"))
                Exit Sub
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit path, including the early Exit Sub, so the dialog is always
            ' disposed.
            If Not frmOrganizzazione Is Nothing Then frmOrganizzazione.Dispose()
            frmOrganizzazione = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Simulates F1 so the normal help handling runs.
            SendKeys.SendWait("{F1}")
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ValidaLastControl()
            If dttContatti.Select("", "", DataViewRowState.ModifiedCurrent).Length Then
                ' RejectChanges returns every row to its loaded values, which also clears the
                ' unsaved state checked on close.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128916072331937279, "Ripristinare le modifiche al contatto?")) = DialogResult.Yes Then dttContatti.RejectChanges()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            ValidaLastControl()
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128916073027414931, "Salvare le modifiche al contatto?")) = DialogResult.Yes Then
                ' If the save fails the form stays as it is and bSalvato is not set.
                If Not oCleVmai.SalvaContatto(NTSCInt(oPar.dPar1), NTSCInt(oPar.dPar2), dttContatti) Then
                    Exit Sub
                End If
                bSalvato = True
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApplica_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApplica.ItemClick
        Try
            ValidaLastControl()
            ' The contact is saved first. ApplicaATutti runs only if that save succeeds, and it
            ' receives the same table.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128916073299762167, "Salvare le modifiche e applicarle a tutti i contatti con la stessa e-mail?")) = DialogResult.Yes Then
                If Not oCleVmai.SalvaContatto(NTSCInt(oPar.dPar1), NTSCInt(oPar.dPar2), dttContatti) Then
                    Exit Sub
                End If
                bSalvato = True
                If Not oCleVmai.ApplicaATutti(dttContatti) Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim ctlCurrent As Control
        Dim zmPar As CLE__PATB
        Try
            ValidaLastControl()
            ' If no control is suitable for a zoom, the handler does nothing.
            ctlCurrent = NTSFindControlForZoom()
            If ctlCurrent Is Nothing Then Exit Sub

            zmPar = New CLE__PATB

            ' The organization zoom is filtered by contact type. External with bModCrm uses type A
            ' with both lead and account. External without it uses type C with the account only.
            ' Any other type uses O with no filters.
            If edXx_organig.Focused Then
                SetFastZoom(edXx_organig.Text, zmPar)
                NTSZOOM.strIn = edXx_organig.Text
                If cbXx_tipo.SelectedValue = "E" Then
                    If bModCrm Then
                        zmPar.strTipo = "A"
                        zmPar.lCommessa = NTSCInt(edXx_lead.Text)
                        zmPar.lContoCF = NTSCInt(edXx_conto.Text)
                    Else
                        zmPar.strTipo = "C"
                        zmPar.lCommessa = 0
                        zmPar.lContoCF = NTSCInt(edXx_conto.Text)
                    End If
                Else
                    zmPar.strTipo = "O"
                    zmPar.lCommessa = 0
                    zmPar.lContoCF = 0
                End If
                NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, zmPar)
                ' A different code returned by the zoom is written back, and validation is run
                ' again to refresh the description.
                If NTSZOOM.strIn <> edXx_organig.Text Then
                    edXx_organig.NTSTextDB = NTSZOOM.strIn
                    edXx_organig_Validated(Me, Nothing)
                End If
            Else
                ' Every other field uses the standard zoom.
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
