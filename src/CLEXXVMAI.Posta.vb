Imports System.IO

Partial Public Class CLEXXVMAI

    ''' <summary>Moves lId to the previous or next e-mail of the loaded one's company, mail server and folder; False at either end.</summary>
    Public Function ProssimaMail(ByVal bAvanti As Boolean, ByRef lId As Integer) As Boolean
        Try
            ' The search stays within the loaded e-mail's company, server and folder, whatever
            ' e-mail lId names. lId is changed only when a neighbour exists.
            Dim dr As DataRow = drEmail
            ' Forward takes the smallest id above lId, and backward the largest id below it. With
            ' ids 5, 8 and 12 and lId 8, forward gives 12 and backward gives 5.
            Dim dt As DataTable = oCldVmai.Leggi("SELECT em_id FROM EMAILS WHERE codditt = @p0 AND em_mailserver = @p1 AND em_cartella = @p2 AND " &
                                                 If(bAvanti, "em_id > @p3 ORDER BY em_id", "em_id < @p3 ORDER BY em_id DESC") & " LIMIT 1",
                                                 NTSCStr(dr("codditt")), NTSCStr(dr("em_mailserver")), NTSCStr(dr("em_cartella")), lId)
            If dt.Rows.Count = 0 Then Return False
            lId = NTSCInt(dt.Rows(0)(0))
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Marks the loaded e-mail read ("S") or unread ("N").</summary>
    Public Function ImpostaLetta(ByVal strLetta As String) As Boolean
        Try
            ' With no e-mail loaded there is nothing to mark.
            If dsShared Is Nothing Then Return False
            oCldVmai.Esegui("UPDATE EMAILS SET em_letta = @p0 WHERE em_id = @p1", strLetta, lIdCorrente)
            ' The loaded row is updated too, so it matches the database. em_letta is not a link
            ' field, so bHasChanges stays as it was.
            drEmail("em_letta") = strLetta
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    Public Function VerificaNotificaLettura(ByVal strDitta As String, ByVal lId As Integer, ByRef dt As DataTable) As Boolean
        Try
            ' Only em_richric is read; the caller decides what its value means. An unknown e-mail
            ' gives an empty table.
            dt = oCldVmai.Leggi("SELECT em_richric FROM EMAILS WHERE codditt = @p0 AND em_id = @p1", strDitta, lId)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Puts the read receipt to the sender in the outgoing mail of the e-mail's mail server and clears the request.</summary>
    Public Function SpedisciNotifica(ByVal dr As DataRow) As Boolean
        Try
            Dim strDitta As String = NTSCStr(dr("codditt"))
            Dim strServer As String = NTSCStr(dr("em_mailserver"))
            ' The outgoing folder is the server's EMAILDIR entry of type "U". Without one, the
            ' translated default name is used.
            Dim dtDir As DataTable = oCldVmai.Leggi("SELECT ed_cartella FROM EMAILDIR WHERE codditt = @p0 AND ed_mailserver = @p1 AND ed_tipo = 'U'", strDitta, strServer)
            Dim strUscita As String = If(dtDir.Rows.Count > 0, NTSCStr(dtDir.Rows(0)(0)), oApp.Tr(Me, 129084471547430151, "Posta in uscita"))
            ' The new id is the highest em_id in EMAILS plus one, across all companies, or 1 on an
            ' empty table. Reading it and inserting are separate statements.
            Dim lNuovo As Integer = NTSCInt(oCldVmai.Leggi("SELECT IFNULL(MAX(em_id), 0) + 1 FROM EMAILS").Rows(0)(0))
            ' The text goes through oApp.Tr with the original subject and the current time,
            ' written day/month/year hour:minute.
            Dim strTesto As String = oApp.Tr(Me, 129084471547430152, "Il messaggio |" & NTSCStr(dr("em_oggetto")) & "| è stato letto il |" & Now.ToString("dd/MM/yyyy HH:mm") & "|.")
            ' The receipt is stored already marked read ("S"), sent now, under the subject prefix
            ' from Tr.
            oCldVmai.Esegui("INSERT INTO EMAILS (codditt, em_id, em_mailserver, em_cartella, em_oggetto, em_dtorsent, em_letta, em_testomsg) " &
                            "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 'S', @p6)",
                            strDitta, lNuovo, strServer, strUscita, oApp.Tr(Me, 129084471547430153, "Letto: ") & NTSCStr(dr("em_oggetto")), Now, strTesto)
            ' The single recipient, row 1 of type "T", is the original sender.
            oCldVmai.Esegui("INSERT INTO EMAILDES (codditt, em_id, emd_riga, emd_dest, emd_nomedest, emd_tipodes) VALUES (@p0, @p1, 1, @p2, @p3, 'T')",
                            strDitta, lNuovo, NTSCStr(dr("em_mitt")), NTSCStr(dr("em_nomemitt")))
            ' The request is cleared only after both inserts succeeded, and the result of clearing
            ' it becomes the method's result.
            Return RimuoviNotifica(strDitta, NTSCInt(dr("em_id")))
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    Public Function RimuoviNotifica(ByVal strDitta As String, ByVal lId As Integer) As Boolean
        Try
            oCldVmai.Esegui("UPDATE EMAILS SET em_richric = '' WHERE codditt = @p0 AND em_id = @p1", strDitta, lId)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The trash folder(s) of a mail server.</summary>
    Public Function GetEmaildirCestinoRk(ByVal strDitta As String, ByVal strServer As String, ByRef dt As DataTable) As Boolean
        Try
            ' No filter on the folder name: every type "C" folder of the server is returned.
            dt = oCldVmai.Leggi("SELECT * FROM EMAILDIR WHERE codditt = @p0 AND ed_mailserver = @p1 AND ed_tipo = 'C'", strDitta, strServer)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    Public Function SpostaNelCestino(ByVal strDitta As String, ByVal strCestino As String, ByVal strServer As String, ByVal dr As DataRow) As Boolean
        Try
            ' The result is True only when a row of that company, server and id was moved.
            ' strCestino is written as given.
            Return oCldVmai.Esegui("UPDATE EMAILS SET em_cartella = @p0 WHERE codditt = @p1 AND em_mailserver = @p2 AND em_id = @p3",
                                   strCestino, strDitta, strServer, NTSCInt(dr("em_id"))) > 0
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Deletes the e-mail for good, with its recipients, its attachments and their stored files.</summary>
    Public Function Cancella(ByVal strDitta As String, ByVal lId As Integer, ByVal strServer As String, ByVal dr As DataRow) As Boolean
        Try
            ' The stored files are deleted first, each found at
            ' strAllegatiDir\allegati\<ema_folder>\<ema_riga>, and missing files are skipped.
            ' Attachment and recipient rows are removed by id alone. The EMAILS row is removed
            ' only when the company and server also match, and that decides the result.
            For Each drAll As DataRow In oCldVmai.Leggi("SELECT ema_folder, ema_riga FROM EMAILALL WHERE em_id = @p0", lId).Rows
                Dim strFile As String = strAllegatiDir & "\allegati\" & NTSCStr(drAll("ema_folder")) & "\" & NTSCStr(drAll("ema_riga"))
                If File.Exists(strFile) Then File.Delete(strFile)
            Next
            oCldVmai.Esegui("DELETE FROM EMAILALL WHERE em_id = @p0", lId)
            oCldVmai.Esegui("DELETE FROM EMAILDES WHERE em_id = @p0", lId)
            Return oCldVmai.Esegui("DELETE FROM EMAILS WHERE codditt = @p0 AND em_mailserver = @p1 AND em_id = @p2", strDitta, strServer, lId) > 0
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Asks the form to open a file with its program.</summary>
    Public Sub AvviaFile(ByVal strFile As String)
        ' Opening the file is left to the handler of RemoteEvent, which receives the path as the
        ' event's argument.
        ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", strFile))
    End Sub

    Public Function CopiaAllegato(ByVal strOrigine As String, ByVal strDestinazione As String) As Boolean
        Try
            ' An existing destination file is overwritten.
            File.Copy(strOrigine, strDestinazione, True)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Finds the e-mail stored from an attachment of another, by its server key.</summary>
    Public Function CercaEmailAllegata(ByVal strDitta As String, ByVal strChiave As String, ByRef dt As DataTable) As Boolean
        Try
            ' em_idmsgserver must match exactly; no match gives an empty table.
            dt = oCldVmai.Leggi("SELECT em_id, em_oggetto FROM EMAILS WHERE codditt = @p0 AND em_idmsgserver = @p1", strDitta, strChiave)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

End Class
