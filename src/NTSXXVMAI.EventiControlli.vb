' Event handlers for an e-mail viewer form. The document-type combo chooses which key editors and
' labels of the linked document are shown and enabled. Company and series changes go to the entity
' and to the message row, the web browser shows the message text with Ctrl+C copying, recipient
' tags are laid out in pnFitt, and an encoding button strips the charset meta tag from the HTML.
' The methods share dsVmai (EMAILS row 0 and EMAILDES), oCleVmai, strDitta, lAltezza and the flags
' bSaltaEventi and bAllegatiCreati. Every method here catches its own exceptions and passes them
' to GestError, so none of them propagates an error to its caller.
Imports System.Data
Imports SytaVan.CLN__STD

Partial Public Class NTSXXVMAI
    Inherits SytaVan.NTSUserControl

#Region "Contratto - Offerta - Ordine"
    ''' <summary>
    ''' Sets the layout of the document-key area for the selected document type. Editor visibility
    ''' changes on every call, but Enabled flags change only while tlbMain is visible. The two
    ''' letter and symbol groups that follow run identical code: year, number and series are
    ''' editable, and the version is shown read-only. "!" also makes the version editable. "@" swaps
    ''' the version for contract and instalment and shows pnCS. "§" shows only the contract editor,
    ''' and "*" shows only codchia.
    ''' </summary>
    Public Overridable Sub cbEm_tipork_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbEm_tipork.SelectedValueChanged
        Dim strErrore As String
        Try
            Select Case cbEm_tipork.SelectedValue
                ' An empty selection is normalised to "-". When the dataset has tables, the same
                ' value is written to em_tipork of EMAILS row 0, so the combo and the data agree.
                Case ""
                    cbEm_tipork.SelectedValue = "-"
                    ' Tables.Count is checked so the write is skipped before dsVmai has been
                    ' filled.
                    If dsVmai.Tables.Count <> 0 Then
                        dsVmai.Tables("EMAILS").Rows(0).Item("em_tipork") = "-"
                    End If
                    Exit Sub
                Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z"
                    If tlbMain.Visible Then
                        edEm_anno.Enabled = True
                        edEm_numord.Enabled = True
                        edEm_serie.Enabled = True
                        edEm_vers.Enabled = False
                        edEm_codchia.Enabled = False
                        edEm_numcontr.Enabled = False
                        edEm_numrata.Enabled = False
                    End If
                    edEm_anno.Visible = True
                    edEm_numord.Visible = True
                    edEm_serie.Visible = True
                    edEm_vers.Visible = True
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = False
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = True
                    lbXx_numord.Visible = True
                    lbXx_serie.Visible = True
                    lbXx_vers.Visible = True
                    lbXx_descs.Visible = False
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = False
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = True

                    pnDocu.Visible = True
                    pnCS.Visible = False

                    ' Exactly one of numord, vers and numrata gets NTSForzaVisZoom, depending
                    ' on the document type: numord here, vers for "!", numrata for "@".
                    edEm_numord.NTSForzaVisZoom = True
                    edEm_vers.NTSForzaVisZoom = False
                    edEm_numrata.NTSForzaVisZoom = False

                    Exit Sub
                ' This branch sets exactly the same flags as the previous one.
                Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"
                    If tlbMain.Visible Then
                        edEm_anno.Enabled = True
                        edEm_numord.Enabled = True
                        edEm_serie.Enabled = True
                        edEm_vers.Enabled = False
                        edEm_codchia.Enabled = False
                        edEm_numcontr.Enabled = False
                        edEm_numrata.Enabled = False
                    End If
                    edEm_anno.Visible = True
                    edEm_numord.Visible = True
                    edEm_serie.Visible = True
                    edEm_vers.Visible = True
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = False
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = True
                    lbXx_numord.Visible = True
                    lbXx_serie.Visible = True
                    lbXx_vers.Visible = True
                    lbXx_descs.Visible = False
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = False
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = True

                    pnDocu.Visible = True
                    pnCS.Visible = False

                    edEm_numord.NTSForzaVisZoom = True
                    edEm_vers.NTSForzaVisZoom = False
                    edEm_numrata.NTSForzaVisZoom = False
                    Exit Sub
                ' Same layout as the letter types, except that the version editor is enabled as
                ' well, because a version is part of this document's key.
                Case "!" '*Versioni
                    If tlbMain.Visible Then
                        edEm_anno.Enabled = True
                        edEm_numord.Enabled = True
                        edEm_serie.Enabled = True
                        edEm_vers.Enabled = True
                        edEm_codchia.Enabled = False
                        edEm_numcontr.Enabled = False
                        edEm_numrata.Enabled = False
                    End If
                    edEm_anno.Visible = True
                    edEm_numord.Visible = True
                    edEm_serie.Visible = True
                    edEm_vers.Visible = True
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = False
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = True
                    lbXx_numord.Visible = True
                    lbXx_serie.Visible = True
                    lbXx_vers.Visible = True
                    lbXx_descs.Visible = False
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = False
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = True

                    pnDocu.Visible = True
                    pnCS.Visible = False

                    edEm_numord.NTSForzaVisZoom = False
                    edEm_vers.NTSForzaVisZoom = True
                    edEm_numrata.NTSForzaVisZoom = False

                    Exit Sub
                ' The version fields are hidden and replaced by the contract and instalment
                ' fields. pnCS is shown because this type uses the contract or account row.
                Case "@" '*Scadenze
                    If tlbMain.Visible Then
                        edEm_anno.Enabled = True
                        edEm_numord.Enabled = True
                        edEm_serie.Enabled = True
                        edEm_vers.Enabled = False
                        edEm_codchia.Enabled = False
                        edEm_numcontr.Enabled = True
                        edEm_numrata.Enabled = True
                    End If
                    edEm_anno.Visible = True
                    edEm_numord.Visible = True
                    edEm_serie.Visible = True
                    edEm_vers.Visible = False
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = True
                    edEm_numrata.Visible = True

                    lbXx_anno.Visible = True
                    lbXx_numord.Visible = True
                    lbXx_serie.Visible = True
                    lbXx_vers.Visible = False
                    lbXx_descs.Visible = False
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = True
                    lbXx_numrata.Visible = True
                    lbXx_offerta.Visible = True

                    pnDocu.Visible = True
                    pnCS.Visible = True

                    edEm_numord.NTSForzaVisZoom = False
                    edEm_vers.NTSForzaVisZoom = False
                    edEm_numrata.NTSForzaVisZoom = True

                    ' "@" and "§" share edEm_numcontr. Each of them resets its label and
                    ' parameters ("Conto" with NTSSetParamTabe and 4, "Contratto" with
                    ' NTSSetParam and "0"), so switching between the two types reconfigures the
                    ' same editor.
                    lbXx_numcontr.Text = oApp.Tr(Me, 129048511648856347, "Conto")
                    edEm_numcontr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129048511686357307, "Conto"), 4)

                    Exit Sub
                ' All key editors are disabled, but only pnCS and lbXx_numcontr have their
                ' visibility changed. Every other editor and label keeps the visibility left by
                ' the previously selected type.
                Case "-"
                    If tlbMain.Visible Then
                        edEm_vers.Enabled = False
                        edEm_anno.Enabled = False
                        edEm_numord.Enabled = False
                        edEm_serie.Enabled = False
                        edEm_codchia.Enabled = False
                        edEm_numcontr.Enabled = False
                        edEm_numrata.Enabled = False
                    End If
                    pnCS.Visible = False

                    lbXx_numcontr.Visible = True

                    edEm_numord.NTSForzaVisZoom = False
                    edEm_vers.NTSForzaVisZoom = False
                    edEm_numrata.NTSForzaVisZoom = False

                    Exit Sub
                ' Only the contract editor stays visible. The document fields and their labels are
                ' hidden and lbXx_descs is shown in their place.
                Case "§"
                    If tlbMain.Visible Then
                        edEm_vers.Enabled = False
                        edEm_anno.Enabled = False
                        edEm_numord.Enabled = False
                        edEm_serie.Enabled = False
                        edEm_codchia.Enabled = False
                        edEm_numcontr.Enabled = True
                        edEm_numrata.Enabled = False
                    End If
                    edEm_anno.Visible = False
                    edEm_numord.Visible = False
                    edEm_serie.Visible = False
                    edEm_vers.Visible = False
                    edEm_codchia.Visible = False
                    edEm_numcontr.Visible = True
                    edEm_numrata.Visible = False


                    lbXx_anno.Visible = False
                    lbXx_numord.Visible = False
                    lbXx_serie.Visible = False
                    lbXx_vers.Visible = False
                    lbXx_descs.Visible = True
                    lbXx_codchia.Visible = False
                    lbXx_numcontr.Visible = True
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = False

                    pnDocu.Visible = True
                    pnCS.Visible = True

                    lbXx_numcontr.Text = oApp.Tr(Me, 129048511666356795, "Contratto")
                    edEm_numcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129048511677607083, "Contratto"), "0")

                    Exit Sub
                ' Only the codchia editor and its label are shown, with lbXx_descs. Unlike the
                ' other branches, this one does not set NTSForzaVisZoom, so the three editors keep
                ' the zoom flags of the previous type.
                Case "*"
                    If tlbMain.Visible Then
                        edEm_vers.Enabled = False
                        edEm_anno.Enabled = False
                        edEm_numord.Enabled = False
                        edEm_serie.Enabled = False
                        edEm_codchia.Enabled = True
                        edEm_numcontr.Enabled = False
                        edEm_numrata.Enabled = False
                    End If
                    edEm_anno.Visible = False
                    edEm_numord.Visible = False
                    edEm_serie.Visible = False
                    edEm_vers.Visible = False
                    edEm_codchia.Visible = True
                    edEm_numcontr.Visible = False
                    edEm_numrata.Visible = False

                    lbXx_anno.Visible = False
                    lbXx_numord.Visible = False
                    lbXx_serie.Visible = False
                    lbXx_vers.Visible = False
                    lbXx_descs.Visible = True
                    lbXx_codchia.Visible = True
                    lbXx_numcontr.Visible = False
                    lbXx_numrata.Visible = False
                    lbXx_offerta.Visible = False

                    pnDocu.Visible = True
                    pnCS.Visible = True

            End Select

            If Not tlbMain.Visible Or bSaltaEventi Then
                Exit Sub
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub cbCodditt_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbCodditt.SelectedValueChanged
        Try
            ' The chosen company becomes the one the viewer, its form and its entity work in.
            strDitta = NTSCStr(cbCodditt.SelectedValue)
            oCleVmai.strDittaCorrente = strDitta
            oParent.DittaCorrente = strDitta
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edEm_serie_Validated(sender As Object, e As System.EventArgs) Handles edEm_serie.Validated
        Try
            If bSaltaEventi Then Exit Sub
            ' The validated series is written to the e-mail's row at once.
            edEm_serie.NTSTextDB = edEm_serie.Text
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub File_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Try
            ' An attachment shows the hand cursor: a double-click opens it, a right click offers its menu.
            CType(sender, Control).Cursor = Cursors.Hand
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Used as a one-shot delay: on the first tick the timer stops itself and sets bLetta, so later
    ''' ticks never happen until something restarts it.
    ''' </summary>
    Public Overridable Sub tmLetta_Tick(sender As Object, e As System.EventArgs) Handles tmLetta.Tick
        Try
            tmLetta.Stop()
            bLetta = True
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRMXXCOCO modally on the current e-mail: dPar1 carries lIdEmail, and the form gets the
    ''' same company and the same oCleVmai entity. The recipient tags are rebuilt only when the form
    ''' reports a save.
    ''' </summary>
    Public Overridable Sub cmdRiferimenti_Click(sender As Object, e As System.EventArgs) Handles cmdRiferimenti.Click
        Dim oFrm As FRMXXCOCO = Nothing
        Dim oParam As New CLE__CLDP
        Dim strErrore As String
        Try
            oFrm = NTSNewFormModal("FRMXXCOCO")
            oParam.dPar1 = lIdEmail
            ' Exit Sub inside the Try still runs the Finally block, so a form whose Init fails is
            ' disposed as well.
            If Not oFrm.Init(oMenu, oParam, strDitta, Nothing) Then Exit Sub
            oFrm.InitEntity(oCleVmai)
            oFrm.ShowDialog(Me)
            ' RicaricaFitt reads EMAILDES from dsVmai, so the refreshed tags show whatever the
            ' shared entity's data holds after the form closed.
            If oFrm.bSalvato Then
                RicaricaFitt()
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not (oFrm Is Nothing) Then
                oFrm.Dispose()
            End If
            oFrm = Nothing
        End Try
    End Sub

#End Region

#Region "Pannello Contenuto Email"

    Public Overridable Sub wbEmail_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbEmail.DocumentCompleted
        Try
            ' The encoding reload raises this again; the attachments are built once per e-mail
            ' that Apri loads.
            If bAllegatiCreati Then Exit Sub
            bAllegatiCreati = True
            ' lAltezza, the same row height RicaricaFitt uses for the recipient tags, is passed to
            ' CreaAllegati.
            CreaAllegati(lAltezza)
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the browser selection to the clipboard as plain text on Ctrl+C. It triggers only when
    ''' Alt and Shift are not also pressed.
    ''' </summary>
    Public Overridable Sub wbEmail_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles wbEmail.PreviewKeyDown
        Dim Selection As mshtml.IHTMLSelectionObject
        Dim Range As mshtml.IHTMLTxtRange
        Dim HTMLDoc2 As mshtml.IHTMLDocument2
        Dim strErrore As String
        Try
            If e.KeyCode = Keys.C And e.Control And Not e.Alt And Not e.Shift Then ' ctrl-c
                ' The MSHTML document is reached through DomDocument, because the managed
                ' HtmlDocument wrapper does not expose the text selection.
                HTMLDoc2 = wbEmail.Document.DomDocument 'HTMLDocument2
                Selection = HTMLDoc2.selection
                If Not Selection Is Nothing Then
                    ' createRange gives a text range over the current selection. Its text property
                    ' is its plain text without markup, and that is what goes to the clipboard.
                    Range = Selection.createRange  'HTMLTxtRange
                    If Not Range Is Nothing Then
                        Clipboard.SetText(Range.text)
                    End If
                End If
            End If
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Riferimenti"

    ''' <summary>
    ''' Rebuilds the recipient tags in pnFitt from EMAILDES. It disposes the old tags, shrinks
    ''' pnFitt back to one row of lAltezza and takes the same amount off pnInfoBus. It then calls
    ''' PosizionaFitt for each row, and PosizionaFitt grows both panels again as rows wrap. Returns
    ''' True when done, or False after GestError has reported an exception.
    ''' </summary>
    Public Overridable Function RicaricaFitt() As Boolean
        Dim nIndice As Integer
        Dim str As String = ""
        Dim lDim As Integer
        Dim lAlt As Integer
        Dim strErrore As String
        Dim drEmailDes As DataRow
        Try

            ' The loop bound is read once. Each Dispose takes the disposed control out of pnFitt,
            ' so index 0 is always the next remaining tag.
            For nIndice = 0 To pnFitt.Controls.Count - 1
                pnFitt.Controls(0).Dispose()
            Next nIndice
            pnFitt.Controls.Clear()
            ' The rows the previous tags added are taken off both panels, and lDim and lAlt start
            ' at zero, so placement restarts from the top-left corner of a one-row panel.
            pnInfoBus.Height -= pnFitt.Height - lAltezza
            pnFitt.Height = lAltezza
            ' lDim and lAlt are passed ByRef to every PosizionaFitt call, so each tag continues
            ' from where the previous one ended.
            For nIndice = 0 To dsVmai.Tables("EMAILDES").Rows.Count - 1
                drEmailDes = dsVmai.Tables("EMAILDES").Rows(nIndice)
                ' Only rows with emd_tipodes "B" get a tag. Rows of any other kind are skipped and
                ' take no space in the panel.
                If NTSCStr(drEmailDes.Item("emd_tipodes")) = "B" Then  'caso di indirizzo anagrafica
                    ' str is cleared before each row, so a row that gets no description cannot
                    ' show the text of the previous one.
                    str = ""
                    oCleVmai.DescrizioneIndEmail(NTSCInt(drEmailDes.Item("emd_contodest")), NTSCInt(drEmailDes.Item("emd_leaddest")), NTSCInt(drEmailDes.Item("emd_ogprogr")), NTSCStr(drEmailDes.Item("emd_opdest")), str)
                    ' The row height is lAltezza. The email argument is passed empty, and PosizionaFitt
                    ' does not read it.
                    PosizionaFitt("", str, lAltezza, lDim, lAlt, NTSCStr(drEmailDes.Item("emd_tipodest")), NTSCInt(drEmailDes.Item("emd_riga")))
                End If
            Next nIndice
            Return True
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Adds one recipient tag as a label and places it like flowing text. lDim is the x cursor and
    ''' lAlt the y cursor; both are ByRef and advance for the next call. Returns True, or False
    ''' after GestError reports an exception.
    ''' </summary>
    Public Overridable Function PosizionaFitt(ByVal strEmail As String, ByVal strDest As String, ByVal lAltezza As Integer, ByRef lDim As Integer, ByRef lAlt As Integer, ByVal strTipoDest As String, ByVal lRiga As Integer) As Boolean
        Dim lblDest As New NTSLabel
        Dim strErrore As String
        Try
            ' The label is added to pnFitt and made AutoSize before its text is set, so the Width
            ' read below is the width of the text just assigned.
            pnFitt.Controls.Add(lblDest)
            lblDest.AutoSize = True
            ' "I" gets a boxed white tag and "E" a boxed pale green tag, each followed by a space.
            ' "X" gets plain text ending in a semicolon. Any other type leaves the label's default
            ' text, border and colour.
            Select Case strTipoDest
                Case "I" 'Indirizzo
                    lblDest.Text = strDest & " "
                    lblDest.BorderStyle = BorderStyle.FixedSingle
                    lblDest.BackColor = Color.White
                Case "E" 'Email
                    lblDest.Text = strDest & " "
                    lblDest.BorderStyle = BorderStyle.FixedSingle
                    lblDest.BackColor = Color.PaleGreen
                Case "X" 'Strani
                    lblDest.Text = strDest & ";"
                    lblDest.BorderStyle = BorderStyle.None
                    lblDest.BackColor = Color.Transparent
            End Select
            ' The Tag holds the emd_riga passed in as lRiga, so the click handler can tell which
            ' recipient row was clicked.
            lblDest.Tag = lRiga
            ' Wraps when the tag would pass the right edge. Example: with pnFitt 300 wide, lDim
            ' 250 and a tag 80 wide, 330 > 300, so lDim goes to 0 and lAlt, pnFitt and pnInfoBus
            ' each grow by lAltezza. The tag then sits at x = 0 on the new row and lDim becomes
            ' 80. A tag wider than the whole panel still gets a row of its own and is clipped.
            If lDim + lblDest.Width > pnFitt.Width Then
                lDim = 0
                pnFitt.Height = pnFitt.Height + lAltezza
                lAlt = lAlt + lAltezza
                pnInfoBus.Height = pnInfoBus.Height + lAltezza
            End If
            ' The handler is attached to each new label, and RicaricaFitt disposes the labels on
            ' the next rebuild.
            AddHandler lblDest.MouseClick, AddressOf Riferimenti_MouseClick ' Identificare l'evento onclick
            lblDest.Left = lDim
            lblDest.Top = lAlt
            lDim = lDim + lblDest.Width
            Return True
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

