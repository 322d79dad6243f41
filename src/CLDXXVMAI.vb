''' <summary>
''' Data access of the e-mail viewer: every read and write of CLEXXVMAI on the database. Values go as
''' parameters @p0, @p1, ...
''' </summary>
Public Class CLDXXVMAI
    Public oApp As CLE__APP

    Public Sub New(ByRef App As CLE__APP)
        oApp = App
    End Sub

    Public Function Leggi(ByVal strSql As String, ByVal ParamArray values() As Object) As DataTable
        Return oApp.Query(strSql, values)
    End Function

    ''' <summary>
    ''' Callers treat the returned Integer as the count of rows touched: RimuoviRiferimento,
    ''' SpostaNelCestino and Cancella compare it with 0.
    ''' </summary>
    Public Function Esegui(ByVal strSql As String, ByVal ParamArray values() As Object) As Integer
        Return oApp.Esegui(strSql, values)
    End Function

    ''' <summary>Fills EMAILS (with the xx_ descriptions), EMAILDES and EMAILALL of one e-mail.</summary>
    Public Sub CaricaEmail(ByVal lId As Integer, ByVal ds As DataSet)
        Dim dtEmails As DataTable = Leggi("SELECT * FROM EMAILS WHERE em_id = @p0", lId)
        ' The four xx_ columns start empty. CLEXXVMAI fills them with the descriptions of the
        ' linked document, activity, opportunity and campaign.
        For Each strCol As String In New String() {"xx_offerta", "xx_attivita", "xx_codoppo", "xx_codcamp"}
            dtEmails.Columns.Add(strCol, GetType(String))
        Next
        dtEmails.TableName = "EMAILS"
        Dim dtDes As DataTable = Leggi("SELECT * FROM EMAILDES WHERE em_id = @p0 ORDER BY emd_riga", lId)
        dtDes.TableName = "EMAILDES"
        Dim dtAll As DataTable = Leggi("SELECT * FROM EMAILALL WHERE em_id = @p0 ORDER BY ema_riga", lId)
        dtAll.TableName = "EMAILALL"
        ' Clearing first lets the same DataSet be refilled with another e-mail. The fixed table
        ' names are how the entity later finds EMAILS, EMAILDES and EMAILALL.
        ds.Tables.Clear()
        ds.Tables.AddRange(New DataTable() {dtEmails, dtDes, dtAll})
    End Sub

    Public Function Descrizione(ByVal strTabella As String, ByVal strDitta As String, ByVal lCodice As Integer) As String
        ' The table, description column and key column come from the CLE__MENU.Tabelle entry. The
        ' company filter is added only when that entry has bDitta set, yet strDitta is always
        ' passed as @p1. A code that matches no row gives "".
        Dim t As NTSTabella = CLE__MENU.Tabelle(strTabella)
        Dim dt As DataTable = Leggi("SELECT " & t.strDescr & " FROM " & t.strTable & " WHERE " & t.strKey & " = @p0" &
                                    If(t.bDitta, " AND codditt = @p1", ""), lCodice, strDitta)
        If dt.Rows.Count = 0 Then Return ""
        Return NTSCStr(dt.Rows(0)(0))
    End Function

    Public Function DescrizioneOperatore(ByVal strOpnome As String) As String
        Dim dt As DataTable = Leggi("SELECT opdescr FROM OPERAT WHERE opnome = @p0", strOpnome)
        If dt.Rows.Count = 0 Then Return ""
        Return NTSCStr(dt.Rows(0)(0))
    End Function

    ''' <summary>The description of the linked document: offer, order, due date or document of the type.</summary>
    Public Function DescrizioneDocumento(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String,
                                         ByVal lNumord As Integer, ByVal lVers As Integer, ByVal lNumrata As Integer, ByVal lConto As Integer) As String
        Dim dt As DataTable
        ' The type character picks the table. "!" is an offer that also needs the version. The
        ' listed order types go to ORDINI. "@" is a due date, where lAnno, strSerie and lNumord
        ' act as the year, letters and number of the item, next to the account and the instalment.
        ' "-", "", "§" and "*" have no document and give "". Any other type is read from
        ' DOCUMENTI.
        Select Case strTipork
            Case "!"
                dt = Leggi("SELECT of_descr FROM OFFERTE WHERE codditt = @p0 AND of_anno = @p1 AND of_serie = @p2 AND of_numoff = @p3 AND of_vers = @p4",
                           strDitta, lAnno, strSerie, lNumord, lVers)
            Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"
                dt = Leggi("SELECT or_descr FROM ORDINI WHERE codditt = @p0 AND or_tipork = @p1 AND or_anno = @p2 AND or_serie = @p3 AND or_numord = @p4",
                           strDitta, strTipork, lAnno, strSerie, lNumord)
            Case "@"
                dt = Leggi("SELECT sc_descr FROM SCADENZE WHERE codditt = @p0 AND sc_conto = @p1 AND sc_annpar = @p2 AND sc_alfpar = @p3 AND sc_numpar = @p4 AND sc_numrata = @p5",
                           strDitta, lConto, lAnno, strSerie, lNumord, lNumrata)
            Case "-", "", "§", "*"
                Return ""
            Case Else
                dt = Leggi("SELECT dc_descr FROM DOCUMENTI WHERE codditt = @p0 AND dc_tipork = @p1 AND dc_anno = @p2 AND dc_serie = @p3 AND dc_numdoc = @p4",
                           strDitta, strTipork, lAnno, strSerie, lNumord)
        End Select
        If dt.Rows.Count = 0 Then Return ""
        Return NTSCStr(dt.Rows(0)(0))
    End Function
End Class
