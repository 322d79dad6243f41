' Sets up the form's editing controls: the range filter fields, then every column of the grvScad
' grid, each given a caption translated through oApp.Tr plus its length, format, bounds or a
' numeric lookup argument. Three small in-memory tables of code and description pairs are built
' first because the combo columns need them. The whole setup runs between
' InitControlsBeginEndInit(Me, False) and InitControlsBeginEndInit(Me, True). Any exception raised
' during setup goes to GestError instead of reaching the caller.
Imports SytaVan.CLN__STD

Partial Public Class FRMXXSESC
    Inherits FRM__CHIL

    'Proprieta'controlli (DA RIGENERARE QUANDO SI AGGIUNGONO/TOLGONO CONTROLLI)
#Region "Dichiarazione Controlli"
#End Region

    ''' <summary>
    ''' Overridable, so a derived form can replace or extend it; an override that calls the base
    ''' should keep the begin/end bracketing around its own setup.
    ''' </summary>
    Public Overridable Sub InitControls()

        ' Opens the initialisation bracket on the whole form; the matching call with True is the
        ' last statement.
        InitControlsBeginEndInit(Me, False)

        ' Every call in this block runs in order, so a failure stops the remaining controls from
        ' being configured, and execution jumps to the Catch.
        Try
            ' Each Tr call takes a numeric key and the default Italian text, so a caption can
            ' change without touching the control logic. The A and Da pair share the numeric
            ' argument 14.
            edContoA.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023303752721, "A codice lead"), 14)
            edContoDa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023303908894, "Da codice lead"), 14)
            edDataA.NTSSetParam(oMenu, oApp.Tr(Me, 128230023304065067, "A data offerta"), False)
            edDataDa.NTSSetParam(oMenu, oApp.Tr(Me, 128230023304221240, "Da data offerta"), False)
            ' The same numeric argument is reused for matching fields: 62 here and for sc_codbanc,
            ' and 215 for both payment filters and for sc_codpaga.
            edBanca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129044080163155012, "Banca"), 62)
            edAPaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129044080163311265, "Pagamento"), 215)
            edDaPaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129044080163467518, "Pagamento"), 215)

            ' Codes here are Short, unlike the two string-keyed tables below, so values in
            ' sc_tippaga must be small integers to match a row. For example, 3 pairs with
            ' "Rim.Diretta" and 5 with "Accr.Bancario"; a code outside 1 to 5 has no row.
            Dim dtTPaga As New DataTable
            dtTPaga.Columns.Add("cod", GetType(Short))
            dtTPaga.Columns.Add("val", GetType(String))
            dtTPaga.Rows.Add(New Object() {1, "Tratta"})
            dtTPaga.Rows.Add(New Object() {2, "R.B. o RIBA"})
            dtTPaga.Rows.Add(New Object() {3, "Rim.Diretta"})
            dtTPaga.Rows.Add(New Object() {4, "Contanti"})
            dtTPaga.Rows.Add(New Object() {5, "Accr.Bancario"})

            ' Only two rows exist, so sc_darave can hold "D" (shown as "Attiva") or "A" (shown as
            ' "Passiva").
            Dim dtDaRave As New DataTable
            dtDaRave.Columns.Add("cod", GetType(String))
            dtDaRave.Columns.Add("val", GetType(String))
            dtDaRave.Rows.Add(New Object() {"D", "Attiva"})
            dtDaRave.Rows.Add(New Object() {"A", "Passiva"})

            ' The no-type row uses a single space as its code rather than an empty string, so a
            ' stored value must be exactly " " to pair with "(Nessuno)".
            Dim dtTipoCVS As New DataTable
            dtTipoCVS.Columns.Add("cod", GetType(String))
            dtTipoCVS.Columns.Add("val", GetType(String))
            dtTipoCVS.Rows.Add(New Object() {" ", "(Nessuno)"})
            dtTipoCVS.Rows.Add(New Object() {"EMI", "Emissione e regolamento CVS"})
            dtTipoCVS.Rows.Add(New Object() {"INF", "Inferiore al limite CVS"})
            dtTipoCVS.Rows.Add(New Object() {"SNR", "Soggetto non residente"})

            ' The grid's caption is a fixed string and does not go through oApp.Tr like the
            ' columns below.
            grvScad.NTSSetParam(oMenu, "GESTIONE SCADENZIARIO")
            sc_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074894160000, "Conto"), 3)
            ' Numeric columns pass format, length and two decimal bounds. Here the length is 4 and
            ' the bounds are 0 to 9999, which fits four digits; the number columns use length 9
            ' with bounds up to 999999999.
            sc_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074894316000, "Anno P"), "0", 4, 0D, 9999D)
            ' Series columns (sc_alfpar, sc_alfdoc, sc_alfpro) take their length from SerieMaxLen,
            ' so all three follow that single value.
            sc_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074894472000, "S.P"), SerieMaxLen, False)
            sc_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074894628000, "Num. P"), "0", 9, 0D, 999999999D)
            sc_numrata.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074894784000, "N.rata"), "0", 4, 0D, 9999D)
            sc_datsca.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074894940000, "Scadenza"), False)
            sc_causale.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074895096000, "Causale"), 86)
            sc_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074895252000, "Descrizione"), 255, True)
            sc_darave.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128252074895408000, "DA"), dtDaRave, "val", "cod")
            ' Amount columns share oApp.FormatImporti, length 20 and a symmetric range of plus or
            ' minus 9999999999999, so negative amounts are accepted.
            sc_importo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074895564000, "Importo"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_importoda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074895720000, "Importo DA"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_datdoc.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074895876000, "Data Doc"), True)
            sc_alfdoc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074896032000, "S.Doc."), SerieMaxLen, False)
            sc_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074896188000, "Num.Doc"), "0", 9, 0D, 999999999D)
            ' Checkbox columns pass two strings for the two states; most use "S" and "N".
            sc_insolu.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074896344000, "Insoluto"), "S", "N")
            sc_codpaga.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074896500000, "Cod.pag."), 215)
            sc_tippaga.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128252074896656000, "Tipo pag."), dtTPaga, "val", "cod")
            sc_codbanc.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074896812000, "Cod.NS banca"), 62)
            sc_sollec.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074896968000, "N.sollec."), "0", 4, 0D, 9999D)
            sc_codvalu.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074897124000, "Cod. valuta"), 301)
            sc_impval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074897280000, "Imp. valuta"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_impvalda.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074897436000, "Imp. valuta DA"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_codcage.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074897592000, "Cod.agente"), 69)
            sc_abi.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074897748000, "Abi"), 48)
            sc_cab.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074897904000, "Cab"), 49)
            sc_numcc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074898060000, "C/C"), 70, True)
            ' The exchange rate has its own nine-decimal format and a lower bound of 0, so unlike
            ' the amount columns it rejects negative values.
            sc_cambio.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074898372000, "Cambio"), "#,##0.000000000", 20, 0D, 99999999D)
            sc_impfat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074898528000, "Imp.fattura"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            ' This checkbox pairs "S" with "C" rather than "N", so code that reads sc_salcon must
            ' compare against "C".
            sc_salcon.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074898684000, "Notula"), "S", "C")
            sc_banc1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074898840000, "Descr.Banca"), 35, True)
            sc_banc2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074898996000, "Descr.Filiale"), 35, True)
            sc_flsta.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074899152000, "Stampato"), "S", "N")
            sc_fldis.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074899308000, "Autorizzato"), "S", "N")
            sc_flsaldato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074899464000, "Pagato"), "S", "N")
            sc_dtdist.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074899620000, "Data autorizzazione"), True)
            sc_opdist.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074899776000, "Op. autorizzazione"), 20, True)
            sc_dtsaldato.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074899932000, "Data pagam."), True)
            sc_coddest.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074900088000, "Cod.dest.pagam."), 8)
            sc_bolli.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900244000, "Bolli"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_speins.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900400000, "Spese imsol."), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_anneff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900556000, "Anno eff"), "0", 4, 0D, 9999D)
            sc_numeff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900712000, "Num.eff"), "0", 9, 0D, 999999999D)
            sc_anndist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074900868000, "Anno dist"), "0", 4, 0D, 9999D)
            sc_numdist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074901024000, "Num.dist"), "0", 9, 0D, 999999999D)
            sc_datreg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074901180000, "Data reg."), True)
            sc_numreg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074901336000, "Num.reg."), "0", 9, 0D, 999999999D)
            sc_rgsaldato.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074901492000, "Num.reg.pagam."), "0", 9, 0D, 999999999D)
            sc_integr.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074901648000, "Integr."), "S", "N")
            sc_numprot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074901804000, "Num.prot."), "0", 9, 0D, 999999999D)
            sc_ultagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128252074901960000, "Data ult.agg."), False)
            sc_caubloc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074902116000, "Caus.blocco"), "0", 4, 0D, 9999D)
            sc_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074902272000, "Operatore"), 20, False)
            sc_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128252074902428000, "Commessa"), 10)
            sc_subcommeca.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128252074902584000, "Sub.Comm."), 11, False)
            sc_alfpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074902740000, "Serie prot."), SerieMaxLen, False)
            sc_gennac.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128252074902896000, "Gen.nota acc."), "S", "N")
            sc_impabb.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128252074903052000, "Imp.Abbuno"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
            sc_cauval.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128252074903208000, "Cau. valutaria"), 5, True)
            sc_tipcvs.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128252074903364000, "Tipo CVS"), dtTipoCVS, "val", "cod")
            sc_cin.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879308358000, "CIN"), 1, True)
            sc_prefiban.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879590250000, "Prefisso IBAN italia"), 4, True)
            sc_iban.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128378879604446000, "IBAN estero"), 70, True)
            ' The xx_ description columns all pass 0 as their length, where every sc_ string
            ' column passes a positive length or SerieMaxLen.
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481771671268, "Descr. conto"), 0, True)
            xx_causale.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481816203088, "Descr. causale"), 0, True)
            xx_codpaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481841203408, "Descr. pagam."), 0, True)
            xx_codbanc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481864484956, "Descr. ns.banca"), 0, True)
            xx_codvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481919954416, "Descr. valuta"), 0, True)
            xx_coddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129040481972611340, "Descr. destin."), 0, True)

            ' The script hook runs after every control is configured, so it sees the final
            ' settings. It sits inside the Try, so its exceptions go to the same handler.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' The error is reported through GestError with the application's error info and log
            ' file, and the exception is not rethrown.
            Dim sKey As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' This sits outside the Try, and the Catch does not rethrow, so the initialisation bracket
        ' is closed even when setup fails partway.
        InitControlsBeginEndInit(Me, True)
    End Sub
End Class