#Region "Codifica"

    ''' <summary>
    ''' Removes the charset meta tag from the message HTML in two passes. Pass 0 rebuilds the HTML
    ''' through oCleVmai.CreaHtml and reloads the browser with it. Pass 1 removes the same tag from
    ''' em_testomsg in EMAILS row 0, so the stored text matches what is shown. The button is then
    ''' hidden, so the removal runs once per display.
    ''' </summary>
    Public Overridable Sub tlbEncoding_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEncoding.ItemClick
        Dim lPosFine As Integer
        Dim lPosIni As Integer
        Dim msTestoSP As System.IO.MemoryStream
        Dim strHtml As String = ""
        Dim strHtmlCpy As String
        Dim nCtrl As Integer
        Dim strErrore As String
        Try
            For nCtrl = 0 To 1
                If nCtrl = 0 Then
                    oCleVmai.CreaHtml(strHtml)
                Else
                    strHtml = NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_testomsg"))
                End If
                ' The search runs on a lower-case copy so "Text/HTML; Charset=" also matches. The
                ' positions found are then used to cut the original string, so the original casing
                ' is kept.
                strHtmlCpy = strHtml.ToLower
                If strHtml <> "" Then
                    ' cerca il tag Meta Content Type 
                    lPosIni = strHtmlCpy.IndexOf("text/html; charset=")
                    If lPosIni = -1 Then
                        lPosIni = strHtmlCpy.IndexOf("text/html;charset=")
                    End If
                    If lPosIni <> -1 Then
                        ' ricerca di all'indietro l'apertura dell'etichetta corrispondente
                        lPosIni = strHtmlCpy.Substring(0, lPosIni).LastIndexOf("<meta")
                        If lPosIni <> -1 Then
                            ' cerca fino alla chiusura
                            lPosFine = strHtmlCpy.IndexOf(">", lPosIni)
                            If lPosFine <> -1 Then
                                ' toglie l'etichetta di codifica
                                strHtml = strHtml.Substring(0, lPosIni) + strHtml.Substring(lPosFine + 1)
                                'carica su component
                                If nCtrl = 0 Then
                                    ' The text is written to bytes with Encoding.Default, the
                                    ' system's current code page. With the charset tag gone, the
                                    ' browser no longer follows the declared encoding when it
                                    ' decodes the stream.
                                    msTestoSP = New System.IO.MemoryStream(System.Text.Encoding.Default.GetBytes(strHtml.ToCharArray))
                                    If msTestoSP Is Nothing Then
                                        pnTutto.Visible = False
                                        Exit Sub
                                    Else
                                        ' Stop cancels any load still running before the new
                                        ' stream is assigned. Assigning DocumentStream starts a
                                        ' new load that ends in wbEmail_DocumentCompleted.
                                        wbEmail.Stop()
                                        wbEmail.DocumentStream = msTestoSP
                                    End If
                                Else
                                    ' Pass 1 changes the stored row only when the tag is found. If
                                    ' em_testomsg is empty or has no charset declaration, the row
                                    ' is left as it was.
                                    dsVmai.Tables("EMAILS").Rows(0).Item("em_testomsg") = strHtml
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' The button is hidden even when neither pass found a tag.
            tlbEncoding.Visible = False

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
