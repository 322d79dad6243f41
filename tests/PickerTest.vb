Imports Xunit

''' <summary>The pickers of the linked document: due dates, offers, orders, the documents zoom and the standard zoom.</summary>
Public Class PickerTest
    ''' <summary>
    ''' Opens mail 1 with a type combo holding only "-" and the wanted type, then focuses the year
    ''' field so the toolbar zoom opens the picker for that type.
    ''' </summary>
    Private Shared Function Viewer(env As Ambiente, strTipo As String) As NTSXXVMAI
        Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
        Dim dt As New DataTable
        dt.Columns.Add("val")
        dt.Columns.Add("cod")
        For Each c As String In {"-", strTipo}
            dt.Rows.Add(c, c)
        Next
        v.cbEm_tipork.DataSource = dt
        v.cbEm_tipork.SelectedValue = strTipo
        v.edEm_anno.Focus()
        Return v
    End Function

    Private Shared Sub Scegli(g As DataGridView, lRiga As Integer)
        ' Moving CurrentCell changes the row the picker treats as focused; this helper does not
        ' click anything.
        g.CurrentCell = g.Rows(lRiga).Cells(0)
    End Sub

    <Fact>
    Public Sub ScadenzaSceltaTornaNeiCampi()
        Using env As New Ambiente
            env.Sql("INSERT INTO TABPAGA VALUES (5, 'Bonifico')")
            ' Two instalments of party 12 for account 1002 and one instalment for account 1001,
            ' all in the same year and series A.
            For Each r In {({1002, 12, 1, "2026-03-31", 5}), ({1002, 12, 2, "2026-04-30", 5}), ({1001, 30, 1, "2027-01-31", 0})}
                env.Sql("INSERT INTO SCADENZE (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_codpaga) VALUES ('01', @p0, 2026, 'A', @p1, @p2, @p3, @p4)",
                        r(0), r(1), r(2), r(3), r(4))
            Next
            Dim v As NTSXXVMAI = Viewer(env, "@")
            Dim lRighe As New List(Of Integer)
            Ambiente.AlDialogo(Of FRMXXSESC)(Sub(f)
                                                 ' The first search has no filters and finds all 3;
                                                 ' the account and date limits then leave only the
                                                 ' first instalment of 1002, the only one due before
                                                 ' the limit.
                                                 f.cmdRicerca.PerformClick()
                                                 lRighe.Add(f.grvScad.RowCount)
                                                 f.edContoDa.Text = "1002"
                                                 f.edContoA.Text = "1002"
                                                 f.edDataA.Text = "15/04/2026"
                                                 f.cmdRicerca.PerformClick()
                                                 lRighe.Add(f.grvScad.RowCount)
                                                 ' Payment code 5 is shown through its TABPAGA
                                                 ' description.
                                                 Assert.Equal("Bonifico", f.grvScad.GetFocusedRowCellValue(f.xx_codpaga))
                                                 f.cmdSeleziona.PerformClick()
                                             End Sub)
            v.tlbZoom.PerformClick()
            Assert.Equal({3, 1}, lRighe)
            ' Selecting writes the account, year, series, party number and instalment into the
            ' fields and into the mail's row.
            Assert.Equal({"1002", "2026", "A", "12", "1"}, {v.edEm_numcontr.Text, v.edEm_anno.Text, v.edEm_serie.Text, v.edEm_numord.Text, v.edEm_numrata.Text})
            Assert.Equal(12L, v.dsVmai.Tables("EMAILS").Rows(0)("em_numord"))
        End Using
    End Sub

    ''' <summary>
    ''' Confirming an empty result and cancelling the picker are both expected to leave the number
    ''' and the account at 0.
    ''' </summary>
    <Fact>
    Public Sub RicercaVuotaOAnnullaLascianoICampi()
        Using env As New Ambiente
            Dim v As NTSXXVMAI = Viewer(env, "@")
            Ambiente.AlDialogo(Of FRMXXSESC)(Sub(f)
                                                 f.cmdRicerca.PerformClick()
                                                 f.cmdSeleziona.PerformClick()
                                             End Sub)
            v.tlbZoom.PerformClick()
            Ambiente.AlDialogo(Of FRMXXSESC)(Sub(f) f.cmdAnnulla.PerformClick())
            v.tlbZoom.PerformClick()
            Assert.Equal({"0", "0"}, {v.edEm_numord.Text, v.edEm_numcontr.Text})
            ' After a reload the business info panel is expected to be visible.
            v.Apri()
            Assert.True(v.pnInfoBus.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub OffertaSceltaTornaNeiCampi()
        Using env As New Ambiente
            ' Two offers of one year and one offer of the year before, so the year filter leaves
            ' 2.
            env.Sql("INSERT INTO OFFERTE (codditt, of_anno, of_serie, of_numoff, of_vers, of_descr) VALUES ('01', 2026, 'A', 3, 1, 'Prima'), ('01', 2026, 'B', 4, 2, 'Seconda'), ('01', 2025, 'A', 9, 1, 'Vecchia')")
            Dim v As NTSXXVMAI = Viewer(env, "!")
            Ambiente.AlDialogo(Of FRMXXSEOF)(Sub(f)
                                                 f.edAnno.Text = "2026"
                                                 f.cmdRicerca.PerformClick()
                                                 Assert.Equal(2, f.grvOff.RowCount)
                                                 ' Row 1 is the second offer: series B, number 4,
                                                 ' version 2.
                                                 Scegli(f.grOff, 1)
                                                 f.cmdSeleziona.PerformClick()
                                             End Sub)
            v.tlbZoom.PerformClick()
            Assert.Equal({"2026", "B", "4", "2"}, {v.edEm_anno.Text, v.edEm_serie.Text, v.edEm_numord.Text, v.edEm_vers.Text})
            ' The offer description is kept in the xx_offerta column of the mail's row.
            Assert.Equal("Seconda", v.dsVmai.Tables("EMAILS").Rows(0)("xx_offerta"))
        End Using
    End Sub

    <Fact>
    Public Sub OrdineSceltoTornaNeiCampi()
        Using env As New Ambiente
            ' Two orders of type O and one of type R, all series A; only the O rows are expected
            ' in the picker.
            env.Sql("INSERT INTO ORDINI (codditt, or_tipork, or_anno, or_serie, or_numord, or_descr) VALUES ('01', 'O', 2026, 'A', 5, 'Ordine 5'), ('01', 'O', 2026, 'A', 6, 'Ordine 6'), ('01', 'R', 2026, 'A', 7, 'Impegno')")
            Dim v As NTSXXVMAI = Viewer(env, "O")
            v.edEm_serie.NTSTextDB = "A"
            Ambiente.AlDialogo(Of FRMXXSEDO)(Sub(f)
                                                 ' The year is expected to be locked in the order
                                                 ' picker, and the year field is expected to come
                                                 ' back as the current year.
                                                 Assert.False(f.edAnno.Enabled)
                                                 f.cmdRicerca.PerformClick()
                                                 Assert.Equal(2, f.grvOrd.RowCount)
                                                 Scegli(f.grOrd, 1)
                                                 f.cmdSeleziona.PerformClick()
                                             End Sub)
            v.tlbZoom.PerformClick()
            Assert.Equal({Now.Year.ToString(), "A", "6"}, {v.edEm_anno.Text, v.edEm_serie.Text, v.edEm_numord.Text})
        End Using
    End Sub

    <Fact>
    Public Sub ZoomDocumentiDaSerieENumero()
        Using env As New Ambiente
            ' The zoom is expected to offer only type A documents of the current year, which gives
            ' 2 rows here; index 1 takes series B, number 2.
            env.Sql("INSERT INTO DOCUMENTI (codditt, dc_tipork, dc_anno, dc_serie, dc_numdoc, dc_descr) VALUES ('01', 'A', @p0, 'A', 1, 'Fattura 1'), ('01', 'A', @p0, 'B', 2, 'Fattura 2'), ('01', 'B', @p0, 'A', 3, 'DDT 3')", Now.Year)
            Dim v As NTSXXVMAI = Viewer(env, "A")
            Dim lRighe As Integer
            env.oApp.Zoom = Function(dt)
                                lRighe = dt.Rows.Count
                                Return 1
                            End Function
            v.tlbZoom.PerformClick()
            Assert.Equal(2, lRighe)
            Assert.Equal({"B", "2"}, {v.edEm_serie.Text, v.edEm_numord.Text})
            ' Document descriptions go into the same xx_offerta column that offers use.
            Assert.Equal("Fattura 2", v.dsVmai.Tables("EMAILS").Rows(0)("xx_offerta"))
        End Using
    End Sub

    ''' <summary>
    ''' The standard zoom of the activity field lists the activities of the selected company:
    ''' company 02 has two, and index 1 picks code 6.
    ''' </summary>
    <Fact>
    Public Sub ZoomStandardDellAttivita()
        Using env As New Ambiente
            env.Sql("INSERT INTO CRACT VALUES ('01', 5, 'Riunione', ''), ('02', 5, 'Visita', ''), ('02', 6, 'Chiamata', '')")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            v.cbCodditt.SelectedValue = "02"
            ' Made visible because a hidden control cannot take focus, and the zoom follows the
            ' focused field.
            v.edEm_codcrac.Visible = True
            v.edEm_codcrac.Focus()
            Dim lRighe As Integer
            env.oApp.Zoom = Function(dt)
                                lRighe = dt.Rows.Count
                                Return 1
                            End Function
            v.tlbZoom.PerformClick()
            Assert.Equal(2, lRighe)
            Assert.Equal("6", v.edEm_codcrac.Text)
            Assert.Equal("Chiamata", v.dsVmai.Tables("EMAILS").Rows(0)("xx_attivita"))
        End Using
    End Sub
End Class
