' Handles the context menu and toolbar actions of a control that shows a single e-mail: the
' attachment held in strFilePath, the contacts shown as labels, the linked account or lead, read
' receipts and confirmation replies. A right-click on a reference label stores that label's Tag in
' lContatto and opens the references popup; the menu items that follow all act on that stored
' contact, so the click must come first. The current e-mail is always row 0 of the EMAILS table in
' dsVmai, and calls to oCleVmai carry its company code and em_id. Every handler sends exceptions
' to GestError instead of letting them escape.
Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils.Win.Hook
Imports Microsoft
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLN__STD

Partial Public Class NTSXXVMAI
    Inherits NTSUserControl

    Public WithEvents SolnonexBarManager1 As NTSBarManager

#Region "Definizioni"

    ''' <summary>
    ''' Exposes the submenu of mnuPopRiferimenti; the setter also takes the bar manager of the
    ''' assigned submenu, so the popup draws with the same manager, and clears it when Nothing is
    ''' assigned.
    ''' </summary>
    Public Property NTSMenuContextRiferimenti() As NTSBarSubItem
        Get
            Return mnuPopRiferimenti.NTSSubMenuItem
        End Get
        Set(ByVal Value As NTSBarSubItem)
            mnuPopRiferimenti.NTSSubMenuItem = Value
            If Not Value Is Nothing Then
                mnuPopRiferimenti.Manager = Value.Manager
            Else
                mnuPopRiferimenti.Manager = Nothing
            End If
            ' A default name is given only when none is set, so a name assigned earlier is kept.
            If mnuPopRiferimenti.Name = "" Then
                mnuPopRiferimenti.Name = "NTSContextMenuRiferimenti"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens the popup at the mouse position in screen coordinates; does nothing when the popup
    ''' does not exist.
    ''' </summary>
    Public Sub NTSShowContextMenuRiferimenti()
        If Not mnuPopRiferimenti Is Nothing Then mnuPopRiferimenti.ShowPopup(Cursor.Position)
    End Sub

#End Region

#Region "Eventi"

    ''' <summary>
    ''' Shared right-click handler for the reference labels. The label's Tag holds the contact id,
    ''' kept in lContatto for the menu items; for any other sender the previous lContatto stays in
    ''' place.
    ''' </summary>
    Public Overridable Sub Riferimenti_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The match is on the exact type name, so a class derived from NTSLabel under
                ' another name does not update lContatto.
                If sender.GetType.Name = "NTSLabel" Then
                    lContatto = NTSCInt(CType(sender, NTSLabel).Tag)
                End If
                NTSShowContextMenuRiferimenti()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Hides any visible hint first, then shows the hint of the highlighted item only if it has
    ''' text, so moving off an item or onto one without a hint leaves no old tooltip on screen.
    ''' </summary>
    Public Overridable Sub SolnonexBarManager1_HighlightedLinkChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.HighlightedLinkChangedEventArgs) Handles NtsBarManager1.HighlightedLinkChanged
        Try
            NtsBarManager1.GetToolTipController.HideHint()

            If Not e.Link Is Nothing Then
                If e.Link.Item.Hint.Length > 0 Then
                    NtsBarManager1.GetToolTipController.ShowHint(e.Link.Item.Hint)
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApriFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriFile.ItemClick
        Try
            ' Opens the attachment at strFilePath through oCleVmai.
            oCleVmai.AvviaFile(strFilePath)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves a copy of the attachment at strFilePath to a place the user picks.
    ''' </summary>
    Public Overridable Sub tlbSalvaFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaFile.ItemClick
        Dim paths() As String
        Try
            ' Splitting on both separators leaves the file name in the last element, e.g.
            ' "C:\tmp/report.pdf" gives "report.pdf".
            paths = strFilePath.Split(New [Char]() {"\"c, "/"c})
            sfdAllegato = New NTSSaveFileDialog

            sfdAllegato.FileName = paths(paths.Length - 1)
            ' Tag keeps the proposed name so the check after the dialog can tell whether the user
            ' picked anything.
            sfdAllegato.Tag = sfdAllegato.FileName

            ' The extension is the text after the last dot: "report.v2.pdf" gives "pdf"; a name
            ' with no dot gets no default extension.
            Dim path() As String = sfdAllegato.FileName.Split(New Char() {"."c})

            ' The dialog's own checks are off; replacing a file is asked below with a translated
            ' message instead.
            sfdAllegato.CheckFileExists = False
            sfdAllegato.OverwritePrompt = False
            sfdAllegato.CheckPathExists = False

            If path.Length > 1 Then
                sfdAllegato.DefaultExt = path(path.Length - 1)
                sfdAllegato.AddExtension = True
            End If

            sfdAllegato.oMenu = oMenu
            sfdAllegato.ShowDialog()

            '-- Se il nome è rimasto lo stesso significa che l'utente ha cliccato su annulla e dunque esco...
            If sfdAllegato.Tag.ToString() = sfdAllegato.FileName Then Exit Sub

            ' Asks before replacing an existing file, with No as the default answer.
            If IO.File.Exists(sfdAllegato.FileName) Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128915403361802230, "Esiste già un file con questo nome." & vbCrLf & "Sostituirlo?")) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' The success message appears only when CopiaAllegato returns True.
            If oCleVmai.CopiaAllegato(strFilePath, sfdAllegato.FileName) Then oApp.MsgBoxInfo(oApp.Tr(Me, 128915405868074624, "File copiato correttamente"))
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the modal contact editor for the current e-mail (dPar1) and the contact picked by
    ''' right-click (dPar2).
    ''' </summary>
    Public Overridable Sub tlbModificaContatto_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbModificaContatto.ItemClick
        Dim oFrm As FRMXXMOCO = Nothing
        Dim oParam As New CLE__CLDP

        Try
            oParam.dPar1 = lIdEmail
            oParam.dPar2 = lContatto

            oFrm = CType(NTSNewFormModal("FRMXXMOCO"), FRMXXMOCO)
            ' If Init fails the method leaves, and the Finally block still disposes the form.
            If oFrm.Init(oMenu, oParam, strDitta, Nothing) = False Then
                Exit Sub
            End If
            oFrm.InitEntity(oCleVmai)
            oFrm.ShowDialog(Me)
            ' Reloads the e-mail through Apri only when the editor reports a save, so shown
            ' contact data matches what was stored.
            If oFrm.bSalvato = True Then
                Apri()
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFrm Is Nothing Then oFrm.Dispose()
            oFrm = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbInviaAContatto_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInviaAContatto.ItemClick
        Try
            ApriInvioEmail()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer/supplier registry on the account linked to the selected contact.
    ''' </summary>
    Public Overridable Sub tlbApriConto_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriConto.ItemClick
        Dim dtbRisultato As New DataTable
        Dim strChiamata As String
        Dim lCodConto As Integer

        Try
            ' After a successful lookup lCodConto holds the linked account; 0 means the contact
            ' has no account, which gets an error message instead.
            If oCleVmai.TrovaContoDaContatto(lContatto, lCodConto) Then
                If lCodConto <> 0 Then
                    ' ValCodiceDb checks the code against ANAGRA and fills dtbRisultato; when it
                    ' fails the method leaves before Rows(0) is read.
                    If oMenu.ValCodiceDb(NTSCStr(lCodConto), oCleVmai.strDittaCorrente, "ANAGRA", "N", "", dtbRisultato, "", "", "") = False Then
                        Exit Sub
                    End If

                    ' The call string is "APRI;<an_tipo>;<code>", e.g. account 1001 gives "APRI;"
                    ' plus the account type plus ";1001".
                    strChiamata = "APRI;" & NTSCStr(dtbRisultato.Rows(0)("an_tipo")) & ";" & lCodConto
                    oMenu.RunChild("BS__CLIE", "CLS__CLIE", oApp.Tr(Me, 129131227961182727, "Anagrafica clienti\fornitori"), oCleVmai.strDittaCorrente, "", "BN__CLIE", Nothing, strChiamata, True, True)
                Else
                    oApp.MsgBoxErr(oApp.Tr(Me, 129131232022015955, "Il contatto non è collegato a nessun conto"))
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lead registry on the lead linked to the selected contact; lead 57 gives the call
    ''' string "APRI;57", and 0 means no linked lead.
    ''' </summary>
    Public Overridable Sub tlbApriLead_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriLead.ItemClick
        Dim strChiamata As String
        Dim lCodLead As Integer

        Try
            If oCleVmai.TrovaLeadDaContatto(lContatto, lCodLead) Then
                If lCodLead <> 0 Then
                    strChiamata = "APRI;" & lCodLead
                    oMenu.RunChild("SytaVan", "FRMCRLEAD", oApp.Tr(Me, 129131227971026603, "Anagrafica Lead"), oCleVmai.strDittaCorrente, "", "BNCRLEAD", Nothing, strChiamata, True, True)
                Else
                    oApp.MsgBoxErr(oApp.Tr(Me, 129131232319051007, "Il contatto non è collegato a nessun lead"))
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected contact from the current e-mail's references, then removes its label
    ''' from pnFitt and closes the gap it leaves.
    ''' </summary>
    Public Overridable Sub tlbRimuovi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRimuovi.ItemClick
        Dim i As Integer
        Dim lTopReference, lLeftReference As Integer
        Dim lWidthRiferimento As Integer
        Try
            ' The stored reference is removed first; if that fails, the panel stays as it is.
            If oCleVmai.RimuoviRiferimento(NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("codditt")), NTSCInt(dsVmai.Tables("EMAILS").Rows(0).Item("em_id")), lContatto) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129090836332559687, "Cancellazione del riferimento non riuscita"))
                Exit Sub
            End If

            ' Only the first label whose Tag matches is removed; its width and position are kept
            ' to shift its neighbours.
            For i = 0 To pnFitt.Controls.Count - 1
                If NTSCInt(pnFitt.Controls(i).Tag) = lContatto Then
                    lWidthRiferimento += pnFitt.Controls(i).Width
                    lTopReference = pnFitt.Controls(i).Top
                    lLeftReference = pnFitt.Controls(i).Left
                    pnFitt.Controls.Remove(pnFitt.Controls(i))
                    Exit For
                End If
            Next

            ' Labels on the same row (Top in the range from lTopReference minus 5, exclusive, to
            ' lTopReference) and to the right of the removed one move left by its width. Example:
            ' removed label at Left 100, width 80; a label at Left 200 moves to 120. With no match
            ' the width is 0 and nothing moves.
            For n As Integer = 0 To pnFitt.Controls.Count - 1
                If pnFitt.Controls(n).Top <= lTopReference And pnFitt.Controls(n).Top > lTopReference - 5 And pnFitt.Controls(n).Left > lLeftReference Then
                    pnFitt.Controls(n).Left -= lWidthRiferimento
                End If
            Next
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region "Metodi"

    ''' <summary>
    ''' Opens the e-mail composer addressed to the selected contact, passing in strPar3 the tooltip
    ''' text of that contact's label.
    ''' </summary>
    Public Overridable Function ApriInvioEmail() As Boolean
        Dim oParam As New CLE__CLDP

        Dim bContFind As Boolean = False
        Dim lIndice As Integer


        Try
            ' lContatto -1 stands for the sender, whose label is lbEm_nomemitt.
            If lContatto = -1 Then
                oParam.strPar3 = ttLabel.GetToolTip(lbEm_nomemitt)
            Else
                ' A match in pnA does not stop the search, so a match in pnCc replaces it; pnCcn
                ' is searched only when pnCc had no match.
                For lIndice = 0 To Me.pnA.Controls.Count - 1
                    If NTSCInt(Me.pnA.Controls(lIndice).Tag) = lContatto Then
                        oParam.strPar3 = ttLabel.GetToolTip(Me.pnA.Controls(lIndice))
                        Exit For
                    End If
                Next
                For lIndice = 0 To Me.pnCc.Controls.Count - 1
                    If NTSCInt(Me.pnCc.Controls(lIndice).Tag) = lContatto Then
                        oParam.strPar3 = ttLabel.GetToolTip(Me.pnCc.Controls(lIndice))
                        bContFind = True
                        Exit For
                    End If
                Next
                If Not bContFind Then
                    For lIndice = 0 To Me.pnCcn.Controls.Count - 1
                        If NTSCInt(Me.pnCcn.Controls(lIndice).Tag) = lContatto Then
                            oParam.strPar3 = ttLabel.GetToolTip(Me.pnCcn.Controls(lIndice))
                            Exit For
                        End If
                    Next
                End If
            End If

            '-- Imposto che devono essere caricati tutti i destinatari in contatto...
            oParam.bPar1 = True '-- Caricamento A...
            oParam.bPar2 = True '-- Caricamento CC...
            oParam.bPar3 = True '-- Caricamento FITT...
            oParam.bPar4 = True '-- Caricamento firma...
            oParam.bPar5 = True
            oMenu.RunChild("SytaVan", "FRMEMWMAI", oApp.Tr(Me, 128964644197937857, "Composizione e-mail"), strDitta, "", "BNEMWMAI", oParam, "", False, True)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Handles a read receipt asked for by the sender of the current e-mail: it sends the receipt,
    ''' drops the request or leaves it pending, depending on the answer.
    ''' </summary>
    Public Overridable Sub ChiediNotificaLettura()
        Dim dtbTemp As New DataTable
        Dim dgResult As DialogResult
        Try
            ' bNoRichiestaLettura turns the whole check off.
            If bNoRichiestaLettura Then Exit Sub
            '-- Se non c'è una riga corrente esco...
            If dsVmai.Tables("EMAILS").Rows.Count = 0 Then Exit Sub

            ' An empty em_richric on the loaded row means no receipt was requested.
            If NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_richric")).Trim = "" Then Exit Sub

            '-- Verifico se è stata già spedita mail di risposta, nel caso salto...
            If Not oCleVmai.VerificaNotificaLettura(NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("codditt")), NTSCInt(dsVmai.Tables("EMAILS").Rows(0).Item("em_id")), dtbTemp) Then Exit Sub

            If dtbTemp.Rows.Count = 0 Then Exit Sub

            ' If the stored request is already empty, the answer is taken as No, so only
            ' RimuoviNotifica runs and no question is shown.
            If NTSCStr(dtbTemp.Rows(0).Item("em_richric")).Trim = "" Then
                dgResult = Windows.Forms.DialogResult.No

            Else
                dgResult = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 129084471547430150, "Il mittente ha richiesto la notifica di lettura." + vbCrLf + _
                                                     "Titolo: |" + NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("em_oggetto")) + "|." + vbCrLf + _
                                                     "Inviarla?"))
            End If

            ' Yes sends the receipt, No drops the request, and Cancel leaves em_richric untouched
            ' so the question comes back on a later call.
            Select Case dgResult
                Case Windows.Forms.DialogResult.Yes
                    oCleVmai.SpedisciNotifica(dsVmai.Tables("EMAILS").Rows(0))
                Case Windows.Forms.DialogResult.No
                    oCleVmai.RimuoviNotifica(NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("codditt")), NTSCInt(dsVmai.Tables("EMAILS").Rows(0).Item("em_id")))
                Case Else
                    Exit Sub
            End Select

            ' Clears the request on the loaded row as well, so later calls on this e-mail stop at
            ' the check above.
            dsVmai.Tables("EMAILS").Rows(0).Item("em_richric") = ""

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region "Eventi Form"

    ''' <summary>
    ''' Records a positive answer ("A") for the code in edEm_codcrac; the yes/no labels change only
    ''' when Conferma succeeds.
    ''' </summary>
    Public Overridable Sub cmdSiConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiConferma.Click
        Try
            If oCleVmai.Conferma("A", NTSCInt(edEm_codcrac.Text)) = False Then
                Exit Sub
            End If
            lbNoConferma.Visible = False
            lbSiConferma.Visible = True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Records a negative answer ("N"); the labels change only when Conferma succeeds, as for the
    ''' positive answer.
    ''' </summary>
    Public Overridable Sub cmdNoConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNoConferma.Click
        Try
            If oCleVmai.Conferma("N", NTSCInt(edEm_codcrac.Text)) = False Then
                Exit Sub
            End If
            lbSiConferma.Visible = False
            lbNoConferma.Visible = True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Items whose text starts with "-" are drawn in bold Tahoma 8.25 over the normal background;
    ''' every other item keeps default drawing because Handled stays False. An empty item makes
    ''' Substring throw, which goes to GestError.
    ''' </summary>
    Public Overridable Sub cbEm_tipoRk_DrawItem(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.ListBoxDrawItemEventArgs) Handles cbEm_tipork.DrawItem
        Try
            If e.Item.ToString().Substring(0, 1) <> "-" Then Exit Sub

            e.Appearance.DrawBackground(e.Cache, e.Bounds)
            ' The font is created and disposed on each draw, so no GDI handle outlives the call.
            Using fntGrassetto As New Font("Tahoma", 8.25F, FontStyle.Bold)
                e.Graphics.DrawString(e.Item.ToString(), fntGrassetto, Brushes.Black, e.Bounds)
            End Using
            e.Handled = True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
