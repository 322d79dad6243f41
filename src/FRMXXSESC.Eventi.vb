' A lookup form that searches rows by account, date and other numeric ranges and hands the chosen
' row back through oPar. Search fills dsSesc from oCleVmai.ZoomSesc and binds its "SESC" table to
' the grid through dcSesc. Select, Enter on the grid or a double-click on it copies five cells of
' the focused row into oPar, sets bPar1 True and closes. Cancel sets bPar1 False and closes.
' Select reads dsSesc, so a search must run first.
Imports SytaVan.CLN__STD
Partial Public Class FRMXXSESC
    Inherits FRM__CHIL

    Public Overridable Sub FRMXXSESC_Load _
                (ByVal sender As System.Object, _
                ByVal e As System.EventArgs) _
                Handles MyBase.Load

        Dim strRis As String

        Try
            ' The default account range of 0 to 999999999 takes in every account until the user
            ' narrows it.
            edContoDa.Text = "0"
            edContoA.Text = "999999999"
            ' The default date range runs from 1 January of the current year to 31/12/2099, with
            ' both values passed through IntSetDate.
            edDataDa.Text = IntSetDate("01/01/" & Now.Year)
            edDataA.Text = IntSetDate("31/12/2099")
            GctlTipoDoc = " "
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
        Catch Err As Exception
            strRis = GestError(Err, Me, "", oApp.InfoError, _
                               oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdSeleziona_Click _
                (ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles cmdSeleziona.Click

        ' Before any search, dsSesc is Nothing, so the click does nothing and the form stays open.
        If dsSesc Is Nothing Then
        Else
            If dsSesc.Tables("SESC").Rows.Count > 0 Then
                oPar.bPar1 = True
                oPar.strPar1 = grvScad.GetFocusedRowCellValue(sc_conto).ToString
                oPar.strPar2 = grvScad.GetFocusedRowCellValue(sc_alfpar).ToString
                oPar.strPar3 = grvScad.GetFocusedRowCellValue(sc_numpar).ToString
                oPar.strPar4 = grvScad.GetFocusedRowCellValue(sc_numrata).ToString
                oPar.strPar5 = grvScad.GetFocusedRowCellValue(sc_annpar).ToString
            Else
                ' An empty result still closes the form, leaving bPar1 False for the caller.
                oPar.bPar1 = False
            End If
            Close()
        End If

    End Sub
    Public Overridable Sub cmdAnnulla_Click _
                (ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles cmdAnnulla.Click

        oPar.bPar1 = False
        Me.Close()

    End Sub

    Public Overridable Sub cmdRicerca_Click _
                (ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles cmdRicerca.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            ' The dates go in as text and every other filter goes through NTSCInt.
            dsSesc = oCleVmai.ZoomSesc _
                    (NTSCInt(edContoDa.Text), NTSCInt(edContoA.Text), _
                     edDataDa.Text, edDataA.Text, _
                     NTSCInt(edDaPaga.Text), NTSCInt(edAPaga.Text), _
                     NTSCInt(edBanca.Text), DittaCorrente)
            dcSesc.DataSource = dsSesc.Tables("SESC")
            ' AcceptChanges marks the fresh rows as unchanged before binding.
            dsSesc.AcceptChanges()
            grScad.DataSource = dcSesc
            If grvScad.RowCount > 0 Then
                grvScad.Focus()
            End If
            Me.Cursor = Cursors.Default
        Catch Err As Exception
            Dim strRis As String
            strRis = GestError(Err, Me, "", oApp.InfoError, _
                               oApp.ErrorLogFile, True)
            ' The cursor is reset here too, so a failed search doesn't leave the wait cursor
            ' showing.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub edContoDa_Validated _
                (ByVal sender As Object, _
                ByVal e As System.EventArgs) _
                Handles edContoDa.Validated

        Try
            ' A non-zero start account is copied to the end, making a single-account search. For
            ' example, typing 1200 gives the range 1200 to 1200, while 0 leaves the end untouched.
            If edContoDa.Text <> "0" Then
                edContoA.Text = edContoDa.Text
            End If
        Catch Err As Exception
            Dim strRis As String
            strRis = GestError(Err, Me, "", oApp.InfoError, _
                               oApp.ErrorLogFile, True)
        End Try

    End Sub
    Public Overridable Sub grvScad_KeyDown _
            (ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles grvScad.KeyDown

        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter selects only when the grid has focus and at least one row.
                If grvScad.Focused And grvScad.RowCount > 0 Then
                    cmdSeleziona_Click(Me, Nothing)
                End If
            End If
        Catch Err As Exception
            Dim strRis As String
            strRis = GestError(Err, Me, "", oApp.InfoError, _
                               oApp.ErrorLogFile, True)
        End Try

    End Sub
    Public Overridable Sub grScad_MouseDoubleClick _
            (ByVal sender As Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles grScad.MouseDoubleClick

        Try
            ' No row check is made here, so a double-click after a search with no rows closes with
            ' bPar1 False.
            cmdSeleziona_Click(Me, Nothing)
        Catch Err As Exception
            Dim strRis As String
            strRis = GestError(Err, Me, "", oApp.InfoError, _
                               oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
