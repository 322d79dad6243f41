Imports SytaVan.CLN__STD

''' <summary>
''' Order picker dialog. The caller passes order type, series and year in oPar, and after the form
''' closes reads bPar1 to learn whether a row was chosen. The chosen series, year and number come
''' back in strPar2, strPar3 and strPar4. Load fills the filters and locks the year, and Search asks
''' oCleVmai.ZoomOrdini for the ORDINI table and binds it to the grid through dcOrd. Enter, a
''' double-click and the Select button all route through cmdSeleziona_Click. Init and InitEntity
''' must both run before the form is shown, because Load reads oPar and Search calls oCleVmai.
''' </summary>
Public Class FRMXXSEDO
    Inherits FRM__CHIL

#Region "Variables"
    Public oPar As CLE__CLDP
    Public oCleVmai As CLEXXVMAI
#End Region
#Region "Objects"
    Public dsOrd As DataSet
    Public dcOrd As New BindingSource
#End Region

    ''' <summary>
    ''' Returns True only when every step completes. After GestError handles an exception, the
    ''' function falls through to the Boolean default, False.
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

            ' oPar porta in ingresso tipo ordine (strPar1), serie (strPar2) e anno (strPar3).
            oPar = Param
            Call Me.InitControls()

            Return True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef cleVmai As CLEXXVMAI)
        oCleVmai = cleVmai
        ' Each call adds another RemoteEvent subscription without removing an earlier one.
        AddHandler oCleVmai.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 129410251436093750, "Anno"), "0", 4, 0D, 9999D)
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 129410251436250000, "Serie"), SerieMaxLen)

            grvOrd.NTSSetParam(oMenu, "SCELTA ORDINE")
            or_tipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129410251436406250, "Tipo"), 1, True)
            or_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129410251436562500, "Anno"), "0", 4, 0D, 9999D)
            or_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129410251436718750, "Serie"), SerieMaxLen, True)
            or_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129410251436875000, "Num. ordine"), "0", 9, 0D, 999999999D)
            or_dtord.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129410251437031250, "Data ordine"), True)
            or_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129410251437187500, "Conto"), 3)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129410251437343750, "Descr. conto"), 0, True)
            or_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129410251437500000, "Descrizione"), 255, True)

            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXSEDO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            edSerie.Text = NTSCStr(oPar.strPar2)
            ' NTSCInt turns the year slot into a number. When that number is 0, as for a caller
            ' passing "0", the current year is used; otherwise the slot's text is shown as given.
            If NTSCInt(oPar.strPar3) = 0 Then
                edAnno.Text = Now.Year.ToString
            Else
                edAnno.Text = oPar.strPar3
            End If
            ' Il chiamante tiene l'anno che passa: la ricerca resta su quello.
            edAnno.Enabled = False
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The type filter comes straight from strPar1 and cannot be changed on this form; the
            ' series is trimmed before the query.
            dsOrd = oCleVmai.ZoomOrdini(DittaCorrente, NTSCStr(oPar.strPar1), NTSCInt(edAnno.Text), edSerie.Text.Trim)
            dcOrd.DataSource = dsOrd.Tables("ORDINI")
            ' AcceptChanges marks the loaded rows unchanged before binding. Focusing a non-empty
            ' grid lets Enter pick the first row at once.
            dsOrd.AcceptChanges()
            grOrd.DataSource = dcOrd
            If grvOrd.RowCount > 0 Then grvOrd.Focus()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' There is no Finally block, so the cursor is restored on the error path as well as on
            ' success.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Try
            ' Prima della ricerca la finestra resta aperta; una ricerca vuota chiude senza scelta.
            If dsOrd Is Nothing Then Exit Sub
            ' The count is taken on the ORDINI table, not the grid view. strPar1 is not written,
            ' so the caller still holds the type it passed in, while strPar2 and strPar3 are
            ' overwritten with the chosen row's series and year.
            If dsOrd.Tables("ORDINI").Rows.Count > 0 Then
                oPar.bPar1 = True
                oPar.strPar2 = NTSCStr(grvOrd.GetFocusedRowCellValue(or_serie))
                oPar.strPar3 = NTSCStr(grvOrd.GetFocusedRowCellValue(or_anno))
                oPar.strPar4 = NTSCStr(grvOrd.GetFocusedRowCellValue(or_numord))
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

    Public Overridable Sub grvOrd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grvOrd.KeyDown
        Try
            ' Enter acts only while the grid has focus and holds rows, so it cannot close the form
            ' before a search has returned data.
            If e.KeyCode = Keys.Enter AndAlso grvOrd.Focused AndAlso grvOrd.RowCount > 0 Then cmdSeleziona_Click(Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grOrd_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grOrd.MouseDoubleClick
        Try
            ' A double-click calls the selection with no row check. Before any search it does
            ' nothing; after an empty search it closes with bPar1 False.
            cmdSeleziona_Click(Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
