Imports System.IO

''' <summary>
''' Business entity of the e-mail viewer: loads an e-mail with its recipients and attachments, keeps its
''' links to documents and CRM, and carries out what the viewer and its dialogs ask. Changing a link
''' field of the loaded EMAILS row marks bHasChanges, refreshes its xx_ description and raises
''' CHECKCAMBIODITTA; loading does not.
''' </summary>
Public Class CLEXXVMAI
    ''' <summary>
    ''' Every message to the form goes through this event: ERRORE with the exception text,
    ''' CALL_PROCESSSTART with a file path, CHECKCAMBIODITTA after a link change, and an empty name
    ''' with a text when the e-mail is missing.
    ''' </summary>
    Public Event RemoteEvent(ByVal sender As Object, ByRef e As NTSEventArgs)

    Public oApp As CLE__APP
    Public oScript As Object
    Public oCleComm As Object
    Public oCldVmai As CLDXXVMAI
    Public oCleCmai As Object
    Public strNomeProg As String = ""
    Public bHasChanges As Boolean = False
    Public bInChiusura As Boolean = False
    Public bSalta As Boolean = False
    ''' <summary>
    ''' Root of the stored base64 attachments, read under \allegati\&lt;folder&gt;\&lt;riga&gt;.
    ''' Decoded files go under oApp.Dir instead.
    ''' </summary>
    Public strAllegatiDir As String = ""
    ''' <summary>
    ''' Subfolder of &lt;app Dir&gt;\allegati that receives the decoded files.
    ''' </summary>
    Public strCartellaID As String = ""
    Public strChildParent As String = ""
    ''' <summary>
    ''' Company of the loaded e-mail. Init sets it to the app's company, and Apri and Salva then
    ''' take it from codditt. ApplicaATutti, Conferma and CercaPrimaNotaDaScadenza filter by it.
    ''' </summary>
    Public strDittaCorrente As String = ""
    ''' <summary>The DataSet of the e-mail loaded last.</summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Id of the e-mail in dsShared. RicaricaDestinatari, ImpostaLetta, Conferma and ApplicaATutti
    ''' act on it.
    ''' </summary>
    Public lIdCorrente As Integer = 0

    ''' <summary>
    ''' A change to one of these fields counts as a link change, and Salva writes exactly these
    ''' fields.
    ''' </summary>
    Private ReadOnly strCampiLink() As String = {"codditt", "em_tipork", "em_anno", "em_serie", "em_numord", "em_vers", "em_numrata",
                                                 "em_numcontr", "em_codchia", "em_codcrac", "em_codoppo", "em_codcamp"}
    ''' <summary>
    ''' Carries the verdict of ColumnChanging over to ColumnChanged for the same change.
    ''' </summary>
    Private bCambiato As Boolean = False

    ''' <summary>
    ''' Init must come first, because every database call goes through the oCldVmai created here.
    ''' </summary>
    Public Function Init(ByRef App As CLE__APP, ByRef Script As Object, ByRef CleComm As Object, ByVal NomeProg As String,
                         ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        oApp = App
        oScript = Script
        oCleComm = CleComm
        strNomeProg = NomeProg
        strDittaCorrente = oApp.Ditta
        oCldVmai = New CLDXXVMAI(oApp)
        Return True
    End Function

    Public Sub ThrowRemoteEvent(ByVal e As NTSEventArgs)
        RaiseEvent RemoteEvent(Me, e)
    End Sub

    ''' <summary>
    ''' Every Catch in the class ends here: the exception becomes an ERRORE event and the method
    ''' returns False, so callers see any failure as False.
    ''' </summary>
    Private Function Errore(ByVal ex As Exception) As Boolean
        ThrowRemoteEvent(New NTSEventArgs("ERRORE", ex.Message))
        Return False
    End Function

    Private ReadOnly Property drEmail As DataRow
        Get
            ' This throws when nothing is loaded or the e-mail has no row. Methods that use it
            ' inside Try turn that into ERRORE and False.
            Return dsShared.Tables("EMAILS").Rows(0)
        End Get
    End Property

    Private ReadOnly Property strCartellaAllegati As String
        Get
            Return oApp.Dir & "\allegati\" & strCartellaID
        End Get
    End Property

#Region "Apertura"

    ''' <summary>Loads the e-mail into ds (EMAILS, EMAILDES, EMAILALL) and gives its page, inline images pointing at their files.</summary>
    Public Function Apri(ByVal lId As Integer, ByRef strHtml As String, ByRef ds As DataSet) As Boolean
        Try
            ' A caller passing Nothing gets a new DataSet back through ds. A DataSet that is
            ' passed in has its tables replaced by CaricaEmail.
            If ds Is Nothing Then ds = New DataSet
            oCldVmai.CaricaEmail(lId, ds)
            ' An unknown id gives a message event and False, and lIdCorrente stays as it was.
            If ds.Tables("EMAILS").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128928092612420264, "Non sono presenti e-mail da visualizzare")))
                Return False
            End If
            ' A second copy of the loaded e-mail (the print preview) leaves the viewer's DataSet the one worked on.
            If dsShared Is Nothing OrElse ds Is dsShared OrElse lId <> lIdCorrente Then
                dsShared = ds
                lIdCorrente = lId
                strDittaCorrente = NTSCStr(drEmail("codditt"))
            End If
            ' The descriptions are filled before AcceptChanges and before the handlers are
            ' attached, so loading neither marks changes nor raises CHECKCAMBIODITTA.
            For Each dr As DataRow In ds.Tables("EMAILS").Rows
                AggiornaDescrizioni(dr)
            Next
            ds.AcceptChanges()
            ' Each call attaches one pair of handlers to the EMAILS table it just loaded.
            AddHandler ds.Tables("EMAILS").ColumnChanging, AddressOf EmailsColumnChanging
            AddHandler ds.Tables("EMAILS").ColumnChanged, AddressOf EmailsColumnChanged
            ' The page is built from dsShared rather than ds; after the block above, both hold the
            ' same e-mail.
            Return CreaHtml(strHtml)
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The page of the loaded e-mail: its body (plain text made HTML), cid: images pointing at their decoded files.</summary>
    Public Function CreaHtml(ByRef strHtml As String) As Boolean
        Dim bDecodificato As Boolean
        Try
            strHtml = NTSCStr(drEmail("em_testomsg"))
            ' The body counts as HTML when one of these tags appears anywhere. Otherwise it is
            ' encoded and wrapped in <pre>, so line breaks and characters such as < stay visible.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strHtml, "<\s*(html|body|p|div|br|table|font|span)\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                strHtml = "<html><body><pre>" & Net.WebUtility.HtmlEncode(strHtml) & "</pre></body></html>"
            End If
            For Each dr As DataRow In dsShared.Tables("EMAILALL").Rows
                ' The angle brackets around the Content-ID are dropped, so <img1> matches cid:img1
                ' in the body. Attachments without a Content-ID are skipped.
                Dim strCid As String = NTSCStr(dr("ema_cid")).Trim().Trim("<"c, ">"c)
                If strCid = "" Then Continue For
                Dim strNome As String = NTSCStr(dr("ema_nomf")).Trim()
                If strNome = "" Then strNome = strCid
                ' A failed decode stops the page and returns False. An attachment whose stored
                ' file is missing just leaves its cid: reference in place.
                If Not DecodificaAllegato(NTSCStr(dr("ema_folder")), NTSCStr(dr("ema_riga")), strNome, bDecodificato) Then Return False
                If bDecodificato Then
                    strHtml = strHtml.Replace("cid:" & strCid, "file:///" & Path.GetFullPath((strCartellaAllegati & "\" & strNome).Replace("\", "/")).TrimStart("/"c))
                End If
            Next
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Writes accented and other non-ASCII characters as HTML entities, so the page keeps them in any code page.</summary>
    Public Function TraduciCaratteriCorpo(ByRef strHtml As String) As Boolean
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In strHtml
            ' Each char above 127 becomes a decimal reference, so "è" (232) is written as &#232;.
            ' A character outside the basic plane arrives as two surrogate chars and is written as
            ' two references.
            If AscW(c) > 127 Then sb.Append("&#" & AscW(c) & ";") Else sb.Append(c)
        Next
        strHtml = sb.ToString()
        Return True
    End Function

    ''' <summary>
    ''' Decodes a stored attachment (the file &lt;strAllegatiDir&gt;\allegati\&lt;folder&gt;\&lt;riga&gt; holding the part's base64
    ''' text) into &lt;app Dir&gt;\allegati\&lt;strCartellaID&gt;\&lt;name&gt;. bDecodificato tells whether the file is there.
    ''' </summary>
    Public Function DecodificaAllegato(ByVal strFolder As String, ByVal strRiga As String, ByVal strNomeFile As String, ByRef bDecodificato As Boolean) As Boolean
        Try
            bDecodificato = False
            Dim strOrigine As String = strAllegatiDir & "\allegati\" & strFolder & "\" & strRiga
            Dim strDest As String = strCartellaAllegati & "\" & strNomeFile
            ' A file decoded earlier is reused and never decoded again. A missing source file is
            ' not an error, but it leaves bDecodificato False.
            If File.Exists(strDest) Then
                bDecodificato = True
                Return True
            End If
            If Not File.Exists(strOrigine) Then Return True
            Directory.CreateDirectory(strCartellaAllegati)
            ' The whole stored text is read and decoded in memory. Text that is not valid base64
            ' throws and ends in ERRORE.
            File.WriteAllBytes(strDest, Convert.FromBase64String(File.ReadAllText(strOrigine)))
            bDecodificato = True
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    Public Function DescrizioneIndEmail(ByVal lConto As Integer, ByVal lLead As Integer, ByVal lOgprogr As Integer, ByVal strOpnome As String, ByRef strDescr As String) As Boolean
        ' Same lookup, in the loaded e-mail's company.
        Return DescrizioneIndEmail(strDittaCorrente, lConto, lLead, lOgprogr, strOpnome, strDescr)
    End Function

    ''' <summary>The name of an address from its organisation contact, operator, lead or account, in this order.</summary>
    Public Function DescrizioneIndEmail(ByVal strDitta As String, ByVal lConto As Integer, ByVal lLead As Integer, ByVal lOgprogr As Integer,
                                        ByVal strOpnome As String, ByRef strDescr As String) As Boolean
        Try
            strDescr = ""
            ' The first non-empty name wins, in the order organisation contact, operator, lead,
            ' account. Codes of 0 and a blank operator are skipped, and when nothing is found
            ' strDescr stays "".
            If lOgprogr <> 0 Then strDescr = oCldVmai.Descrizione("ORGANIG", strDitta, lOgprogr)
            If strDescr = "" AndAlso strOpnome.Trim() <> "" Then strDescr = oCldVmai.DescrizioneOperatore(strOpnome)
            If strDescr = "" AndAlso lLead <> 0 Then strDescr = oCldVmai.Descrizione("LEADS", strDitta, lLead)
            If strDescr = "" AndAlso lConto <> 0 Then strDescr = oCldVmai.Descrizione("ANAGRA", strDitta, lConto)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    Public Function DittePossibili(ByRef dt As DataTable) As Boolean
        Try
            dt = oCldVmai.Leggi("SELECT codditt, dt_denom FROM TABDITT ORDER BY codditt")
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

#End Region

#Region "Collegamenti"

    Private Sub AggiornaDescrizioni(ByVal dr As DataRow)
        Dim strDitta As String = NTSCStr(dr("codditt"))
        ' Every description is read again from the row's current values, and em_numcontr acts as
        ' the account of a due-date link. A code with no matching row gives "".
        dr("xx_offerta") = oCldVmai.DescrizioneDocumento(strDitta, NTSCStr(dr("em_tipork")), NTSCInt(dr("em_anno")), NTSCStr(dr("em_serie")),
                                                         NTSCInt(dr("em_numord")), NTSCInt(dr("em_vers")), NTSCInt(dr("em_numrata")), NTSCInt(dr("em_numcontr")))
        dr("xx_attivita") = oCldVmai.Descrizione("CRACT", strDitta, NTSCInt(dr("em_codcrac")))
        dr("xx_codoppo") = oCldVmai.Descrizione("OPPORTUN", strDitta, NTSCInt(dr("em_codoppo")))
        dr("xx_codcamp") = oCldVmai.Descrizione("CAMPAGNE", strDitta, NTSCInt(dr("em_codcamp")))
    End Sub

    Private Sub EmailsColumnChanging(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        ' Only a link field whose value really differs counts, compared as text: setting em_anno
        ' from 5 to "5" is no change.
        bCambiato = strCampiLink.Contains(e.Column.ColumnName) AndAlso NTSCStr(e.ProposedValue) <> NTSCStr(e.Row(e.Column))
    End Sub

    Private Sub EmailsColumnChanged(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        ' The flag is reset first. The xx_ writes in AggiornaDescrizioni come back through both
        ' handlers, but they are not link fields, so they stop at this check.
        If Not bCambiato Then Return
        bCambiato = False
        ' Only the loaded e-mail's row counts; a table of an e-mail loaded before is no longer the one worked on.
        If e.Row.Table IsNot dsShared.Tables("EMAILS") Then Return
        Try
            bHasChanges = True
            AggiornaDescrizioni(e.Row)
            ThrowRemoteEvent(New NTSEventArgs("CHECKCAMBIODITTA", ""))
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>Writes the links of the loaded e-mail.</summary>
    Public Function Salva() As Boolean
        Try
            Dim dr As DataRow = drEmail
            ' The twelve link fields are written by em_id alone, a new codditt included.
            oCldVmai.Esegui("UPDATE EMAILS SET codditt = @p0, em_tipork = @p1, em_anno = @p2, em_serie = @p3, em_numord = @p4, em_vers = @p5, " &
                            "em_numrata = @p6, em_numcontr = @p7, em_codchia = @p8, em_codcrac = @p9, em_codoppo = @p10, em_codcamp = @p11 WHERE em_id = @p12",
                            NTSCStr(dr("codditt")), NTSCStr(dr("em_tipork")), NTSCInt(dr("em_anno")), NTSCStr(dr("em_serie")), NTSCInt(dr("em_numord")),
                            NTSCInt(dr("em_vers")), NTSCInt(dr("em_numrata")), NTSCInt(dr("em_numcontr")), NTSCInt(dr("em_codchia")),
                            NTSCInt(dr("em_codcrac")), NTSCInt(dr("em_codoppo")), NTSCInt(dr("em_codcamp")), NTSCInt(dr("em_id")))
            ' The recipient and attachment rows take the e-mail's company too, so that
            ' company-filtered calls such as RimuoviRiferimento and ApplicaATutti still find them.
            oCldVmai.Esegui("UPDATE EMAILDES SET codditt = @p0 WHERE em_id = @p1", NTSCStr(dr("codditt")), NTSCInt(dr("em_id")))
            oCldVmai.Esegui("UPDATE EMAILALL SET codditt = @p0 WHERE em_id = @p1", NTSCStr(dr("codditt")), NTSCInt(dr("em_id")))
            dr.Table.AcceptChanges()
            ' Later company-filtered calls work in the company just saved.
            strDittaCorrente = NTSCStr(dr("codditt"))
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

#End Region

End Class
