' Toolbar handlers for the e-mail viewer control. The current message is row 0 of the "EMAILS"
' table in dsVmai, identified by lIdEmail, and oCleVmai does the data work (moving between
' messages, read flag, delete, save) while Apri reloads the view after a move. Reply, reply-all
' and forward call the save handler first and then open the composition child window with a
' CLE__CLDP parameter object; new, print and zoom open their own windows. Each handler catches its
' own exceptions and routes them to GestError, so an error in one handler never reaches the
' toolbar or a calling handler.
Imports SytaVan.CLN__STD

Partial Public Class NTSXXVMAI
    Inherits NTSUserControl

    'Classe Principale: CLEXXVMAI ( CLASSE ENTITà...CLASSE Logica di business )

#Region "Sezione della toolbar"

    ' Sezione della toolbar
    Public Overridable Sub tlbGuida_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Simulates an F1 keypress so the help reached through the F1 key opens; SendWait
            ' returns only after the key has been processed.
            SendKeys.SendWait("{F1}")
        Catch ex As Exception
            ' The result of GestError is not used; the call itself reports and logs the error.
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbSuccessivo.ItemClick
        Try
            ' True is passed here and False in tlbPrecedente, so the same entity call serves both
            ' directions; Apri reloads the view only when ProssimaMail returns True, otherwise the
            ' current message stays shown.
            If Not oCleVmai.ProssimaMail(True, lIdEmail) Then Exit Sub
            Apri()
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbPrecedente.ItemClick
        Try
            If Not oCleVmai.ProssimaMail(False, lIdEmail) Then Exit Sub
            Apri()
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbNonLetta_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbNonLetta.ItemClick
        Try
            ' The visibility of lbNoLetta doubles as the current read state: visible means unread,
            ' so a click marks the message read ("S") and asks for a read receipt, while a hidden
            ' label marks it unread ("N").
            If lbNoLetta.Visible Then
                ' The label and related state change only when ImpostaLetta returns True, so a
                ' failed update leaves the display as it was.
                If oCleVmai.ImpostaLetta("S") Then
                    ChiediNotificaLettura()
                    lbNoLetta.Visible = False
                End If
            Else
                If oCleVmai.ImpostaLetta("N") Then
                    lbNoLetta.Visible = True
                    ' Marking unread also stops tmLetta and resets bLetta, the timer and flag kept
                    ' alongside the read state.
                    tmLetta.Stop()
                    bLetta = False
                End If
            End If
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbCancella.ItemClick
        ' Default trash folder name, used when the lookup below returns no rows.
        Dim strNomeCestino As String = oApp.Tr(Me, 129092542284843750,
                                               "Cestino")
        Dim dtCartelle As New DataTable
        Try
            ' Fills dtCartelle with the trash folder for the message's company code and mail
            ' server; when a row is found, its ed_cartella overrides the default name.
            If Not oCleVmai.GetEmaildirCestinoRk(NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("codditt")),
                                                 NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("em_mailserver")), dtCartelle) _
                Then Exit Sub
            If dtCartelle.Rows.Count > 0 Then
                strNomeCestino = NTSCStr(dtCartelle.Rows(0)("ed_cartella"))
            End If
            ' A message already in the trash folder is deleted for good with Cancella; any other
            ' message is moved there with SpostaNelCestino. Both confirmations default to No, and
            ' a False result from either call ends the handler without moving to another message.
            If NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("em_cartella")) = strNomeCestino Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129092547689062500,
                                               "Confermi di voler cancellare l'e-mail?")) =
                        System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                If Not oCleVmai.Cancella(NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("codditt")), lIdEmail,
                                          NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("em_mailserver")),
                                          dsVmai.Tables("EMAILS").Rows(0)) Then Exit Sub
            Else
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128928072421079180,
                                               "Confermi di voler spostare nel cestino l'e-mail?")) =
                       System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                If Not oCleVmai.SpostaNelCestino(NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("codditt")), strNomeCestino,
                                          NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("em_mailserver")),
                                          dsVmai.Tables("EMAILS").Rows(0)) Then Exit Sub
            End If

            ' After removal, the previous message is tried first and then the next one. Example:
            ' deleting the only message makes both calls return False, so the info panel, toolbar
            ' and e-mail panel are hidden and a notice is shown instead of calling Apri.
            If Not oCleVmai.ProssimaMail(False, lIdEmail) Then
                If Not oCleVmai.ProssimaMail(True, lIdEmail) Then
                    pnInfo.Visible = False
                    tlbMain.Visible = False
                    pnEmail.Visible = False
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128928092612420264,
                                               "Non sono presenti e-mail da visualizzare"))
                    Exit Sub
                End If
            End If
            Apri()
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs on every exit, including the early Exit Sub paths, emptying the folder rows.
            dtCartelle.Clear()
        End Try
    End Sub


    Public Overridable Sub tlbZoom_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbZoom.ItemClick
        Dim frmSEOF As FRMXXSEOF = Nothing
        Dim frmSEDO As FRMXXSEDO = Nothing
        Dim frmSESC As FRMXXSESC = Nothing
        Dim oCliePatb As New CLE__PATB
        ' The pickers get their own parameters; the viewer's oCallParams is left untouched.
        Dim oCallParams As CLE__CLDP

        Try

            ' The document pickers apply only while one of the document-reference fields has
            ' focus; otherwise the parent's standard zoom handles the key.
            If edEm_anno.Focused Or edEm_serie.Focused Or edEm_numord.Focused Or edEm_vers.Focused _
                    Or edEm_numrata.Focused Then

                ' The document type in cbEm_tipork selects the picker: "!" opens FRMXXSEOF, the
                ' listed letters use the ZOOMDOCUMENTI zoom, the second list opens FRMXXSEDO and
                ' "@" opens FRMXXSESC. Any other value does nothing.
                Select Case cbEm_tipork.SelectedValue
                    Case "!"
                        frmSEOF = NTSNewFormModal("FRMXXSEOF")
                        oCallParams = New CLE__CLDP
                        frmSEOF.Init(oMenu, oCallParams, NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("codditt")), Nothing)
                        frmSEOF.InitEntity(oCleVmai)
                        frmSEOF.ShowDialog()
                        ' bPar1 stays False unless the picker reports a selection, so closing the
                        ' picker without choosing leaves the fields untouched.
                        If Not oCallParams.bPar1 Then Exit Sub
                        ' Field mapping from FRMXXSEOF: strPar5 gives the year, strPar2 the
                        ' series, strPar3 the number and strPar4 the version.
                        edEm_anno.NTSTextDB = oCallParams.strPar5
                        edEm_serie.NTSTextDB = oCallParams.strPar2
                        edEm_numord.NTSTextDB = oCallParams.strPar3
                        edEm_vers.NTSTextDB = oCallParams.strPar4
                    Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z"
                        oCliePatb.nTipologia = 1
                        oCliePatb.strTipo = cbEm_tipork.SelectedValue
                        oCliePatb.strAlfpar = edEm_serie.Text
                        ' A year of "0" is replaced by Now.Year before filtering, so the zoom gets
                        ' a real year; any other text is converted as entered.
                        oCliePatb.nAnno =
                            NTSCInt(IIf(edEm_anno.Text = "0", Now.Year, edEm_anno.Text))
                        ' strIn is cleared before the zoom, so it is still empty afterwards only
                        ' when nothing was chosen.
                        oParent.NTSZOOM.strIn = ""
                        oParent.NTSZOOM.ZoomStrIn("ZOOMDOCUMENTI",
                                                  NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("codditt")), oCliePatb)
                        If oParent.NTSZOOM.strIn = "" Then Exit Sub

                        ' The year is written back using the same "0" to current-year rule, and
                        ' the series and number come from oCliePatb as filled by the zoom.
                        edEm_anno.NTSTextDB =
                            NTSCStr(IIf(edEm_anno.Text = "0", Now.Year, edEm_anno.Text))
                        edEm_serie.NTSTextDB = oCliePatb.strAlfpar
                        edEm_numord.NTSTextDB = oCliePatb.lNumpar.ToString
                    Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"
                        frmSEDO = NTSNewFormModal("FRMXXSEDO")
                        oCallParams = New CLE__CLDP
                        ' Unlike the other pickers, FRMXXSEDO is prefilled with the document type,
                        ' series and year (again "0" becomes Now.Year).
                        oCallParams.strPar1 = cbEm_tipork.SelectedValue.ToString
                        oCallParams.strPar2 = edEm_serie.Text
                        oCallParams.strPar3 =
                            NTSCStr(IIf(edEm_anno.Text = "0", Now.Year, edEm_anno.Text))
                        frmSEDO.Init(oMenu, oCallParams, NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("codditt")), Nothing)
                        frmSEDO.InitEntity(oCleVmai)
                        frmSEDO.ShowDialog()
                        If Not oCallParams.bPar1 Then Exit Sub
                        edEm_anno.NTSTextDB =
                            NTSCStr(IIf(edEm_anno.Text = "0", Now.Year, edEm_anno.Text))
                        edEm_serie.NTSTextDB = oCallParams.strPar2
                        ' From FRMXXSEDO, strPar2 gives the series and strPar4 the number.
                        edEm_numord.NTSTextDB = oCallParams.strPar4
                    Case "@"
                        frmSESC = NTSNewFormModal("FRMXXSESC")
                        oCallParams = New CLE__CLDP
                        frmSESC.Init(oMenu, oCallParams, NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("codditt")), Nothing)
                        frmSESC.InitEntity(oCleVmai)
                        frmSESC.ShowDialog()
                        If Not oCallParams.bPar1 Then Exit Sub
                        ' The "@" picker also fills the contract number and instalment, and its
                        ' mapping differs: strPar1 gives the contract, strPar5 the year, strPar2
                        ' the series, strPar3 the number and strPar4 the instalment.
                        edEm_numcontr.NTSTextDB = oCallParams.strPar1
                        edEm_anno.NTSTextDB = oCallParams.strPar5
                        edEm_serie.NTSTextDB = oCallParams.strPar2
                        edEm_numord.NTSTextDB = oCallParams.strPar3
                        edEm_numrata.NTSTextDB = oCallParams.strPar4
                End Select
            Else
                oParent.NTSCallStandardZoom()
            End If

        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Only the form created for the chosen branch is non-Nothing, so only that one is
            ' disposed, even after an exception or early exit.
            If Not frmSEOF Is Nothing Then frmSEOF.Dispose()
            frmSEOF = Nothing
            If Not frmSEDO Is Nothing Then frmSEDO.Dispose()
            frmSEDO = Nothing
            If Not frmSESC Is Nothing Then frmSESC.Dispose()
            frmSESC = Nothing
        End Try
    End Sub


    Public Overridable Sub tlbRipristina_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbRipristina.ItemClick
        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128928073715770546,
                                               "Ripristinare le modifiche apportate all l'e-mail?")) = _
                System.Windows.Forms.DialogResult.No Then Exit Sub
            ' RejectChanges rolls back every table in dsVmai to its last accepted values; clearing
            ' bHasChanges as well keeps the save handler from prompting for changes that no longer
            ' exist.
            dsVmai.RejectChanges()
            oCleVmai.bHasChanges = False
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbSalva.ItemClick
        Try
            ' Runs before the bHasChanges check, so the check sees the state after the last edited
            ' control has been validated.
            oParent.ValidaLastControl()
            If Not oCleVmai.bHasChanges Then Exit Sub
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128928073735926796,
                                               "Salvare le modifiche apportate all'e-mail?")) = _
                System.Windows.Forms.DialogResult.No Then Exit Sub
            ' The flag is cleared only on a successful save; after a failure it stays set, and the
            ' next save asks again.
            If oCleVmai.Salva Then oCleVmai.bHasChanges = False
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRispondi_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbRispondi.ItemClick
        Dim oCallParams As New CLE__CLDP
        Try
            ' The save handler may ask to save pending changes, but declining, or a failure caught
            ' inside it, does not stop the composition window from opening.
            tlbSalva_ItemClick(Me, Nothing)
            ' The five flags are set the same way for reply, reply-all, forward and new; only
            ' strParam and dPar1 tell the composition window which action to take.
            oCallParams.bPar1 = True
            oCallParams.bPar2 = True
            oCallParams.bPar3 = True
            oCallParams.bPar4 = True
            oCallParams.bPar5 = True
            ' "Rispondi" selects reply; dPar1 carries the source message id and strPar2 its mail
            ' server.
            oCallParams.strParam = "Rispondi"
            oCallParams.dPar1 = NTSCInt(dsVmai.Tables("EMAILS").Rows(0)("em_id"))
            oCallParams.strPar2 = NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("em_mailserver"))
            ' Opens FRMEMWMAI with the BNEMWMAI entity for the current company code (strDitta),
            ' passing oCallParams.
            oMenu.RunChild("SytaVan", "FRMEMWMAI", oApp.Tr(Me, 128909920758778180,
                                               "Composizione e-mail"), strDitta, "", "BNEMWMAI", oCallParams, "", False, True)
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRispondiTutti_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbRispondiTutti.ItemClick
        Dim oCallParams As New CLE__CLDP

        Try
            tlbSalva_ItemClick(Me, Nothing)
            oCallParams.bPar1 = True
            oCallParams.bPar2 = True
            oCallParams.bPar3 = True
            oCallParams.bPar4 = True
            oCallParams.bPar5 = True
            ' Same setup as reply, but "RispTutti" selects reply-to-all.
            oCallParams.strParam = "RispTutti"
            oCallParams.dPar1 = NTSCInt(dsVmai.Tables("EMAILS").Rows(0)("em_id"))
            oCallParams.strPar2 = NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("em_mailserver"))
            oMenu.RunChild("SytaVan", "FRMEMWMAI", oApp.Tr(Me, 128964621277497793,
                                               "Composizione e-mail"), strDitta, "", "BNEMWMAI", oCallParams, "", False, True)
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbInoltra_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbInoltra.ItemClick
        Dim oCallParams As New CLE__CLDP
        Try
            tlbSalva_ItemClick(Me, Nothing)
            oCallParams.bPar1 = True
            oCallParams.bPar2 = True
            oCallParams.bPar3 = True
            oCallParams.bPar4 = True
            oCallParams.bPar5 = True
            ' Same setup again, with "Inoltro" selecting forward.
            oCallParams.strParam = "Inoltro"
            oCallParams.dPar1 = NTSCInt(dsVmai.Tables("EMAILS").Rows(0)("em_id"))
            oCallParams.strPar2 = NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("em_mailserver"))
            oMenu.RunChild("SytaVan", "FRMEMWMAI", oApp.Tr(Me, 128964644245907528,
                                               "Composizione e-mail"), strDitta, "", "BNEMWMAI", oCallParams, "", False, True)
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbNuovo.ItemClick
        Dim oCallParams As New CLE__CLDP
        Try
            ' A new message skips the save step and sends no strParam or message id, only the mail
            ' server of the message being viewed.
            oCallParams.bPar1 = True
            oCallParams.bPar2 = True
            oCallParams.bPar3 = True
            oCallParams.bPar4 = True
            oCallParams.bPar5 = True

            oCallParams.strPar2 = NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("em_mailserver"))

            oMenu.RunChild("SytaVan", "FRMEMWMAI", oApp.Tr(Me, 128964644268720466,
                                              "Composizione e-mail"), strDitta, "", "BNEMWMAI", oCallParams, "", False, True)
        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
            tlbStampa.ItemClick
        Dim stampa As FRMXXPRIN = Nothing
        Dim oCallParams As CLE__CLDP
        Try

            ' Printing is skipped when the dataset, the EMAILS table or its first row is missing,
            ' so row 0 below always exists.
            If dsVmai Is Nothing Then Exit Sub
            If Not dsVmai.Tables.Contains("EMAILS") Then Exit Sub
            If dsVmai.Tables("EMAILS").Rows.Count = 0 Then Exit Sub

            stampa = NTSNewFormModal("FRMXXPRIN")
            oCallParams = New CLE__CLDP
            ' The print form receives the message id in dPar1 and the company code from the same
            ' row.
            oCallParams.dPar1 = NTSCInt(dsVmai.Tables("EMAILS").Rows(0)("em_id"))
            stampa.Init(oMenu, oCallParams, NTSCStr(dsVmai.Tables("EMAILS").Rows(0)("codditt")), Nothing)
            stampa.InitEntity(oCleVmai)
            stampa.ShowDialog()

        Catch ex As Exception
            Dim strerr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The print form is disposed on every exit path once it has been created.
            If Not stampa Is Nothing Then stampa.Dispose()
            stampa = Nothing
        End Try
    End Sub

#End Region

End Class
