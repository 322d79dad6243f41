Imports System.IO
Imports Xunit

''' <summary>Attachments, contacts, references, meeting answers, reply and forward.</summary>
Public Class AllegatiContattiTest
    ''' <summary>
    ''' Returns the first label in pnAllegati whose text starts with the prefix; First throws when
    ''' none matches, so a missing attachment fails the test here and not at a later assertion.
    ''' </summary>
    Private Shared Function Etichetta(v As NTSXXVMAI, strInizio As String) As NTSLabel
        Return v.pnAllegati.Controls.OfType(Of NTSLabel)().First(Function(l) l.Text.StartsWith(strInizio))
    End Function

    <Fact>
    Public Sub AllegatoSiApreESiSalvaUguale()
        Using env As New Ambiente
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Dim lb As NTSLabel = Etichetta(v, "doc.txt")
            ' The first double-click must start exactly one program, with the label's Tag as its
            ' argument, so Avviati holds that single value.
            v.Allegato_DoubleClick(lb, EventArgs.Empty)
            Assert.Equal({lb.Tag.ToString()}, env.oApp.Avviati)
            ' With NessunProgramma set, the same double-click is expected to give only the
            ' no-application message instead.
            env.oApp.NessunProgramma = True
            v.Allegato_DoubleClick(lb, EventArgs.Empty)
            Assert.Equal({"Al file non è associata nessuna applicazione in grado di aprirlo."}, env.oApp.Messaggi)
            ' Messaggi is emptied so the later Contains check on the replace question cannot match
            ' an earlier message.
            env.oApp.Messaggi.Clear()
            Dim strCopia As String = Path.Combine(env.Dir, "copia.txt")
            ' The save dialog answer is shared, so the Finally resets it to Nothing and later
            ' tests do not inherit this path and OK result.
            NTSSaveFileDialog.Answer = Function(d)
                                           d.FileName = strCopia
                                           Return DialogResult.OK
                                       End Function
            Try
                ' The right click picks the label as the file that tlbSalvaFile saves; the first
                ' save writes the 3000 x characters into copia.txt.
                v.File_MouseClick(lb, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
                v.tlbSalvaFile.PerformClick()
                Assert.Equal(New String("x"c, 3000), File.ReadAllText(strCopia))
                ' Changing the copy makes the second save meet an existing file: the replace
                ' question is asked, and the content stays "altro".
                File.WriteAllText(strCopia, "altro")
                v.tlbSalvaFile.PerformClick()
                Assert.Equal("altro", File.ReadAllText(strCopia))
                Assert.Contains("Esiste già un file con questo nome." & vbCrLf & "Sostituirlo?", env.oApp.Messaggi)
            Finally
                NTSSaveFileDialog.Answer = Nothing
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EmailAllegataSiApreInUnaNuovaFinestra()
        Using env As New Ambiente
            env.Email(5, "Inoltrata", "<p>interna</p>", "Allegate")
            ' Each embedded email is tied to email 1 by an EMAILALL row whose placeholder ends
            ' with the same number as its em_idmsgserver (2 for email 5, 3 for email 6).
            env.Sql("UPDATE EMAILS SET em_idmsgserver = 'msg1_rfc822_1_2' WHERE em_id = 5")
            env.Sql("INSERT INTO EMAILALL VALUES ('01', 1, 2, 'm1', '<BNET_EMAIL_ALLEGATA_2>', '')")
            ' Email 6 has an empty subject, so its attachment label is expected to read "(Nessun
            ' oggetto)".
            env.Email(6, "", "<p>senza oggetto</p>", "Allegate")
            env.Sql("UPDATE EMAILS SET em_idmsgserver = 'msg1_rfc822_1_3' WHERE em_id = 6")
            env.Sql("INSERT INTO EMAILALL VALUES ('01', 1, 3, 'm1', '<BNET_EMAIL_ALLEGATA_3>', '')")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Assert.Contains("(Nessun oggetto)", Ambiente.Testi(v.pnAllegati))
            v.Allegato_DoubleClick(Etichetta(v, "Inoltrata"), EventArgs.Empty)
            ' Attendi lets the opening finish before the newest FRMEMVMAI is taken from OpenForms
            ' and checked for id 5 and its subject.
            Ambiente.Attendi()
            Dim frm2 As FRMEMVMAI = Application.OpenForms.OfType(Of FRMEMVMAI)().Last()
            Assert.Equal(5, frm2.ctlVmai.lIdEmail)
            Assert.Equal("Inoltrata", frm2.ctlVmai.lbEm_oggetto.Text)
            v.Apri()
            Assert.True(v.pnInfoBus.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ModificaContattoEApplicaATutti()
        Using env As New Ambiente
            env.Email(6, "Altra", "<p>x</p>")
            ' Email 6's sender matches recipient row 1 but not row 2, so applying to all should
            ' change only the matching address.
            env.Sql("UPDATE EMAILS SET em_mitt = 'cc@altro.it' WHERE em_id = 6")
            env.Destinatario(6, 1, "cc@altro.it", "", "T", "X", 0, 0, "")
            env.Destinatario(6, 2, "nessuno@altro.it", "", "T", "X", 0, 0, "")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            v.lContatto = 3
            ' The callback runs when tlbModificaContatto opens FRMXXMOCO: type E, account 1002, a
            ' queued Yes for the apply-to-all question, then apply and exit.
            Ambiente.AlDialogo(Of FRMXXMOCO)(Sub(f)
                                                 f.cbXx_tipo.SelectedValue = "E"
                                                 f.edXx_conto.NTSTextDB = "1002"
                                                 env.oApp.Risposte.Enqueue(DialogResult.Yes)
                                                 f.tlbApplica.PerformClick()
                                                 f.tlbEsci.PerformClick()
                                             End Sub)
            v.tlbModificaContatto.PerformClick()
            Assert.Equal({"Bianchi Clienti"}, Ambiente.Testi(v.pnCc))
            ' Sender and row 1 of email 6 take account 1002, row 2 keeps 0, and email 1's sender
            ' keeps 1001.
            Assert.Equal(1002L, env.Valore("SELECT em_contomitt FROM EMAILS WHERE em_id = 6"))
            Assert.Equal(1002L, env.Valore("SELECT emd_contodest FROM EMAILDES WHERE em_id = 6 AND emd_riga = 1"))
            Assert.Equal(0L, env.Valore("SELECT emd_contodest FROM EMAILDES WHERE em_id = 6 AND emd_riga = 2"))
            Assert.Equal(1001L, env.Valore("SELECT em_contomitt FROM EMAILS WHERE em_id = 1"))
        End Using
    End Sub

    <Fact>
    Public Sub ContattoApreContoOLeadOLoDice()
        Using env As New Ambiente
            env.Destinatario(1, 4, "nascosto@altro.it", "", "D", "X", 0, 0, "")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            ' With no contact selected (-1), opening the account yields key F;1001 and opening the
            ' lead yields the not-linked message, the first two expected entries.
            v.lContatto = -1
            v.tlbApriConto.PerformClick()
            v.tlbApriLead.PerformClick()
            v.lContatto = 2
            v.tlbApriLead.PerformClick()
            v.tlbInviaAContatto.PerformClick()
            v.lContatto = 4
            v.tlbInviaAContatto.PerformClick()
            ' OnDoubleClick is protected, so reflection invokes it on the second control of pnA
            ' and on the sender name label.
            Dim doppioClic As Reflection.MethodInfo = GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            doppioClic.Invoke(v.pnA.Controls(1), {EventArgs.Empty})
            doppioClic.Invoke(v.lbEm_nomemitt, {EventArgs.Empty})
            ' The seven messages follow the action order: account, lead, lead 7, mail to contact
            ' 2, mail to contact 4, then the two double-clicks.
            Assert.Equal({"Anagrafica clienti\fornitori: BS__CLIE.CLS__CLIE non è in questo modulo. Chiave: APRI;F;1001",
                          "Il contatto non è collegato a nessun lead",
                          "Anagrafica Lead: SytaVan.FRMCRLEAD non è in questo modulo. Chiave: APRI;7",
                          "Composizione e-mail: SytaVan.FRMEMWMAI non è in questo modulo. Chiave: ; parametri: strPar3=verdi@lead.it",
                          "Composizione e-mail: SytaVan.FRMEMWMAI non è in questo modulo. Chiave: ; parametri: strPar3=nascosto@altro.it",
                          "Composizione e-mail: SytaVan.FRMEMWMAI non è in questo modulo. Chiave: ; parametri: strPar3=verdi@lead.it",
                          "Composizione e-mail: SytaVan.FRMEMWMAI non è in questo modulo. Chiave: ; parametri: strPar3=rossi@forniture.it"}, env.oApp.Messaggi)
        End Using
    End Sub

    <Fact>
    Public Sub RiferimentoAggiuntoERimosso()
        Using env As New Ambiente
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Ambiente.AlDialogo(Of FRMXXCOCO)(Sub(f)
                                                 f.edXx_conto.NTSTextDB = "1002"
                                                 ' Yes is queued before saving so the confirmation
                                                 ' raised by tlbSalva is answered.
                                                 env.oApp.Risposte.Enqueue(DialogResult.Yes)
                                                 f.tlbSalva.PerformClick()
                                             End Sub)
            v.cmdRiferimenti_Click(v.cmdRiferimenti, EventArgs.Empty)
            ' The new reference becomes recipient row 4 with type B; lContatto 4 then selects it
            ' so tlbRimuovi deletes the row and empties pnFitt.
            Assert.Equal("B", env.Valore("SELECT emd_tipodes FROM EMAILDES WHERE em_id = 1 AND emd_riga = 4"))
            Assert.Equal({"Bianchi Clienti "}, Ambiente.Testi(v.pnFitt))
            v.lContatto = 4
            v.tlbRimuovi.PerformClick()
            Assert.Null(env.Valore("SELECT emd_riga FROM EMAILDES WHERE em_id = 1 AND emd_riga = 4"))
            Assert.Empty(v.pnFitt.Controls)
        End Using
    End Sub

    <Fact>
    Public Sub InvitoAccettatoResta()
        Using env As New Ambiente
            ' Email 1 becomes an invitation (I) for activity 5; email 2 gives tlbSuccessivo a
            ' following email without one.
            env.Sql("INSERT INTO CRACT VALUES ('01', 5, 'Riunione di avvio', '')")
            env.Sql("UPDATE EMAILS SET em_meeting = 'I', em_codcrac = 5 WHERE em_id = 1")
            env.Email(2, "Seconda", "<p>due</p>")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            Assert.True(v.pnEvento.Visible)
            ' While an invitation is shown, edEm_codcrac is disabled; it is enabled again, with
            ' cbEm_tipork and edEm_codoppo, on the next email.
            Assert.False(v.edEm_codcrac.Enabled)
            ' Accepting writes A to ac_conferma; declining afterwards stores R in em_meeting, and
            ' after Apri only lbNoConferma is visible.
            v.cmdSiConferma_Click(v.cmdSiConferma, EventArgs.Empty)
            Assert.True(v.lbSiConferma.Visible)
            Assert.Equal("A", env.Valore("SELECT ac_conferma FROM CRACT WHERE ac_codcrac = 5"))
            v.cmdNoConferma_Click(v.cmdNoConferma, EventArgs.Empty)
            v.Apri()
            Assert.True(v.lbNoConferma.Visible)
            Assert.False(v.lbSiConferma.Visible)
            Assert.Equal("R", env.Valore("SELECT em_meeting FROM EMAILS WHERE em_id = 1"))
            v.tlbSuccessivo.PerformClick()
            Assert.False(v.pnEvento.Visible)
            Assert.True(v.edEm_codcrac.Enabled And v.cbEm_tipork.Enabled And v.edEm_codoppo.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RispondiPassaAlComposito()
        Using env As New Ambiente
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            ' Reply and forward each open the compose form with dPar1=1 and strPar2=srv, differing
            ' only in strParam (Rispondi or Inoltro), in that order.
            v.tlbRispondi.PerformClick()
            v.tlbInoltra.PerformClick()
            Assert.Equal({"Composizione e-mail: SytaVan.FRMEMWMAI non è in questo modulo. Chiave: ; parametri: strParam=Rispondi; dPar1=1; strPar2=srv",
                          "Composizione e-mail: SytaVan.FRMEMWMAI non è in questo modulo. Chiave: ; parametri: strParam=Inoltro; dPar1=1; strPar2=srv"}, env.oApp.Messaggi)
        End Using
    End Sub
End Class
