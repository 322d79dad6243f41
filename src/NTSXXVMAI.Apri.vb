' Loads the message identified by lIdEmail into the viewer and rebuilds every part of the screen
' that depends on it. Apri first closes the read interval of the message being left. It then
' fetches the HTML and the dataset through oCleVmai and streams the HTML into wbEmail. After
' binding the EMAILS row, it lays out the sender, recipient, priority, meeting and business-info
' areas. CreaACc is called from Apri only after the recipient panels have been emptied and their
' growth counters lAltA, lAltCc, lAltCcn, lAltAll and lAltFitt zeroed, because it fills those
' panels from the EMAILDES rows and adds to those same counters. bSaltaEventi stays True from the
' start of loading until the screen is complete, so change handlers fired by binding are skipped.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CL
Imports SytaVan.CLEXXVMAI

Partial Public Class NTSXXVMAI
    Inherits NTSUserControl


    Public Overridable Sub Apri()
        Const strDefault As String = ""

        Dim strData As String = strDefault
        Dim strMitt As String = strDefault
        Dim lMarkPosition As Integer = 0
        Dim lMarkPositionBody As Integer = 0

        Dim bSiAnteprima As Boolean
        Dim strAnteprimaLetta As String

        bSiAnteprima = False

        Try

            ' A background thread left over from an earlier load is aborted first; any exception
            ' from Abort is swallowed so the new load still goes ahead.
            If Not oThread Is Nothing Then
                Try
                    oThread.Abort()
                Catch ex As Exception

                End Try
            End If
            ' Navigation and the main panel are turned off while the message loads; the success
            ' path switches them back on near the end.
            pnTutto.Visible = False
            tlbPrecedente.Enabled = False
            tlbSuccessivo.Enabled = False
            bSaltaEventi = True
            tlbEncoding.Visible = True

            ' A fresh BindingSource is created for each message, so no binding state carries over
            ' from the previous one.
            dcVmai = New BindingSource()
            ' The read interval of the message being left ends here; the new one gets its own.
            tmLetta.Stop()
            ' This runs before oCleVmai.Apri replaces the current message, so the read receipt and
            ' the "S" flag go to the message being left, not to the new one.
            If bLetta Then
                ChiediNotificaLettura()
                oCleVmai.ImpostaLetta("S")
                bLetta = False
            End If

            ' When loading fails, the whole host form is closed if tlbEsci is visible; otherwise
            ' only the content panel stays hidden.
            If oCleVmai.Apri(lIdEmail, strData, dsVmai) = False Then
                If tlbEsci.Visible Then
                    Me.FindForm.Close()
                Else
                    pnTutto.Visible = False
                End If
                Exit Sub
            End If

            ' The string is converted to a character array, so the test is true if any one of
            ' these accented letters appears anywhere in the HTML.
            If strData.IndexOfAny("èàùìòé") > -1 Then
                'provo ad impostare encoding latin1
                lMarkPosition = strData.IndexOf("charset=utf-8", System.StringComparison.CurrentCultureIgnoreCase)
                ' The label is rewritten only when the utf-8 declaration sits before "<body>" and
                ' "<body>" exists. For example, charset at 40 and body at 120 passes; a missing
                ' body gives -1 and fails. Regex.Replace then rewrites every match,
                ' case-insensitively, not just the first.
                lMarkPositionBody = strData.IndexOf("<body>", System.StringComparison.CurrentCultureIgnoreCase)
                If lMarkPosition > -1 And lMarkPosition < lMarkPositionBody And lMarkPositionBody > -1 Then
                    strData = System.Text.RegularExpressions.Regex.Replace(strData, "charset=utf-8", "charset=ISO-8859-1", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                End If
            End If

            ' The bytes come from the system default ANSI code page, which is how the accented
            ' text can match a charset label of ISO-8859-1.
            Dim msData As New IO.MemoryStream(System.Text.Encoding.Default.GetBytes(strData.ToCharArray))

            If msData Is Nothing Then
                pnTutto.Visible = False
                Exit Sub
            End If

            If wbEmail Is Nothing Then
                Exit Sub
            End If
            wbEmail.Stop()
            bAllegatiCreati = False
            ' bAllegatiCreati is cleared before the new document starts loading, so any attachment
            ' work keyed on it runs again for this message.
            wbEmail.DocumentStream = msData

            dcVmai.DataSource = dsVmai.Tables("EMAILS")

            Bindcontrols()

            If Me.FindForm Is Nothing Then
                Return
            End If
            ' The form-level binding refresh needs the host form, so the rest of the layout is
            ' skipped when the control is not on a form.
            DirectCast(Me.FindForm, FRM__CHIL).NTSFormRefreshDataBinding(Me)

            ' Only row 0 of EMAILS is used. Sender codes I, E and X each set a border and colour;
            ' any other code leaves the label as the previous message styled it.
            Select Case NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_tipomitt"))
                Case "I"
                    lbEm_nomemitt.BorderStyle = BorderStyle.FixedSingle
                    lbEm_nomemitt.BackColor = Color.White
                Case "E"
                    lbEm_nomemitt.BorderStyle = BorderStyle.FixedSingle
                    lbEm_nomemitt.BackColor = Color.PaleGreen
                Case "X"
                    lbEm_nomemitt.BorderStyle = BorderStyle.None
                    lbEm_nomemitt.BackColor = Color.Transparent
            End Select

            lbEm_nomemitt.Tag = "-1"
            With dsVmai.Tables("EMAILS").Rows(0)
                ' strMitt starts empty. If it holds text after this call, that resolved
                ' description wins; otherwise the stored sender name is shown, and if that is also
                ' blank, the raw address.
                oCleVmai.DescrizioneIndEmail(NTSCInt(.Item("em_contomitt")), NTSCInt(.Item("em_leadmitt")), NTSCInt(.Item("em_ogprogr")), NTSCStr(.Item("em_opmitt")), strMitt)
            End With

            If strMitt.Trim <> "" Then
                lbEm_nomemitt.Text = strMitt
            Else
                lbEm_nomemitt.Text = NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_nomemitt"))
            End If
            If lbEm_nomemitt.Text.Trim = "" Then
                lbEm_nomemitt.Text = NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_mitt"))
            End If

            ' The tooltip always carries the raw sender address, whichever text the label ends up
            ' showing.
            ttLabel.SetToolTip(lbEm_nomemitt, NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_mitt")))

            lbNoLetta.Visible = False

            ' Disposing a child removes it from its parent, so the loop disposes index 0 once for
            ' each control counted at the start. lMarkPosition is reused here as the loop counter.
            For lMarkPosition = 0 To pnA.Controls.Count - 1
                pnA.Controls(0).Dispose()
            Next
            pnA.Controls.Clear()
            For lMarkPosition = 0 To pnCc.Controls.Count - 1
                pnCc.Controls(0).Dispose()
            Next
            pnCc.Controls.Clear()
            For lMarkPosition = 0 To pnCcn.Controls.Count - 1
                pnCcn.Controls(0).Dispose()
            Next
            pnCcn.Controls.Clear()
            For lMarkPosition = 0 To pnFitt.Controls.Count - 1
                pnFitt.Controls(0).Dispose()
            Next
            pnFitt.Controls.Clear()
            For lMarkPosition = 0 To pnAllegati.Controls.Count - 1
                pnAllegati.Controls(0).Dispose()
            Next
            pnAllegati.Controls.Clear()

            ' Each call passes the negated growth recorded for the previous message, so the
            ' controls below each panel move back up before the counters are zeroed and CreaACc
            ' grows the panels again.
            SpostaControlli(pnA.Top, 0 - lAltA)
            SpostaControlli(pnCc.Top, 0 - lAltCc)
            SpostaControlli(pnCcn.Top, 0 - lAltCcn)
            SpostaControlli(pnAllegati.Top + 3, 0 - lAltAll)

            pnA.Height = lAltezza
            pnCc.Height = lAltezza
            pnCcn.Height = lAltezza
            pnAllegati.Height = 20
            pnInfoBus.Height = 101
            pnFitt.Height = lAltezza
            lAltA = 0
            lAltCc = 0
            lAltCcn = 0
            lAltAll = 0
            lAltFitt = 0

            ' lAltezza is the single-row height used both for resetting the panels above and for
            ' placing each recipient entry.
            CreaACc(lAltezza)

            ' A priority below 3 is highlighted: for example, 1 or 2 gives a gold band and the
            ' priority label, while 3 or more gives black with no label.
            If CLN__STD.NTSCInt(dsVmai.Tables("EMAILS").Rows(0).Item("em_prior")) < 3 Then
                lbSfondo.BackColor = Color.Gold
                lbPrior.Visible = True
            Else
                lbSfondo.BackColor = Color.Black
                lbPrior.Visible = False
            End If

            ' Meeting replies (I, A, R) show the event panel and lock every link field; A shows
            ' the confirmation label, R the refusal label. Case Else gives back the fields that
            ' the viewer's mode and the document type enable.
            Select Case CLN__STD.NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_meeting"))

                Case "I"
                    pnEvento.Visible = True
                    lbSiConferma.Visible = False
                    lbNoConferma.Visible = False

                    edEm_codcrac.Enabled = False
                    cbEm_tipork.Enabled = False
                    edEm_codoppo.Enabled = False
                    edEm_vers.Enabled = False
                    edEm_anno.Enabled = False
                    edEm_numord.Enabled = False
                    edEm_serie.Enabled = False
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = False
                    edEm_numrata.Enabled = False

                Case "A"
                    pnEvento.Visible = True
                    lbSiConferma.Visible = True
                    lbNoConferma.Visible = False

                    edEm_codcrac.Enabled = False
                    cbEm_tipork.Enabled = False
                    edEm_codoppo.Enabled = False
                    edEm_vers.Enabled = False
                    edEm_anno.Enabled = False
                    edEm_numord.Enabled = False
                    edEm_serie.Enabled = False
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = False
                    edEm_numrata.Enabled = False

                Case "R"
                    pnEvento.Visible = True
                    lbSiConferma.Visible = False
                    lbNoConferma.Visible = True

                    edEm_codcrac.Enabled = False
                    cbEm_tipork.Enabled = False
                    edEm_codoppo.Enabled = False
                    edEm_vers.Enabled = False
                    edEm_anno.Enabled = False
                    edEm_numord.Enabled = False
                    edEm_serie.Enabled = False
                    edEm_codchia.Enabled = False
                    edEm_numcontr.Enabled = False
                    edEm_numrata.Enabled = False

                Case Else
                    pnEvento.Visible = False
                    lbSiConferma.Visible = False
                    lbNoConferma.Visible = False
                    ' Link fields are re-enabled only when bPar1 is set and strPar2 is not "S".
                    ' The tipork handler is then called by hand so that the fields depending on
                    ' the document type follow the bound value.
                    If oCallParams.bPar1 And oCallParams.strPar2 <> "S" Then
                        edEm_codcrac.Enabled = True
                        cbEm_tipork.Enabled = True
                        edEm_codoppo.Enabled = True
                        cbEm_tipork_SelectedValueChanged(cbEm_tipork, Nothing)
                    End If

            End Select

            lbEm_nomemitt.Location = ptMittLocation

            ' The reply-to address is shown only when it is non-blank and differs from the sender
            ' address. The chain is laid out left to right: for example, sender at X 10 with width
            ' 100 puts lbPerContoDi at 110, and with that label 60 wide, the reply-to starts at
            ' 170.
            If CLN__STD.NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_indrisp")).Trim <> "" And _
                CLN__STD.NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_indrisp")).Trim <> CLN__STD.NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_mitt")).Trim Then
                lbEm_indrisp.Visible = True
                lbPerContoDi.Visible = True

                lbEm_nomemitt.Location = ptMittLocation
                lbPerContoDi.Location = New Point(ptMittLocation.X + lbEm_nomemitt.Width, ptMittLocation.Y)
                lbEm_indrisp.Location = ptMittLocation
                lbEm_indrisp.Left = lbEm_indrisp.Left + (lbEm_nomemitt.Width + lbPerContoDi.Width)
            Else
                lbEm_indrisp.Visible = False
                lbPerContoDi.Visible = False
            End If

            ' All business-info rows go back to their baseline tops and the panel to its baseline
            ' height first, because the collapsing below subtracts 22 per hidden row; without this
            ' reset, the offsets would build up from one message to the next.
            pnInfoBus.Height = lHInfoBus
            lbOppo.Top = lTopOppo
            lbXx_codoppo.Top = lTopOppo
            edEm_codoppo.Top = lTopOppo
            lbCampagna.Top = lTopOppo
            lbXx_codcamp.Top = lTopOppo
            edEm_codcamp.Top = lTopOppo
            lbAttivita.Top = lTopAtt
            lbXx_attivita.Top = lTopAtt
            edEm_codcrac.Top = lTopAtt
            cbEm_tipork.Visible = True
            pnTipo.Visible = True
            cbCodditt.Visible = True
            lbDitta.Visible = True

            ' These fields are only made visible when the bitmask for strDitta has the 32 bit set;
            ' otherwise their visibility is left unchanged.
            If (oMenu.ModuliExtDittaDitt(strDitta) And 32) <> 0 Then
                edEm_codcrac.Visible = True
                lbXx_attivita.Visible = True
                lbAttivita.Visible = True
                edEm_codoppo.Visible = True
                lbXx_codoppo.Visible = True
                lbOppo.Visible = True
                edEm_codcamp.Visible = True
                lbXx_codcamp.Visible = True
                lbCampagna.Visible = True
            End If

            pnFitt.Visible = True
            cmdRiferimenti.Visible = True
            pnInfoBus.Visible = True

            If Not oCallParams.bPar1 Then
                ' These are the same 'B' rows that CreaACc places in pnFitt.
                Dim drBusin() As DataRow = dsVmai.Tables("EMAILDES").Select("emd_tipodes = 'B'")
                ' When nothing is linked and there are no 'B' rows, the whole business-info panel
                ' is hidden. Otherwise each empty row is hidden and 22 is taken from the panel
                ' height. For example, with type "-" and activity "0", the opportunity row moves
                ' up 44 and the panel shrinks by 44.
                If cbEm_tipork.SelectedValue = "-" And _
                   NTSCInt(edEm_codcrac.Text) = 0 And _
                   NTSCInt(edEm_codoppo.Text) = 0 And _
                   NTSCInt(edEm_codcamp.Text) = 0 And _
                   drBusin.Length = 0 Then
                    pnInfoBus.Visible = False
                Else
                    If cbEm_tipork.SelectedValue = "-" Then
                        cbEm_tipork.Visible = False
                        pnTipo.Visible = False
                        cbCodditt.Visible = False
                        lbDitta.Visible = False
                        lbAttivita.Top -= 22
                        lbXx_attivita.Top -= 22
                        edEm_codcrac.Top -= 22
                        lbOppo.Top -= 22
                        lbXx_codoppo.Top -= 22
                        edEm_codoppo.Top -= 22
                        lbCampagna.Top -= 22
                        lbXx_codcamp.Top -= 22
                        edEm_codcamp.Top -= 22
                        pnInfoBus.Height -= 22
                    End If
                    If edEm_codcrac.Text = "0" Then
                        edEm_codcrac.Visible = False
                        lbXx_attivita.Visible = False
                        lbAttivita.Visible = False
                        lbOppo.Top -= 22
                        lbXx_codoppo.Top -= 22
                        edEm_codoppo.Top -= 22
                        lbCampagna.Top -= 22
                        lbXx_codcamp.Top -= 22
                        edEm_codcamp.Top -= 22
                        pnInfoBus.Height -= 22
                    End If
                    ' The opportunity and campaign rows share one line, so they are hidden
                    ' together, and only when both are empty.
                    If edEm_codoppo.Text = "0" AndAlso NTSCInt(edEm_codcamp.Text) = 0 Then
                        edEm_codoppo.Visible = False
                        lbXx_codoppo.Visible = False
                        lbOppo.Visible = False
                        edEm_codcamp.Visible = False
                        lbXx_codcamp.Visible = False
                        lbCampagna.Visible = False
                        pnInfoBus.Height -= 22
                    End If
                    ' With no 'B' rows, the references row is removed; with some, the button stays
                    ' visible but disabled.
                    If drBusin.Length = 0 Then
                        pnFitt.Visible = False
                        cmdRiferimenti.Visible = False
                        pnInfoBus.Height -= 22
                    Else
                        cmdRiferimenti.Enabled = False
                    End If
                End If

            End If

            '30/03/2021 #37122
            strAnteprimaLetta = oMenu.GetSettingBus("BSXXCMAI", "OPZIONIUT", ".", "DefaultAnteprimaLetta", " ", " ", " ")
            ' A single space means the per-user option is not set, so the general option is read
            ' instead; its default "-1" converts to True.
            If strAnteprimaLetta = " " Then
                bSiAnteprima = oMenu.GetSettingBus("BSXXCMAI", "OPZIONI", ".", "DefaultAnteprimaLetta", "-1", " ", "-1")
            Else
                ' The stored text is converted to Boolean, so a numeric "0" gives False and any
                ' other number gives True.
                bSiAnteprima = strAnteprimaLetta
            End If

            ' The read timer starts only for an unread message ("N"), and only in preview mode or
            ' when the option asks for it; the block near the top then finishes the read marking
            ' when the next message is opened.
            If oCallParams.bPar2 OrElse bSiAnteprima = True Then
                If NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_letta")) = "N" Then
                    tmLetta.Start()
                End If

            End If
            tlbPrecedente.Enabled = True
            tlbSuccessivo.Enabled = True
            pnTutto.Visible = True

            ' Events are re-enabled before the company handler is called by hand, so that handler
            ' really runs. bHasChanges is cleared so the values just bound do not count as user
            ' edits.
            bSaltaEventi = False
            oCleVmai.bHasChanges = False
            cbCodditt_SelectedValueChanged(cbCodditt, Nothing)

            AbilitaDisabilitaCambioDitta()


        Catch ex As Exception
            ' Any exception in the load is passed to GestError together with the application's
            ' error log settings.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the To, Cc, Bcc and 'B' panels from EMAILDES. The layout first assumes a Bcc row and
    ''' shifts up 22 afterwards if none was found: for example, lbCcn at 50 puts the subject at 72
    ''' and pnAllegati at 92, and without Bcc these become 50 and 70. It returns True on success;
    ''' after an exception it reaches End Function and returns the default False.
    ''' </summary>
    Public Overridable Function CreaACc(ByRef lAltezza As Integer) As Boolean
        Dim lCnt_A As Integer
        Dim lCnt_Cc As Integer
        Dim lCnt_Ccn As Integer
        Dim lCnt_Fitt As Integer

        Dim bCcnPresente As Boolean
        Dim strStato As String
        Dim strEmail As String
        Dim strNome As String
        Dim lCnt As Integer

        bCcnPresente = False
        Try
            lbCcn.Visible = True
            pnCcn.Visible = True
            lbXx_oggetto.Top = lbCcn.Top + 22
            lbEm_oggetto.Top = lbCcn.Top + 22
            lbAllegati.Top = lbXx_oggetto.Top + 22
            pnAllegati.Top = lbXx_oggetto.Top + 20
            pnInfo.Height = pnAllegati.Top + 22

            ' For each recipient, the name comes from the resolved description, then emd_nomedest,
            ' then the address itself. A row whose name and address are both blank is skipped,
            ' except a 'B' row, which is always placed.
            For lCnt = 0 To dsVmai.Tables("EMAILDES").Rows.Count - 1
                With dsVmai.Tables("EMAILDES").Rows(lCnt)
                    strEmail = NTSCStr(.Item("emd_dest"))
                    strStato = NTSCStr(.Item("emd_tipodes"))
                    strNome = ""
                    oCleVmai.DescrizioneIndEmail(NTSCStr(.Item("codditt")), NTSCInt(.Item("emd_contodest")), NTSCInt(.Item("emd_leaddest")), NTSCInt(.Item("emd_ogprogr")), NTSCStr(.Item("emd_opdest")), strNome)
                    If strNome = "" Then
                        strNome = NTSCStr(.Item("emd_nomedest"))
                    End If
                    If strNome.Trim = "" Then
                        strNome = strEmail
                    End If
                    If strNome.Trim = "" And strEmail.Trim = "" And strStato <> "B" Then
                        Continue For
                    End If
                    ' Each panel has its own entry counter and growth accumulator, passed along
                    ' with the row number and destination type; a tipodes other than T, C, D or B
                    ' places nothing.
                    Select Case NTSCStr(.Item("emd_tipodes"))
                        Case "T"
                            PosizionaACc(pnA, strEmail, strNome, lAltezza, lCnt_A, lAltA, NTSCStr(.Item("emd_tipodest")), NTSCInt(.Item("emd_riga")))
                        Case "C"
                            PosizionaACc(pnCc, strEmail, strNome, lAltezza, lCnt_Cc, lAltCc, NTSCStr(.Item("emd_tipodest")), NTSCInt(.Item("emd_riga")))
                        Case "D"
                            PosizionaACc(pnCcn, strEmail, strNome, lAltezza, lCnt_Ccn, lAltCcn, NTSCStr(.Item("emd_tipodest")), NTSCInt(.Item("emd_riga")))
                            bCcnPresente = True
                        Case "B"
                            PosizionaACc(pnFitt, strEmail, strNome, lAltezza, lCnt_Fitt, lAltFitt, NTSCStr(.Item("emd_tipodest")), NTSCInt(.Item("emd_riga")))
                    End Select
                End With
            Next

            ' Only a 'D' row sets bCcnPresente, so a message with no blind copies collapses the
            ' Bcc line and everything laid out under it.
            If bCcnPresente = False Then
                lbCcn.Visible = False
                pnCcn.Visible = False
                lbXx_oggetto.Top -= 22
                lbEm_oggetto.Top -= 22
                lbAllegati.Top -= 22
                pnAllegati.Top -= 22
                pnInfo.Height -= 22
            End If

            ' Drops one trailing character from the last entry in pnA, and below in pnCc and
            ' pnCcn; pnFitt is left as built.
            If pnA.Controls.Count - 1 > -1 Then
                pnA.Controls(pnA.Controls.Count - 1).Text = pnA.Controls(pnA.Controls.Count - 1).Text.Substring(0, pnA.Controls(pnA.Controls.Count - 1).Text.Length - 1)

            End If

            If pnCc.Controls.Count - 1 > -1 Then
                pnCc.Controls(pnCc.Controls.Count - 1).Text = pnCc.Controls(pnCc.Controls.Count - 1).Text.Substring(0, pnCc.Controls(pnCc.Controls.Count - 1).Text.Length - 1)
            End If

            If pnCcn.Controls.Count - 1 > -1 Then
                pnCcn.Controls(pnCcn.Controls.Count - 1).Text = pnCcn.Controls(pnCcn.Controls.Count - 1).Text.Substring(0, pnCcn.Controls(pnCcn.Controls.Count - 1).Text.Length - 1)
            End If

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

End Class
