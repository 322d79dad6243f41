Imports SytaVan.CLN__STD

''' <summary>
''' Offer picker dialog. Load sets the year filter to the current year and clears the series. Search
''' fills the grid from the OFFERTE table returned by oCleVmai.ZoomOfferte, and the Select button,
''' Enter on the grid and a double-click all end in cmdSeleziona_Click. The result goes back in
''' oPar: bPar1 tells whether a row was chosen, and strPar5, strPar2, strPar3 and strPar4 hold its
''' year, series, number and version. Init and InitEntity must both run before the form is shown,
''' since Search calls oCleVmai and the closing handlers write to oPar.
''' </summary>
Public Class FRMXXSEOF
    Inherits FRM__CHIL

#Region "Variables"
    Public oPar As CLE__CLDP
    Public oCleVmai As CLEXXVMAI
#End Region
#Region "Objects"
    Public dsOff As DataSet
    Public dcOff As New BindingSource
#End Region

    ''' <summary>
    ''' Returns True only on success. When GestError handles an exception, the function returns
    ''' False by falling through.
    ''' </summary>
    Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta = "" Then
                DittaCorrente = oApp.Ditta
            Else
                DittaCorrente = Ditta
            End If

            Me.InitializeComponent()
            Me.MinimumSize = Me.Size

            ' No input is read from oPar here; the form only writes the result slots into it when
            ' it closes.
            oPar = Param
            Call Me.InitControls()

            Return True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef cleVmai As CLEXXVMAI)
        oCleVmai = cleVmai
        ' Repeated calls stack RemoteEvent subscriptions, and earlier ones are not removed.
        AddHandler oCleVmai.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 129410245187031250, "Anno"), "0", 4, 0D, 9999D)
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 129410245187187500, "Serie"), SerieMaxLen)

            grvOff.NTSSetParam(oMenu, "SCELTA OFFERTA")
            of_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129410245187343750, "Anno"), "0", 4, 0D, 9999D)
            of_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129410245187500000, "Serie"), SerieMaxLen, True)
            of_numoff.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129410245187656250, "Num. offerta"), "0", 9, 0D, 999999999D)
            of_vers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129410245187812500, "Versione"), "0", 4, 0D, 9999D)
            of_dtoff.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129410245187968750, "Data offerta"), True)
            of_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129410245188125000, "Conto"), 3)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129410245188281250, "Descr. conto"), 0, True)
            of_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129410245188437500, "Descrizione"), 255, True)

            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXSEOF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The year starts at the current one and the series starts blank. Both stay editable,
            ' because the caller passes no filters.
            edAnno.Text = Now.Year.ToString
            edSerie.Text = ""
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The search filters only by year and trimmed series, and NTSCInt converts the year
            ' text before the query.
            dsOff = oCleVmai.ZoomOfferte(DittaCorrente, NTSCInt(edAnno.Text), edSerie.Text.Trim)
            dcOff.DataSource = dsOff.Tables("OFFERTE")
            ' Rows are marked unchanged before the grid is bound. A non-empty result moves focus
            ' to the grid so Enter can select at once.
            dsOff.AcceptChanges()
            grOff.DataSource = dcOff
            If grvOff.RowCount > 0 Then grvOff.Focus()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' The cursor is reset here too, because an error skips the reset inside the Try block.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Try
            ' Prima della ricerca la finestra resta aperta; una ricerca vuota chiude senza scelta.
            If dsOff Is Nothing Then Exit Sub
            If dsOff.Tables("OFFERTE").Rows.Count > 0 Then
                oPar.bPar1 = True
                ' Year goes to strPar5 and version to strPar4, so the caller must read these slots
                ' rather than follow the grid's column order. The count checks the OFFERTE table,
                ' not the rows shown.
                oPar.strPar5 = NTSCStr(grvOff.GetFocusedRowCellValue(of_anno))
                oPar.strPar2 = NTSCStr(grvOff.GetFocusedRowCellValue(of_serie))
                oPar.strPar3 = NTSCStr(grvOff.GetFocusedRowCellValue(of_numoff))
                oPar.strPar4 = NTSCStr(grvOff.GetFocusedRowCellValue(of_vers))
            Else
                oPar.bPar1 = False
            End If
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        oPar.bPar1 = False
        Me.Close()
    End Sub

    Public Overridable Sub grvOff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grvOff.KeyDown
        Try
            ' Enter triggers a selection only when the grid has focus and at least one row.
            If e.KeyCode = Keys.Enter AndAlso grvOff.Focused AndAlso grvOff.RowCount > 0 Then cmdSeleziona_Click(Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grOff_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grOff.MouseDoubleClick
        Try
            ' There is no row check here. Before a search the selection call returns at once;
            ' after an empty search it closes with bPar1 False.
            cmdSeleziona_Click(Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
