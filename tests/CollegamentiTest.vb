Imports Xunit

''' <summary>Links of the e-mail: edit, save, restore, exit, the type combo's layout and the company lock.</summary>
Public Class CollegamentiTest
    ''' <summary>
    ''' Editing the activity link marks changes, fills the description and locks the company combo;
    ''' saving persists the link, restore undoes a later edit, and closing with nothing pending
    ''' shows no prompt.
    ''' </summary>
    <Fact>
    Public Sub CollegamentoSalvatoResta()
        Using env As New Ambiente
            ' Two activities of company 01, so that codes 5 and 6 each resolve to a description.
            env.Sql("INSERT INTO CRACT VALUES ('01', 5, 'Riunione di avvio', ''), ('01', 6, 'Telefonata', '')")
            Dim frm As FRMEMVMAI = env.Apri(1)
            Dim v As NTSXXVMAI = frm.ctlVmai
            Assert.True(v.cbCodditt.Enabled)
            ' Writing NTSTextDB goes through the bound path, so change tracking and the
            ' description lookup run as they would on user input.
            v.edEm_codcrac.NTSTextDB = "5"
            Assert.True(v.oCleVmai.bHasChanges)
            Assert.Equal("Riunione di avvio", v.lbXx_attivita.Text)
            Assert.False(v.cbCodditt.Enabled)
            ' Each confirmation needs its own queued Yes; with the queue empty TestApp answers No
            ' or Cancel and nothing would be saved.
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbSalva.PerformClick()
            Assert.False(v.oCleVmai.bHasChanges)
            Assert.Equal(5L, env.Valore("SELECT em_codcrac FROM EMAILS WHERE em_id = 1"))
            ' Reloading from the database shows that the saved code and its description survive.
            v.Apri()
            Assert.Equal("5", v.edEm_codcrac.Text)
            Assert.Equal("Riunione di avvio", v.lbXx_attivita.Text)
            v.edEm_codcrac.NTSTextDB = "6"
            Assert.Equal("Telefonata", v.lbXx_attivita.Text)
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbRipristina.PerformClick()
            Assert.Equal("5", v.edEm_codcrac.Text)
            Assert.Equal("Riunione di avvio", v.lbXx_attivita.Text)
            ' Messages are cleared so that the empty check below sees only what closing raises.
            env.oApp.Messaggi.Clear()
            frm.Close()
            Assert.Empty(env.oApp.Messaggi)
            Assert.Equal(5L, env.Valore("SELECT em_codcrac FROM EMAILS WHERE em_id = 1"))
        End Using
    End Sub

    ''' <summary>
    ''' Restore drops an unsaved edit; exiting with a pending edit asks whether to save, and with no
    ''' queued answer the edit is expected to be lost and the window closed.
    ''' </summary>
    <Fact>
    Public Sub RipristinoEUscitaSenzaSalvare()
        Using env As New Ambiente
            Dim frm As FRMEMVMAI = env.Apri(1)
            Dim v As NTSXXVMAI = frm.ctlVmai
            v.edEm_codoppo.NTSTextDB = "9"
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbRipristina.PerformClick()
            ' After restore, the dataset row is expected to hold the loaded 0 again, not the typed
            ' 9.
            Assert.Equal(0L, v.dsVmai.Tables("EMAILS").Rows(0)("em_codoppo"))
            Assert.False(v.oCleVmai.bHasChanges)
            v.edEm_codcamp.NTSTextDB = "3"
            v.tlbEsci.PerformClick()
            Assert.Contains("Salvare le modifiche apportate all'e-mail?", env.oApp.Messaggi)
            Assert.Equal(0L, env.Valore("SELECT em_codcamp FROM EMAILS WHERE em_id = 1"))
            Assert.False(frm.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Closing the form, not only pressing the exit button, asks whether to save, and Yes writes
    ''' the pending value.
    ''' </summary>
    <Fact>
    Public Sub ChiusuraSalva()
        Using env As New Ambiente
            Dim frm As FRMEMVMAI = env.Apri(1)
            frm.ctlVmai.edEm_codcamp.NTSTextDB = "3"
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            frm.Close()
            Assert.Equal(3L, env.Valore("SELECT em_codcamp FROM EMAILS WHERE em_id = 1"))
        End Using
    End Sub

    ''' <summary>
    ''' The test gives the type combo its own five codes and checks, for each code, which
    ''' linked-document fields are enabled, which force the zoom and what the label reads.
    ''' </summary>
    <Fact>
    Public Sub TipoDocumentoDisponeICampi()
        Using env As New Ambiente
            env.Email(2, "Seconda", "<p>due</p>")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Dim dt As New DataTable
            dt.Columns.Add("val")
            dt.Columns.Add("cod")
            For Each c As String In {"-", "A", "!", "@", "§"}
                dt.Rows.Add(c, c)
            Next
            v.cbEm_tipork.DataSource = dt
            v.cbEm_tipork.SelectedValue = "!"
            Assert.True(v.edEm_vers.Enabled)
            Assert.True(v.edEm_vers.NTSForzaVisZoom)
            v.cbEm_tipork.SelectedValue = "A"
            Assert.False(v.edEm_vers.Enabled)
            Assert.True(v.edEm_numord.NTSForzaVisZoom)
            v.cbEm_tipork.SelectedValue = "@"
            Assert.Equal("Conto", v.lbXx_numcontr.Text)
            Assert.True(v.edEm_numrata.NTSForzaVisZoom)
            v.cbEm_tipork.SelectedValue = "§"
            Assert.Equal("Contratto", v.lbXx_numcontr.Text)
            Assert.True(v.edEm_numcontr.Enabled)
            Assert.False(v.edEm_numord.Enabled)
            ' Keeps a reference to the current table so the value chosen before moving away and
            ' back can be checked on it; mail 2 exists so that Successivo has a mail to move to.
            Dim dtPrima As DataTable = v.dsVmai.Tables("EMAILS")
            v.tlbSuccessivo.PerformClick()
            v.tlbPrecedente.PerformClick()
            Assert.Equal("§", dtPrima.Rows(0)("em_tipork"))
            v.cbEm_tipork.SelectedValue = "A"
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbSalva.PerformClick()
            Assert.Equal("A", env.Valore("SELECT em_tipork FROM EMAILS WHERE em_id = 1"))
        End Using
    End Sub

    ''' <summary>
    ''' The company combo changes both the viewer's and the entity's current company and counts as a
    ''' change; saving moves the mail, its three recipients and its attachment to company 02.
    ''' </summary>
    <Fact>
    Public Sub DittaSceltaDiventaQuellaCorrente()
        Using env As New Ambiente
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Assert.Equal("01", v.strDitta)
            v.cbCodditt.SelectedValue = "02"
            Assert.Equal("02", v.strDitta)
            Assert.Equal("02", v.oCleVmai.strDittaCorrente)
            Assert.True(v.oCleVmai.bHasChanges)
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbRipristina.PerformClick()
            Assert.Equal("01", v.cbCodditt.SelectedValue)
            v.cbCodditt.SelectedValue = "02"
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbSalva.PerformClick()
            Assert.Equal("02", env.Valore("SELECT codditt FROM EMAILS WHERE em_id = 1"))
            ' Three recipient rows are seeded by Ambiente for mail 1, so all three are expected
            ' under the new company.
            Assert.Equal(3L, env.Valore("SELECT COUNT(*) FROM EMAILDES WHERE codditt = '02' AND em_id = 1"))
            Assert.Equal("02", env.Valore("SELECT codditt FROM EMAILALL WHERE em_id = 1"))
        End Using
    End Sub
End Class
