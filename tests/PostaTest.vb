Imports Xunit

''' <summary>Previous/next, read and receipts, delete, encoding, copy.</summary>
Public Class PostaTest
    ''' <summary>
    ''' Mails 2 and 3 join mail 1 in the inbox, while mail 4 sits in another folder.
    ''' </summary>
    Private Shared Sub TreEmail(env As Ambiente)
        env.Email(2, "Seconda", "<p>due</p>")
        env.Email(3, "Terza", "<p>tre</p>")
        env.Email(4, "Altrove", "<p>quattro</p>", "Archivio")
    End Sub

    ''' <summary>
    ''' Navigation stays inside the folder and stops at its ends: from 2, next reaches 3, and a
    ''' second next stays there since 4 is elsewhere; three previous stop at 1.
    ''' </summary>
    <Fact>
    Public Sub PrecedenteESuccessivaScorronoLaCartellaEFermanoAiCapi()
        Using env As New Ambiente
            TreEmail(env)
            Dim v As NTSXXVMAI = env.Apri(2).ctlVmai
            v.tlbSuccessivo.PerformClick()
            Assert.Equal("Terza", v.lbEm_oggetto.Text)
            v.tlbSuccessivo.PerformClick()
            Assert.Equal(3, v.lIdEmail)
            v.tlbPrecedente.PerformClick()
            v.tlbPrecedente.PerformClick()
            v.tlbPrecedente.PerformClick()
            Assert.Equal("Offerta di dicembre", v.lbEm_oggetto.Text)
            Assert.Equal(1, v.lIdEmail)
        End Using
    End Sub

    <Fact>
    Public Sub DaLeggereELettaCambianoEtichettaEColonna()
        Using env As New Ambiente
            Dim frm As FRMEMVMAI = env.Apri(1)
            Dim v As NTSXXVMAI = frm.ctlVmai
            ' The unread button toggles: the first click sets N and shows the label, the second
            ' sets S and hides it.
            v.tlbNonLetta.PerformClick()
            Assert.True(v.lbNoLetta.Visible)
            Assert.Equal("N", env.Valore("SELECT em_letta FROM EMAILS WHERE em_id = 1"))
            v.tlbNonLetta.PerformClick()
            Assert.False(v.lbNoLetta.Visible)
            Assert.Equal("S", env.Valore("SELECT em_letta FROM EMAILS WHERE em_id = 1"))
            ' The wait lasts longer than the time after which an open mail is marked read; an
            ' unread mark set after it must still read N after closing.
            Ambiente.Attendi(3300)
            v.tlbNonLetta.PerformClick()
            frm.Close()
            Assert.Equal("N", env.Valore("SELECT em_letta FROM EMAILS WHERE em_id = 1"))
        End Using
    End Sub

    <Fact>
    Public Sub LasciataDopoIlTimerDiventaLetta()
        Using env As New Ambiente
            TreEmail(env)
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Ambiente.Attendi(3300)
            v.tlbSuccessivo.PerformClick()
            Assert.Equal("S", env.Valore("SELECT em_letta FROM EMAILS WHERE em_id = 1"))
            Ambiente.Attendi(2000)
            v.tlbSuccessivo.PerformClick()
            Ambiente.Attendi(1500)
            v.tlbPrecedente.PerformClick()
            Assert.Equal("N", env.Valore("SELECT em_letta FROM EMAILS WHERE em_id = 2"))
            Assert.Equal("N", env.Valore("SELECT em_letta FROM EMAILS WHERE em_id = 3"))
        End Using
    End Sub

    <Fact>
    Public Sub RicevutaDiLetturaSiInviaNellaPostaInUscita()
        Using env As New Ambiente
            ' em_richric holds the address that asked for a read receipt.
            env.Sql("UPDATE EMAILS SET em_richric = 'rossi@forniture.it' WHERE em_id = 1")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            ' The first click marks the mail unread with no prompt; the second marks it read and
            ' asks about the receipt, which is answered Yes.
            v.tlbNonLetta.PerformClick()
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbNonLetta.PerformClick()
            Assert.Contains(env.oApp.Messaggi, Function(m) m.StartsWith("Il mittente ha richiesto la notifica di lettura."))
            ' Once sent, the request is cleared, and the receipt goes to the outbox with the
            ' subject prefixed by Letto and the requester as its recipient.
            Assert.Equal("", env.Valore("SELECT em_richric FROM EMAILS WHERE em_id = 1"))
            Dim lRicevuta As Object = env.Valore("SELECT em_id FROM EMAILS WHERE em_cartella = 'Posta in uscita' AND em_oggetto = 'Letto: Offerta di dicembre'")
            Assert.NotNull(lRicevuta)
            Assert.Equal("rossi@forniture.it", env.Valore("SELECT emd_dest FROM EMAILDES WHERE em_id = @p0", lRicevuta))
            env.Email(9, "Seconda", "<p>due</p>")
            env.Sql("UPDATE EMAILS SET em_richric = 'rossi@forniture.it' WHERE em_id = 9")
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            ' Closing right after opening still marks the mail read, and the queued Yes sends its
            ' receipt.
            env.Apri(9).Close()
            Assert.Equal("S", env.Valore("SELECT em_letta FROM EMAILS WHERE em_id = 9"))
            Assert.NotNull(env.Valore("SELECT em_id FROM EMAILS WHERE em_cartella = 'Posta in uscita' AND em_oggetto = 'Letto: Seconda'"))
        End Using
    End Sub

    <Fact>
    Public Sub RicevutaRifiutataOAnnullataOSpenta()
        Using env As New Ambiente
            env.Sql("UPDATE EMAILS SET em_richric = 'rossi@forniture.it' WHERE em_id = 1")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            ' With the queue empty the prompt gets the harness default and the request is expected
            ' to be kept; an explicit No then clears it without sending anything.
            v.ChiediNotificaLettura()
            Assert.Equal(1, env.oApp.Messaggi.Count)
            Assert.Equal("rossi@forniture.it", env.Valore("SELECT em_richric FROM EMAILS WHERE em_id = 1"))
            env.oApp.Risposte.Enqueue(DialogResult.No)
            v.ChiediNotificaLettura()
            Assert.Equal(2, env.oApp.Messaggi.Count)
            Assert.Equal("", env.Valore("SELECT em_richric FROM EMAILS WHERE em_id = 1"))
            Assert.Null(env.Valore("SELECT em_id FROM EMAILS WHERE em_cartella = 'Posta in uscita'"))
        End Using
        ' A new environment, so the option is stored before the viewer reads its settings.
        Using env As New Ambiente
            env.Sql("UPDATE EMAILS SET em_richric = 'rossi@forniture.it' WHERE em_id = 1")
            ' With NoRichiestaConfermaLettura set to -1, no receipt prompt is shown.
            env.Sql("INSERT INTO SETTINGS VALUES ('BSEMVMAI', 'OPZIONI', '.', 'NoRichiestaConfermaLettura', '-1')")
            env.Apri(1).ctlVmai.ChiediNotificaLettura()
            Assert.Empty(env.oApp.Messaggi)
        End Using
    End Sub

    ''' <summary>
    ''' Deleting from a normal folder moves the mail to Cestino and shows the previous mail;
    ''' deleting from Cestino removes the mail, its recipients and its attachments.
    ''' </summary>
    <Fact>
    Public Sub CancellaSpostaNelCestinoPoiEliminaDefinitivamente()
        Using env As New Ambiente
            TreEmail(env)
            Dim v As NTSXXVMAI = env.Apri(2).ctlVmai
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbCancella.PerformClick()
            Assert.Equal("Cestino", env.Valore("SELECT em_cartella FROM EMAILS WHERE em_id = 2"))
            Assert.Equal(1, v.lIdEmail)
            ' Puts mail 1 in the trash and removes mail 2, so the second delete leaves no mail to
            ' show, hence the message.
            env.Sql("UPDATE EMAILS SET em_cartella = 'Cestino' WHERE em_id = 1")
            env.Sql("DELETE FROM EMAILS WHERE em_id = 2")
            v.lIdEmail = 1
            v.Apri()
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbCancella.PerformClick()
            Assert.Null(env.Valore("SELECT em_id FROM EMAILS WHERE em_id = 1"))
            Assert.Equal(0L, env.Valore("SELECT COUNT(*) FROM EMAILDES WHERE em_id = 1"))
            Assert.Equal(0L, env.Valore("SELECT COUNT(*) FROM EMAILALL WHERE em_id = 1"))
            Assert.Contains("Non sono presenti e-mail da visualizzare", env.oApp.Messaggi)
        End Using
    End Sub

    <Fact>
    Public Sub CancellaSenzaConfermaNonToccaNiente()
        Using env As New Ambiente
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            ' With no queued answer the confirmation gets the default, and the mail is expected to
            ' stay in its folder.
            v.tlbCancella.PerformClick()
            Assert.Equal("Posta in arrivo", env.Valore("SELECT em_cartella FROM EMAILS WHERE em_id = 1"))
        End Using
    End Sub

    ''' <summary>
    ''' Encoding removes the charset meta from the displayed page and from the stored body, hides
    ''' the button and keeps the attachment list.
    ''' </summary>
    <Fact>
    Public Sub CodificaTogliePaginaEColonnaDelCharset()
        Using env As New Ambiente
            env.Email(2, "Seconda", "<html><head><meta content=""text/html;charset=iso-8859-1""></head><body>due</body></html>")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            v.tlbEncoding.PerformClick()
            Ambiente.Attendi()
            Assert.DoesNotContain("charset", v.wbEmail.DocumentHtml)
            Assert.DoesNotContain("charset", CStr(v.dsVmai.Tables("EMAILS").Rows(0)("em_testomsg")))
            Assert.Contains("Testo della mail", v.wbEmail.Text)
            Assert.False(v.tlbEncoding.Visible)
            ' Empty texts are filtered out, so blank controls in the panel do not affect the
            ' check.
            Assert.Equal({"doc.txt (3 KB)"}, Ambiente.Testi(v.pnAllegati).Where(Function(t) t <> ""))
            v.tlbSuccessivo.PerformClick()
            Ambiente.Attendi()
            ' On mail 2, whose meta has no space before charset, encoding again must not change
            ' the info panel's height.
            Dim lAltezza As Integer = v.pnInfo.Height
            v.tlbEncoding.PerformClick()
            Ambiente.Attendi()
            Assert.Equal(lAltezza, v.pnInfo.Height)
            Assert.DoesNotContain("charset", v.wbEmail.DocumentHtml)
        End Using
    End Sub

    <Fact>
    Public Sub CtrlCCopiaIlTestoSelezionato()
        Using env As New Ambiente
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            ' Selects the first five characters of the body.
            v.wbEmail.Select(0, 5)
            ' The key handler is called directly with Ctrl+C, which is expected to copy the
            ' selection.
            v.wbEmail_PreviewKeyDown(v.wbEmail, New PreviewKeyDownEventArgs(Keys.Control Or Keys.C))
            Assert.Equal("Testo", Clipboard.GetText())
            ' With an empty selection, real Ctrl+C keystrokes are expected to leave the clipboard
            ' unchanged.
            v.wbEmail.Select(0, 0)
            Ambiente.Tasti(v.wbEmail, "^c")
            Assert.Equal("Testo", Clipboard.GetText())
        End Using
    End Sub
End Class
