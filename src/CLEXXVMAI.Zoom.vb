Partial Public Class CLEXXVMAI

    ''' <summary>The due dates (table SESC) of the account, due-date, payment and bank ranges, with their xx_ descriptions; a payment range up to 0 or bank 0 means any.</summary>
    Public Function ZoomSesc(ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, ByVal strDataA As String,
                             ByVal lPagaDa As Integer, ByVal lPagaA As Integer, ByVal lBanca As Integer, ByVal strDitta As String) As DataSet
        ' The result holds one table, read from SCADENZE with LEFT JOINs. A due date with no
        ' matching account, counterpart, payment or bank still appears, with "" as the
        ' description. The xx_ columns that have no source are always "".
        Dim ds As New DataSet
        ' Dates are turned into ISO text for date(). An unreadable or empty start becomes
        ' 0001-01-01 and an unreadable end 9999-12-31, which leaves that side open. lPagaA 0
        ' becomes Integer.MaxValue, so 5 to 0 means payment codes from 5 up. lBanca 0 makes @p7 =
        ' 0 true and drops the bank filter.
        Dim dt As DataTable = oCldVmai.Leggi(
            "SELECT s.*, IFNULL(a.an_descr1, '') AS xx_conto, IFNULL(c.an_descr1, '') AS xx_controp, IFNULL(p.tb_despaga, '') AS xx_codpaga, " &
            "'' AS xx_codvalu, '' AS xx_commeca, IFNULL(b.tb_desbanc, '') AS xx_codbanc, '' AS xx_codcage, '' AS xx_coddest, '' AS xx_causale " &
            "FROM SCADENZE s LEFT JOIN ANAGRA a ON a.codditt = s.codditt AND a.an_conto = s.sc_conto " &
            "LEFT JOIN ANAGRA c ON c.codditt = s.codditt AND c.an_conto = s.sc_controp " &
            "LEFT JOIN TABPAGA p ON p.tb_codpaga = s.sc_codpaga LEFT JOIN TABBANC b ON b.tb_codbanc = s.sc_codbanc " &
            "WHERE s.codditt = @p0 AND s.sc_conto BETWEEN @p1 AND @p2 AND date(s.sc_datsca) BETWEEN date(@p3) AND date(@p4) " &
            "AND s.sc_codpaga BETWEEN @p5 AND @p6 AND (@p7 = 0 OR s.sc_codbanc = @p7) ORDER BY s.sc_datsca, s.sc_conto",
            strDitta, lContoDa, lContoA, DataIso(strDataDa, "0001-01-01"), DataIso(strDataA, "9999-12-31"), lPagaDa, If(lPagaA = 0, Integer.MaxValue, lPagaA), lBanca)
        dt.TableName = "SESC"
        ds.Tables.Add(dt)
        Return ds
    End Function

    Private Shared Function DataIso(ByVal strData As String, ByVal strVuota As String) As String
        Dim d As Date
        ' Day/month/year is accepted with or without leading zeros, so 3/7/yyyy and 03/07/yyyy
        ' both give yyyy-07-03. Any other form, an ISO date included, falls back to strVuota.
        If Date.TryParseExact(strData, New String() {"d/M/yyyy", "dd/MM/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
            Return d.ToString("yyyy-MM-dd")
        End If
        Return strVuota
    End Function

    ''' <summary>The accounting entry (date and number of registration) a due date was recorded by.</summary>
    Public Function CercaPrimaNotaDaScadenza(ByVal lConto As Integer, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumpar As Integer,
                                             ByVal lNumrata As Integer, ByRef dData As DateTime, ByRef lNumreg As Integer) As Boolean
        Try
            Dim dt As DataTable = oCldVmai.Leggi("SELECT sc_datreg, sc_numreg FROM SCADENZE WHERE codditt = @p0 AND sc_conto = @p1 AND sc_annpar = @p2 " &
                                                 "AND sc_alfpar = @p3 AND sc_numpar = @p4 AND sc_numrata = @p5 AND sc_numreg <> 0",
                                                 strDittaCorrente, lConto, lAnno, strSerie, lNumpar, lNumrata)
            ' Only entries with a registration number count. No row, or a null date, gives False
            ' with no ERRORE event and leaves dData and lNumreg unchanged.
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("sc_datreg")) Then Return False
            dData = CDate(dt.Rows(0)("sc_datreg"))
            lNumreg = NTSCInt(dt.Rows(0)("sc_numreg"))
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The offers (table OFFERTE) of a year and series ("" any), with the account's name in xx_conto.</summary>
    Public Function ZoomOfferte(ByVal strDitta As String, ByVal lAnno As Integer, ByVal strSerie As String) As DataSet
        Dim ds As New DataSet
        ' lAnno 0 and strSerie "" each switch off their own filter, so ZoomOfferte(ditta, 0, "")
        ' lists all of the company's offers.
        Dim dt As DataTable = oCldVmai.Leggi("SELECT o.*, IFNULL(a.an_descr1, '') AS xx_conto FROM OFFERTE o LEFT JOIN ANAGRA a ON a.codditt = o.codditt AND a.an_conto = o.of_conto " &
                                             "WHERE o.codditt = @p0 AND (@p1 = 0 OR o.of_anno = @p1) AND (@p2 = '' OR o.of_serie = @p2) ORDER BY o.of_anno, o.of_serie, o.of_numoff, o.of_vers",
                                             strDitta, lAnno, strSerie)
        dt.TableName = "OFFERTE"
        ds.Tables.Add(dt)
        Return ds
    End Function

    ''' <summary>The orders (table ORDINI) of a type, year and series ("" any), with the account's name in xx_conto.</summary>
    Public Function ZoomOrdini(ByVal strDitta As String, ByVal strTipork As String, ByVal lAnno As Integer, ByVal strSerie As String) As DataSet
        Dim ds As New DataSet
        ' The type always filters; year 0 and series "" mean any.
        Dim dt As DataTable = oCldVmai.Leggi("SELECT o.*, IFNULL(a.an_descr1, '') AS xx_conto FROM ORDINI o LEFT JOIN ANAGRA a ON a.codditt = o.codditt AND a.an_conto = o.or_conto " &
                                             "WHERE o.codditt = @p0 AND o.or_tipork = @p1 AND (@p2 = 0 OR o.or_anno = @p2) AND (@p3 = '' OR o.or_serie = @p3) ORDER BY o.or_anno, o.or_serie, o.or_numord",
                                             strDitta, strTipork, lAnno, strSerie)
        dt.TableName = "ORDINI"
        ds.Tables.Add(dt)
        Return ds
    End Function

    ''' <summary>Creates an organisation contact of a lead or an account; lProgr gets its new code.</summary>
    Public Function CreaOrganizzazione(ByVal strDitta As String, ByVal lConto As Integer, ByVal lCodlead As Integer, ByVal lCoddest As Integer,
                                       ByVal strEmail As String, ByVal strDescont As String, ByVal strDescont2 As String, ByRef lProgr As Integer) As Boolean
        Try
            ' The new code is the company's highest og_progr plus one, or 1 when there is none.
            ' lProgr is set before the insert, so it keeps the computed code even when the insert
            ' fails.
            lProgr = NTSCInt(oCldVmai.Leggi("SELECT IFNULL(MAX(og_progr), 0) + 1 FROM ORGANIG WHERE codditt = @p0", strDitta).Rows(0)(0))
            oCldVmai.Esegui("INSERT INTO ORGANIG (codditt, og_progr, og_descont, og_descont2, og_conto, og_codlead, og_coddest, og_email) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                            strDitta, lProgr, strDescont, strDescont2, lConto, lCodlead, lCoddest, strEmail)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

End Class
