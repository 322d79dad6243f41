Imports Xunit

''' <summary>The contact dialog's codes: validation, organisation zoom and the new organisation contact.</summary>
Public Class OrganizzazioneTest
    ''' <summary>
    ''' Works from the contact dialog of recipient 3: a bad account is rejected, and a new
    ''' organisation contact is created, saved and written back to the recipient.
    ''' </summary>
    <Fact>
    Public Sub NuovaOrganizzazioneTornaNelContatto()
        Using env As New Ambiente
            env.Sql("INSERT INTO ORGANIG (codditt, og_progr, og_descont, og_conto) VALUES ('01', 1, 'Ufficio acquisti', 1001)")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            ' Selects the recipient row whose contact is edited; row 3 is the external Cc
            ' recipient.
            v.lContatto = 3
            ' Registered before tlbModificaContatto opens the modal dialog; the nested handler
            ' below is registered the same way, before cmdOrganizzazione_Click opens its dialog.
            Ambiente.AlDialogo(Of FRMXXMOCO)(Sub(f)
                                                 f.cbXx_tipo.SelectedValue = "E"
                                                 f.edXx_conto.Focus()
                                                 ' Account 999 is not in ANAGRA and gives the
                                                 ' missing-account message; 1001 then passes, with
                                                 ' Convalida called explicitly after each value.
                                                 f.edXx_conto.Text = "999"
                                                 FRM__CHIL.Convalida(f.edXx_conto)
                                                 f.edXx_conto.Text = "1001"
                                                 FRM__CHIL.Convalida(f.edXx_conto)
                                                 Ambiente.AlDialogo(Of FRMXXNUCO)(Sub(n)
                                                                                      ' The first confirm, with an empty name, is expected
                                                                                      ' to be refused with the message asking for the
                                                                                      ' contact's name.
                                                                                      n.cmdConferma.PerformClick()
                                                                                      n.edOg_descont.Text = "Carla"
                                                                                      n.edOg_descont2.Text = "Copia"
                                                                                      n.cmdConferma.PerformClick()
                                                                                  End Sub)
                                                 f.cmdOrganizzazione_Click(f.cmdOrganizzazione, EventArgs.Empty)
                                                 env.oApp.Risposte.Enqueue(DialogResult.Yes)
                                                 f.tlbSalva.PerformClick()
                                                 f.tlbEsci.PerformClick()
                                             End Sub)
            v.tlbModificaContatto.PerformClick()
            ' Exactly these three messages, in this order, so no other prompt may appear.
            Assert.Equal({"Conto inesistente", "Indicare il nome del contatto", "Salvare le modifiche al contatto?"}, env.oApp.Messaggi)
            ' The new row takes progressive 2 after the seeded 1, and it takes the recipient's
            ' address.
            Assert.Equal("Carla", env.Valore("SELECT og_descont FROM ORGANIG WHERE og_progr = 2 AND og_conto = 1001 AND og_email = 'cc@altro.it'"))
            Assert.Equal(2L, env.Valore("SELECT emd_ogprogr FROM EMAILDES WHERE em_id = 1 AND emd_riga = 3"))
            ' The Cc panel now shows the new organisation contact's name in place of the
            ' recipient's own name.
            Assert.Equal({"Carla"}, Ambiente.Testi(v.pnCc))
        End Using
    End Sub

    ''' <summary>
    ''' With contact -1 the organisation zoom is expected to list only rows of account 1001, the
    ''' sender's account set by Ambiente.
    ''' </summary>
    <Fact>
    Public Sub ZoomOrganizzazioneFiltraPerConto()
        Using env As New Ambiente
            ' Two of the three rows belong to 1001, so the zoom must offer 2 rows.
            env.Sql("INSERT INTO ORGANIG (codditt, og_progr, og_descont, og_conto) VALUES ('01', 1, 'Acquisti', 1001), ('01', 2, 'Vendite', 1002), ('01', 3, 'Magazzino', 1001)")
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            v.lContatto = -1
            Dim lRighe As Integer
            env.oApp.Zoom = Function(dt)
                                lRighe = dt.Rows.Count
                                ' Index 1 picks the second offered row, which is progressive 3.
                                Return 1
                            End Function
            Ambiente.AlDialogo(Of FRMXXMOCO)(Sub(f)
                                                 f.edXx_organig.Focus()
                                                 f.tlbZoom.PerformClick()
                                                 Assert.Equal("3", f.edXx_organig.Text)
                                                 Assert.Equal("Magazzino ", f.lbXx_desorganig.Text)
                                                 f.tlbEsci.PerformClick()
                                                 f.Close()
                                             End Sub)
            ' A Yes is queued in case leaving the dialog asks whether to save.
            env.oApp.Risposte.Enqueue(DialogResult.Yes)
            v.tlbModificaContatto.PerformClick()
            Assert.Equal(2, lRighe)
        End Using
    End Sub
End Class
