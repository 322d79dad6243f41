Imports Xunit

''' <summary>
''' Covers opening the viewer: the header labels, the recipient panels, the body, the attachments,
''' link handling and a mail that does not exist.
''' </summary>
Public Class ApriTest
    <Fact>
    Public Sub ApreEmailConDestinatariCorpoEAllegati()
        Using env As New Ambiente
            ' Adds a fourth recipient with tipodes D, which the test expects in the Ccn panel,
            ' while the T rows go to the A panel and the C row goes to Cc.
            env.Destinatario(1, 4, "bruno@altro.it", "Bruno", "D", "X", 0, 0, "")
            Dim frm As FRMEMVMAI = env.Apri(1)
            Dim v As NTSXXVMAI = frm.ctlVmai
            Assert.True(v.pnTutto.Visible)
            Assert.Equal("Rossi Forniture", v.lbEm_nomemitt.Text)
            ' The operator row is expected as its OPERAT description, trailing space included, and
            ' the lead row as its LEADS name, not as their addresses.
            Assert.Equal({"Anna Operatrice ", "Verdi Lead"}, Ambiente.Testi(v.pnA))
            Assert.Equal({"Carla Copia"}, Ambiente.Testi(v.pnCc))
            Assert.Equal({"Bruno"}, Ambiente.Testi(v.pnCcn))
            Assert.Equal("Offerta di dicembre", v.lbEm_oggetto.Text)
            ' The day-first date prefix follows the it-IT culture that Ambiente sets.
            Assert.StartsWith("01/12/2026", v.lbEm_dtorsent.Text)
            Assert.Equal("Testo della mail", v.wbEmail.Text)
            ' The 3000 ASCII characters that Ambiente stores make 3000 bytes, which the panel is
            ' expected to show as 3 KB.
            Assert.Contains("doc.txt (3 KB)", Ambiente.Testi(v.pnAllegati))
            Assert.Empty(env.oApp.Messaggi)
        End Using
    End Sub

    <Fact>
    Public Sub CharsetMaiuscoloConAccentiDiventaLatin1()
        Using env As New Ambiente
            ' The meta declares UTF-8 in upper case and the subject holds an accented letter; the
            ' displayed HTML is expected to declare ISO-8859-1 instead.
            env.Email(2, "Città", "<html><head><meta content=""text/html; charset=UTF-8""></head><body><p>Perché</p></body></html>")
            Dim v As NTSXXVMAI = env.Apri(2).ctlVmai
            Assert.Contains("charset=ISO-8859-1", v.wbEmail.DocumentHtml)
        End Using
    End Sub

    <Fact>
    Public Sub SoloILinkWebSiAprono()
        Using env As New Ambiente
            Dim v As NTSXXVMAI = env.Apri(1).ctlVmai
            ' The handler is called directly: a file URI must be cancelled and never reach
            ' ProcessStart, while the https link in the next call is recorded in Avviati.
            Dim ev As New WebBrowserNavigatingEventArgs(New Uri("file:///tmp/prova.exe"), "")
            v.wbEmail_Navigating(v.wbEmail, ev)
            Assert.True(ev.Cancel)
            Assert.Empty(env.oApp.Avviati)
            v.wbEmail_Navigating(v.wbEmail, New WebBrowserNavigatingEventArgs(New Uri("https://example.org/x"), ""))
            Assert.Equal({"https://example.org/x"}, env.oApp.Avviati)
        End Using
    End Sub

    <Fact>
    Public Sub EmailInesistenteDaIlMessaggioEChiude()
        Using env As New Ambiente
            ' No mail 99 is seeded, so loading reports one message and leaves the window hidden.
            Dim frm As FRMEMVMAI = env.Apri(99)
            Assert.Equal({"Non sono presenti e-mail da visualizzare"}, env.oApp.Messaggi)
            Assert.False(frm.Visible)
        End Using
    End Sub
End Class
