' Shows one stored e-mail as printable HTML inside the wbPrint browser control and lets the user
' print it or close the form. Init sets up menu, application, company and controls and keeps the
' parameter object; InitEntity must also be called before the form loads, because Load passes the
' e-mail id in oPar.dPar1 to Apri, which uses oCleVmai. Apri has oCleVmai fill the body text and
' dsPrin, builds a header table from the EMAILS and EMAILDES tables through
' ComponiIntestazioneStampa, puts it just after the body's opening tag, strips certain object
' blocks with EliminaTag and streams the result into wbPrint. dsPrin is shared by these routines
' and is disposed when the form closes. Each routine passes any exception to GestError instead of
' raising it, so the Boolean functions then return their default False.
Imports System.IO
Imports System.Text
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__EVNT
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views

Public Class FRMXXPRIN

    ''' <summary>
    ''' Parameter object from the caller; only dPar1 is read, as the e-mail id, and the form refuses
    ''' to load when it is zero.
    ''' </summary>
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Filled by oCleVmai.Apri and read by ComponiIntestazioneStampa through its EMAILS and
    ''' EMAILDES tables; disposed and cleared in FormClosed.
    ''' </summary>
    Public dsPrin As New DataSet()
    ''' <summary>
    ''' Entity object set by InitEntity; Apri and the header builder call it, so it has to be set
    ''' before Load runs.
    ''' </summary>
    Public oCleVmai As CLEXXVMAI
    Public bLoad As Boolean = False

#Region " Metodi e Routines specifiche "

    '-------------------------------------------------------------------------------------------------------
    '---------Insert in questa regione I Metodi, le routine e le funzioni specifiche del Batch         -----
    '-------------------------------------------------------------------------------------------------------

#Region " Codice Inizializzazione "

    ''' <summary>
    ''' Returns True only when every step completes; if anything throws, the error goes to GestError
    ''' and the function returns False. oMenu and oApp are set first because the rest of the form,
    ''' including the error handler, goes through oApp. An empty Ditta falls back to the
    ''' application's current company.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If
            ' Inizializzazione controlli
            InitializeComponent()
            ' Set after InitializeComponent, because the designer size exists only then; the form
            ' can grow but never shrink below its designed layout.
            Me.MinimumSize = Me.Size
            oPar = Param
            InitControls()
            Init = True
        Catch ex As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Keeps the entity for the whole life of the form and routes its RemoteEvent to
    ''' GestisciEventiEntity.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleVmai As CLEXXVMAI)
        'L'istruzione successiva assegna il riferimento ad una proprietà della 
        'form, per l'intera durata della sessione
        oCleVmai = cleVmai

        AddHandler oCleVmai.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Inizializzazione dei controlli e dati associati
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Overridable Sub InitControls()

        ' Paired with the call at the end of the method; the closing call sits outside the Try, so
        ' it runs even when the body fails.
        InitControlsBeginEndInit(Me, False)
        Try
            ' Inner Try ignores any failure in setting the button images, so a missing image
            ' folder does not stop the script hook below.
            Try
                '' Gestione immaggini nei bottoni
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            ' Runs the script hook registered under the name "InitControls" for this form, once
            ' the standard setup is done.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

#End Region

