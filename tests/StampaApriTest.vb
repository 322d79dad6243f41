Imports System.IO
Imports Xunit

''' <summary>Print preview and the buttons that open the linked document, activity and opportunity.</summary>
Public Class StampaApriTest
    <Fact>
    Public Sub AnteprimaConIntestazioneEStampa()
        Using env As New Ambiente
            env.Sql("INSERT INTO CRACT VALUES ('01', 5, 'Riunione di avvio', '')")
            ' The object tag with id ieooui is checked to be absent from the printed file, and the
            ' opportunity code 99 lets the test check that the activity heading uses the activity
            ' code 5, not 99.
            env.Sql("UPDATE EMAILS SET em_codcrac = 5, em_codoppo = 99, em_testomsg = '<html><body><object id=ieooui classid=x></object><p>Testo della mail</p></body></html>' WHERE em_id = 1")
            ' A second email gives the Next button a record to move to at the end of the test.
            env.Email(2, "Seconda", "<p>due</p>")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Dim strPagina As String = ""
            ' The print file is deleted first, so the read below can only see what this test's
            ' print click wrote, not a file left by an earlier run.
            File.Delete(HtmlView.PrintFile)
            ' The handler is registered before the print click that opens the preview. It captures
            ' the preview text, prints, then closes the form.
            Ambiente.AlDialogo(Of FRMXXPRIN)(Sub(f)
                                                 strPagina = f.wbPrint.Text
                                                 f.tlbStampa.PerformClick()
                                                 f.tlbEsci.PerformClick()
                                             End Sub)
            v.tlbStampa.PerformClick()
            Assert.Contains("Da: Mario Rossi", strPagina)
            Assert.Contains("A: Anna Operatrice, Verdi Lead", strPagina)
            Assert.Contains("Cc: Carla Copia", strPagina)
            Assert.Contains("Attività: 5 - Riunione di avvio", strPagina)
            Assert.DoesNotContain("99 - Riunione", strPagina)
            Assert.Contains("Inviato: " & v.lbEm_dtorsent.Text, strPagina)
            ' The subject line must come before the message body in the preview heading.
            Assert.True(strPagina.IndexOf("Oggetto: Offerta di dicembre") < strPagina.IndexOf("Testo della mail"))
            Dim strStampa As String = File.ReadAllText(HtmlView.PrintFile)
            Assert.Contains("Testo della mail", strStampa)
            Assert.DoesNotContain("ieooui", strStampa)
            v.tlbSuccessivo.PerformClick()
            Assert.True(v.pnInfoBus.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Each code fills both the value and the display column, so SelectedValue can later be set
    ''' straight to a code. Any previous data source is replaced.
    ''' </summary>
    Private Shared Sub Tipi(v As NTSXXVMAI, ParamArray codici() As String)
        Dim dt As New DataTable
        dt.Columns.Add("val")
        dt.Columns.Add("cod")
        For Each c As String In codici
            dt.Rows.Add(c, c)
        Next
        v.cbEm_tipork.DataSource = dt
    End Sub

    <Fact>
    Public Sub ApriDocumentoAttivitaEOpportunitaNominanoProgrammaEChiave()
        Using env As New Ambiente
            env.Sql("UPDATE EMAILS SET em_tipork = 'U', em_anno = 2026, em_serie = 'A', em_numord = 12, em_codcrac = 5, em_codoppo = 8 WHERE em_id = 1")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Tipi(v, "-", "U", "@")
            v.cbEm_tipork.SelectedValue = "U"
            v.tlbApriDoc.PerformClick()
            v.tlbApriAtt.PerformClick()
            v.tlbApriOppo.PerformClick()
            ' Messages come in click order. The document key carries year 2026, series A and
            ' number 12 padded to nine digits (000000012), and it uses T although em_tipork is U.
            Assert.Equal({"Gestione documenti di magazzino: BSVEBOLL.CLSVEBOLL non è in questo modulo. Chiave: APRI;T;2026;A;000000012;",
                          "Gestione attività: SytaVan.FRMCRCRAC non è in questo modulo. Chiave: APRI;5",
                          "Gestione opportunità: SytaVan.FRMCROPPO non è in questo modulo. Chiave: APRI;8"}, env.oApp.Messaggi)
        End Using
    End Sub

    <Fact>
    Public Sub ScadenzaApreLaPrimaNotaOLoDice()
        Using env As New Ambiente
            ' The row matches the email on account 1002, year 2026, series A, number 12 and
            ' instalment 2.
            env.Sql("INSERT INTO SCADENZE (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_datreg, sc_numreg) " &
                    "VALUES ('01', 1002, 2026, 'A', 12, 2, '2026-12-31', '2026-11-05 00:00:00', 42)")
            env.Sql("UPDATE EMAILS SET em_tipork = '@', em_anno = 2026, em_serie = 'A', em_numord = 12, em_numrata = 2, em_numcontr = 1002 WHERE em_id = 1")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Tipi(v, "-", "@")
            v.cbEm_tipork.SelectedValue = "@"
            v.tlbApriDoc.PerformClick()
            ' The key is the registration date 2026-11-05 written as 05/11/2026, followed by
            ' registration number 42 padded to six digits.
            Assert.Equal("Gestione prima nota: BSCGPRIN.CLSCGPRIN non è in questo modulo. Chiave: APRI;05/11/2026;000042", env.oApp.Messaggi.Last())
            ' No instalment 3 exists for this item, so the lookup fails and the message says so.
            v.edEm_numrata.NTSTextDB = "3"
            v.tlbApriDoc.PerformClick()
            Assert.StartsWith("Non è stato possibile trovare la registrazione di prima nota", env.oApp.Messaggi.Last())
        End Using
    End Sub
End Class