#Region " Codice Evento Form "

    Public Overridable Sub FRMXXPRIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Either failure shows an error, closes the form and leaves at once, so the rule and
        ' default setup below only runs for an e-mail that loaded.
        Try
            ' Verifica se è stato passato il parametro id e-mail
            If oPar.dPar1 = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129061208424054830, "Id e-mail non passato correttamente. Impossibile continuare"))
                Me.Close()
                Exit Sub
            End If
            If Not Apri(NTSCInt(oPar.dPar1)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129061209737530535, "Errore durante il caricamento dell'e-mail. Impossibile continuare"))
                Me.Close()
                Exit Sub
            End If
            ' The document type is set to a single space before the rules and default values are
            ' applied.
            GctlTipoDoc = " "
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
        Catch ex As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMXXPRIN_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' The reference is cleared as well, so a later use of dsPrin fails at once rather than
            ' reading a disposed dataset.
            dsPrin.Dispose()
            dsPrin = Nothing
        Catch ex As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Codice Funzioni "

    ''' <summary>
    ''' Returns True only when loading, header building and character translation all succeed and
    ''' the HTML has been handed to the browser; any False result or exception leaves the browser
    ''' empty and returns False.
    ''' </summary>
    Public Overridable Function Apri(ByVal lId As Integer) As Boolean
        Dim strHtml As String = ""
        Dim strHtmlTesta As String = ""
        Dim stream As MemoryStream
        Dim nInd As Integer

        Try
            If Not oCleVmai.Apri(lId, strHtml, dsPrin) Then
                Apri = False
                Exit Function
            End If
            ' The header is built from dsPrin, so it can only come after oCleVmai.Apri has filled
            ' it.
            If Not ComponiIntestazioneStampa(strHtmlTesta) Then
                Apri = False
                Exit Function
            End If
            ' The header then goes through the same character translation the entity applies to a
            ' body before it is merged into the page.
            If Not oCleVmai.TraduciCaratteriCorpo(strHtmlTesta) Then
                Apri = False
                Exit Function
            End If
            ' The tag is searched in a lowercased copy, but the ">" is searched in the original
            ' string, which works because ToLower keeps ordinary text the same length. Example:
            ' for "<html><BODY bgcolor=x>text", "<body" is found at 6, ">" at 22, nInd becomes 23,
            ' and the header goes right before "text".
            nInd = strHtml.ToLower.IndexOf("<body")
            If Not nInd = -1 Then
                nInd = strHtml.IndexOf(">", nInd)
            End If
            If Not nInd = -1 Then
                nInd = nInd + 1
                strHtml = strHtml.Substring(0, nInd) & strHtmlTesta & strHtml.Substring(nInd)
            Else
                strHtml = strHtmlTesta & strHtml
            End If
            EliminaTag(strHtml)
            ' The HTML is encoded with the system's default ANSI code page before streaming, so
            ' characters outside that page do not survive; assigning DocumentStream makes the
            ' browser load the page.
            stream = New MemoryStream(Encoding.Default.GetBytes((strHtml.ToCharArray)))
            wbPrint.DocumentStream = stream
            Apri = True
        Catch exc As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns True with strTesta holding a complete HTML table; if EMAILS has no row, Rows(0)
    ''' throws, the error is reported and the function returns False. Sender, names, date, subject
    ''' and lookup descriptions are HTML-encoded so their text cannot break the markup.
    ''' </summary>
    Public Overridable Function ComponiIntestazioneStampa(ByRef strTesta As String) As Boolean
        Dim nRow As Integer
        Dim strCodDes As String = ""
        Dim strCodCC As String = ""
        Dim strCodBcc As String = ""
        Dim strTipoDes As String
        Dim strCodDest As String
        Dim strUnico As String = ""
        Dim drEmail As DataRow

        Try
            drEmail = dsPrin.Tables("EMAILS").Rows(0)
            strTesta = "<font size=2 face=arial><table><tr><td><b>" & oApp.Tr(Me, 129064595921126346, "Da:") & "</b></td><td>" & System.Net.WebUtility.HtmlEncode(NTSCStr(drEmail("em_nomemitt"))) & "</td></tr>"
            'Destinatari
            For nRow = 0 To dsPrin.Tables("EMAILDES").Rows.Count - 1
                ' Cleared on each row so one recipient's description cannot carry over to the
                ' next. The name shown is chosen in order: the description from
                ' DescrizioneIndEmail, then emd_nomedest, then the raw emd_dest address.
                strCodDest = ""
                oCleVmai.DescrizioneIndEmail(NTSCInt(dsPrin.Tables("EMAILDES").Rows(nRow)("emd_contodest")), NTSCInt(dsPrin.Tables("EMAILDES").Rows(nRow)("emd_leaddest")), NTSCInt(dsPrin.Tables("EMAILDES").Rows(nRow)("emd_ogprogr")), NTSCStr(dsPrin.Tables("EMAILDES").Rows(nRow)("emd_opdest")), strCodDest)
                If strCodDest.Trim = "" Then
                    If NTSCStr(dsPrin.Tables("EMAILDES").Rows(nRow)("emd_nomedest")).Trim = "" Then
                        strCodDest = NTSCStr(dsPrin.Tables("EMAILDES").Rows(nRow)("emd_dest"))
                    Else
                        strCodDest = NTSCStr(dsPrin.Tables("EMAILDES").Rows(nRow)("emd_nomedest"))
                    End If
                End If
                strCodDest = System.Net.WebUtility.HtmlEncode(strCodDest)
                strTipoDes = NTSCStr(dsPrin.Tables("EMAILDES").Rows(nRow)("emd_tipodes"))
                ' T goes to the "A:" list, C to "Cc:" and B to the "Collegata a:" list printed
                ' near the end; any other type is left out. Each entry ends with ", ", which is
                ' cut off below: "x, y, " becomes "x, y".
                If strTipoDes = "T" Then
                    strCodDes = strCodDes & strCodDest & ", "
                ElseIf strTipoDes = "C" Then
                    strCodCC = strCodCC & strCodDest & ", "
                ElseIf strTipoDes = "B" Then
                    strCodBcc = strCodBcc & strCodDest & ", "
                End If
            Next
            If Not strCodDes.Length = 0 Then
                strCodDes = strCodDes.Substring(0, strCodDes.Length - 2)
                strTesta = strTesta & "<tr><td><b>" & oApp.Tr(Me, 129064624996704894, "A:") & "</b></td><td>" & strCodDes & "</td></tr>"
            End If
            If Not strCodCC.Length = 0 Then
                strCodCC = strCodCC.Substring(0, strCodCC.Length - 2)
                strTesta = strTesta & "<tr><td><b>" & oApp.Tr(Me, 129064640715978587, "Cc:") & "</b></td><td>" & strCodCC & "</td></tr>"
            End If
            strTesta = strTesta & "<tr><td><b>" & oApp.Tr(Me, 129064595704401250, "Inviato:") & "</b></td><td>" & System.Net.WebUtility.HtmlEncode(NTSCStr(drEmail("em_dtorsent"))) & "</td></tr>" _
                        & "<tr><td><b>" & oApp.Tr(Me, 129064595527023938, "Oggetto:") & "</b></td><td>" & System.Net.WebUtility.HtmlEncode(NTSCStr(drEmail("em_oggetto"))) & "</td></tr>"

            ' "-" and a blank mean the e-mail has no linked document. Any other code opens a
            ' "Riferimenti:" row, and a code not in the list below leaves that cell empty.
            If NTSCStr(drEmail("em_tipork")) <> "-" And NTSCStr(drEmail("em_tipork")) <> " " Then
                strTesta = strTesta & "<tr><td><b>" & oApp.Tr(Me, 129064596183444906, "Riferimenti:") & "</b></td><td>"
                Select Case NTSCStr(drEmail("em_tipork"))
                    Case "A"
                        strTesta = strTesta & oApp.Tr(Me, 129064592611188050, "Fattura Imm. emessa")
                    Case "B"
                        strTesta = strTesta & oApp.Tr(Me, 129064593209880100, "D.D.T. emesso")
                    Case "C"
                        strTesta = strTesta & oApp.Tr(Me, 129064593353042200, "Corrispettivo emesso")
                    Case "D"
                        strTesta = strTesta & oApp.Tr(Me, 129064593384076250, "Fattura Diff. emessa")
                    Case "E"
                        strTesta = strTesta & oApp.Tr(Me, 129064593420256650, "Nota di Addebito emessa")
                    Case "F"
                        strTesta = strTesta & oApp.Tr(Me, 129064593454721600, "Ric.Fiscale Emessa")
                    Case "I"
                        strTesta = strTesta & oApp.Tr(Me, 129064593514294500, "Riemissione Ric.Fiscale")
                    Case "J"
                        strTesta = strTesta & oApp.Tr(Me, 129064593554529600, "Nota Accr. ricevuta")
                    Case "K"
                        strTesta = strTesta & oApp.Tr(Me, 129064593596636100, "Fattura Diff. ricevuta")
                    Case "L"
                        strTesta = strTesta & oApp.Tr(Me, 129064593660107750, "Fattura Imm. ricevuta")
                    Case "M"
                        strTesta = strTesta & oApp.Tr(Me, 129064593708764150, "D.D.T. ricevuto")
                    Case "N"
                        strTesta = strTesta & oApp.Tr(Me, 129064593759915750, "Nota Accr. emessa")
                    Case "P"
                        strTesta = strTesta & oApp.Tr(Me, 129064593817305350, "Fatt.Ric.Fisc.Differita")
                    Case "S"
                        strTesta = strTesta & oApp.Tr(Me, 129064593873603300, "Fatt.Ric.Fisc. Emessa")
                    Case "T"
                        strTesta = strTesta & oApp.Tr(Me, 129064593915086000, "Carico da produz.")
                    Case "U"
                        strTesta = strTesta & oApp.Tr(Me, 129064593952825900, "Scarico a produz.")
                    Case "Z"
                        strTesta = strTesta & oApp.Tr(Me, 129064593992437200, "Bolla di mov. interna")
                    Case "#"
                        strTesta = strTesta & oApp.Tr(Me, 129064594042965000, "Impegno di commessa")
                    Case "$"
                        strTesta = strTesta & oApp.Tr(Me, 129064594082888200, "Ord.for.aperto")
                    Case "H"
                        strTesta = strTesta & oApp.Tr(Me, 129064594123591150, "Ordine di produzione")
                    Case "O"
                        strTesta = strTesta & oApp.Tr(Me, 129064594164294100, "Ordine fornitore")
                    Case "Q"
                        strTesta = strTesta & oApp.Tr(Me, 129064594197667400, "Preventivo")
                    Case "R"
                        strTesta = strTesta & oApp.Tr(Me, 129064594243516700, "Impegno cliente")
                    Case "V"
                        strTesta = strTesta & oApp.Tr(Me, 129064594290457650, "Imp.cli.aperto")
                    Case "X"
                        strTesta = strTesta & oApp.Tr(Me, 129064594333499850, "Impegno Trasferimento")
                    Case "Y"
                        strTesta = strTesta & oApp.Tr(Me, 129064594373267100, "Impegno di produzione")
                    Case "@"
                        ' Codes @, !, § and * build their whole text here, with the numbers
                        ' between "|" marks inside the string given to Tr, so the second Select
                        ' adds nothing for them.
                        strTesta = strTesta & oApp.Tr(Me, 129064594415529550, "Scadenza - anno |" & NTSCInt(drEmail("em_anno")) & "| serie '|" & NTSCStr(drEmail("em_serie")) & "|' num. |" & NTSCInt(drEmail("em_numord")) & "| vers. |" & NTSCInt(drEmail("em_numrata")) & "|")
                    Case "!"
                        strTesta = strTesta & oApp.Tr(Me, 129064594451865900, "Offerta - anno |" & NTSCInt(drEmail("em_anno")) & "| serie '|" & NTSCStr(drEmail("em_serie")) & "|' num. |" & NTSCInt(drEmail("em_numord")) & "| vers. |" & NTSCInt(drEmail("em_vers")) & "|")
                    Case "§"
                        strTesta = strTesta & oApp.Tr(Me, 129064594490385550, "Contratto (CS) - num. |" & NTSCInt(drEmail("em_numcontr")) & "|")
                    Case "*"
                        strTesta = strTesta & oApp.Tr(Me, 129064594529684950, "Chiamata (CS) - cod. |" & NTSCInt(drEmail("em_codchia")) & "|")
                End Select
                ' Document codes and order codes get the same year, series and number suffix, each
                ' with its own translation id.
                Select Case NTSCStr(drEmail("em_tipork"))
                    Case "A", "B", "C", "D", "E", "F", "I", "J", "K", "L", "M", "N", "P", "S", "T", "U", "Z"
                        strTesta = strTesta & oApp.Tr(Me, 129064594573506900, " - anno |" & NTSCInt(drEmail("em_anno")) & "| serie '|" & NTSCStr(drEmail("em_serie")) & "|' num. |" & NTSCInt(drEmail("em_numord")) & "|")
                    Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"
                        strTesta = strTesta & oApp.Tr(Me, 129064594609375400, " - anno |" & NTSCInt(drEmail("em_anno")) & "| serie '|" & NTSCStr(drEmail("em_serie")) & "|' num. |" & NTSCInt(drEmail("em_numord")) & "|")
                End Select
                strTesta = strTesta & "</td></tr>"
            End If

            'Stampa un eventuale attività di CRM
            If NTSCInt(drEmail("em_codcrac")) <> 0 Then
                oMenu.ValCodiceDb(NTSCStr(drEmail("em_codcrac")), DittaCorrente, "CRACT", "N", strUnico, Nothing, "", "", "")
                strTesta = strTesta & "<tr><td><b>" & oApp.Tr(Me, 129128866012665176, "Attività:") & "</b></td><td>" & NTSCStr(drEmail("em_codcrac")) & " - " & System.Net.WebUtility.HtmlEncode(strUnico) & "</td></tr>"
            End If
            'Stampa un'eventuale opportunità
            If NTSCInt(drEmail("em_codoppo")) <> 0 Then
                ' strUnico is reused here, so the opportunity row shows the description returned
                ' by this lookup.
                oMenu.ValCodiceDb(NTSCStr(drEmail("em_codoppo")), DittaCorrente, "OPPORTUN", "N", strUnico, Nothing, "", "", "")
                strTesta = strTesta & "<tr><td><b>" & oApp.Tr(Me, 129128866023134194, "Opportunità:") & "</b></td><td>" & NTSCStr(drEmail("em_codoppo")) & " - " & System.Net.WebUtility.HtmlEncode(strUnico) & "</td></tr>"
            End If
            ' The B-type recipients come after the activity and opportunity rows and use the
            ' "Collegata a:" label instead of "Bcc:".
            If Not strCodBcc.Length = 0 Then
                strCodBcc = strCodBcc.Substring(0, strCodBcc.Length - 2)
                strTesta = strTesta & "<tr><td><b>" & oApp.Tr(Me, 129128866033290704, "Collegata a:") & "</b></td><td>" & strCodBcc & "</td></tr>"
            End If
            drEmail = Nothing
            ' Closes the table and font, and the line break keeps the e-mail body from starting on
            ' the same line as the header.
            strTesta = strTesta & "</table></font><br>"
            ComponiIntestazioneStampa = True
        Catch exc As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Removes every block from "&lt;object id=ieooui" to the next "&lt;/object&gt;", ignoring
    ''' case, and always returns True; Apri ignores the result. Example: an opening at 10 and
    ''' "&lt;/object&gt;" at 50 removes 50 - 10 + 9 = 49 characters, from 10 to 58. The search
    ''' starts again from the beginning after each removal.
    ''' </summary>
    Public Overridable Function EliminaTag(ByRef strHtml As String) As Boolean
        Dim nStartPos As Integer
        Dim nEndPos As Integer
        Dim strTag As String

        Try
            strTag = ""
            nStartPos = strHtml.ToLower.IndexOf("<object id=ieooui")
            While Not nStartPos = -1
                nEndPos = strHtml.ToLower.IndexOf("</object>", nStartPos)
                If Not nEndPos = -1 Then
                    strHtml = strHtml.Remove(nStartPos, nEndPos - nStartPos + "</object>".Length)
                Else
                    ' An opening tag with no closing "</object>" ends the loop, so that block and
                    ' anything after it are kept.
                    Exit While
                End If
                nStartPos = strHtml.ToLower.IndexOf("<object id=ieooui")
            End While
            EliminaTag = True
        Catch exc As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

#Region " Gestione Toolbar "

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try

            ' The document body gets focus first so that the Ctrl+P keystroke reaches the browser
            ' and opens its own print dialog.
            wbPrint.Document.Body.Focus()
            NTSSendKeys.SendWait(0, "^p")
        Catch ex As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Closing the form raises FormClosed, which disposes dsPrin.
            Me.Close()
        Catch ex As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Sends F1 to the active window, so the help shown is whatever that window's F1
            ' handling opens.
            System.Windows.Forms.SendKeys.SendWait("{F1}")
        Catch ex As Exception
            Dim m_ErrorString As String
            m_ErrorString = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

    '--------------------------------------------------------------------------------------------------------
#End Region

End Class
