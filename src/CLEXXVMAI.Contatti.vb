Partial Public Class CLEXXVMAI

    ''' <summary>
    ''' Builds the table CONTATTI of one contact of the e-mail: the sender (-1), a recipient row
    ''' (emd_riga) or a new reference (-2).
    ''' </summary>
    Public Function ApriContatto(ByVal lIdEmail As Integer, ByVal lRiga As Integer, ByRef dt As DataTable) As Boolean
        Dim dtSrc As DataTable
        Try
            bSalta = True
            ' The columns are fixed because SalvaContatto and ApplicaATutti read the first row by
            ' these names.
            dt = New DataTable("CONTATTI")
            dt.Columns.Add("xx_nome", GetType(String))
            dt.Columns.Add("xx_email", GetType(String))
            dt.Columns.Add("xx_tipo", GetType(String))
            dt.Columns.Add("xx_conto", GetType(Integer))
            dt.Columns.Add("xx_lead", GetType(Integer))
            dt.Columns.Add("xx_organig", GetType(Integer))
            dt.Columns.Add("xx_operat", GetType(String))
            ' -1 reads the sender fields of EMAILS. -2 adds one blank row of type "E" and leaves
            ' dtSrc empty, so the loop below adds nothing. Any other value reads that EMAILDES
            ' row. A missing e-mail or row gives a table with no rows.
            Select Case lRiga
                Case -1
                    dtSrc = oCldVmai.Leggi("SELECT em_nomemitt, em_mitt, em_tipomitt, em_contomitt, em_leadmitt, em_ogprogr, em_opmitt FROM EMAILS WHERE em_id = @p0", lIdEmail)
                Case -2
                    dtSrc = New DataTable
                    dt.Rows.Add("", "", "E", 0, 0, 0, "")
                Case Else
                    dtSrc = oCldVmai.Leggi("SELECT emd_nomedest, emd_dest, emd_tipodest, emd_contodest, emd_leaddest, emd_ogprogr, emd_opdest FROM EMAILDES WHERE em_id = @p0 AND emd_riga = @p1",
                                           lIdEmail, lRiga)
            End Select
            For Each dr As DataRow In dtSrc.Rows
                ' Both source queries list their columns in the same order as dt's columns, so
                ' positions 0 to 6 map one to one.
                dt.Rows.Add(NTSCStr(dr(0)), NTSCStr(dr(1)), NTSCStr(dr(2)), NTSCInt(dr(3)), NTSCInt(dr(4)), NTSCInt(dr(5)), NTSCStr(dr(6)))
            Next
            ' The loaded rows are marked unchanged, so edits made afterwards by the caller show as
            ' modifications.
            dt.AcceptChanges()
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Writes the contact back: on the sender (-1), on its recipient row, or as a new reference "B" (-2).</summary>
    Public Function SalvaContatto(ByVal lIdEmail As Integer, ByVal lRiga As Integer, ByVal dt As DataTable) As Boolean
        Try
            ' Only the first row is used. An empty table throws, which ends in Errore and a False
            ' result.
            Dim c As DataRow = dt.Rows(0)
            ' v holds @p0 to @p4 in the order of both UPDATE SET lists, with the e-mail id as @p5.
            ' The -2 branch reuses v(0) to v(4) as @p5 to @p9.
            Dim v() As Object = {NTSCStr(c("xx_tipo")), NTSCInt(c("xx_conto")), NTSCInt(c("xx_lead")), NTSCInt(c("xx_organig")), NTSCStr(c("xx_operat")), lIdEmail}
            Select Case lRiga
                Case -1
                    oCldVmai.Esegui("UPDATE EMAILS SET em_tipomitt = @p0, em_contomitt = @p1, em_leadmitt = @p2, em_ogprogr = @p3, em_opmitt = @p4 WHERE em_id = @p5", v)
                Case -2
                    ' One query gives both the e-mail's company and the next free recipient row.
                    ' With rows 1 and 3 present it yields 4, and with no rows IFNULL turns the
                    ' missing MAX into 0, so it yields 1. An unknown e-mail gives no row, so the
                    ' access below throws and the method returns False.
                    Dim dtEm As DataTable = oCldVmai.Leggi("SELECT codditt, IFNULL((SELECT MAX(emd_riga) FROM EMAILDES WHERE em_id = @p0), 0) + 1 FROM EMAILS WHERE em_id = @p0", lIdEmail)
                    oCldVmai.Esegui("INSERT INTO EMAILDES (codditt, em_id, emd_riga, emd_dest, emd_nomedest, emd_tipodes, emd_tipodest, emd_contodest, emd_leaddest, emd_ogprogr, emd_opdest) " &
                                    "VALUES (@p0, @p1, @p2, @p3, @p4, 'B', @p5, @p6, @p7, @p8, @p9)",
                                    NTSCStr(dtEm.Rows(0)(0)), lIdEmail, NTSCInt(dtEm.Rows(0)(1)), NTSCStr(c("xx_email")), NTSCStr(c("xx_nome")), v(0), v(1), v(2), v(3), v(4))
                Case Else
                    ' Recipient rows need their own parameter list, because @p6 is lRiga and lRiga
                    ' is not in v.
                    oCldVmai.Esegui("UPDATE EMAILDES SET emd_tipodest = @p0, emd_contodest = @p1, emd_leaddest = @p2, emd_ogprogr = @p3, emd_opdest = @p4 WHERE em_id = @p5 AND emd_riga = @p6",
                                    v(0), v(1), v(2), v(3), v(4), lIdEmail, lRiga)
            End Select
            dt.AcceptChanges()
            ' The database now differs from the loaded copy. The recipients are reloaded only when
            ' this is the loaded e-mail.
            RicaricaDestinatari(lIdEmail)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Gives every sender and recipient with the contact's address the same type, account, lead, organisation and operator.</summary>
    Public Function ApplicaATutti(ByVal dt As DataTable) As Boolean
        Try
            Dim c As DataRow = dt.Rows(0)
            Dim v() As Object = {NTSCStr(c("xx_tipo")), NTSCInt(c("xx_conto")), NTSCInt(c("xx_lead")), NTSCInt(c("xx_organig")), NTSCStr(c("xx_operat")),
                                 NTSCStr(c("xx_email")), strDittaCorrente}
            ' Both statements use the same v: @p5 is the contact's address and @p6 the current
            ' company. Every e-mail of that company where the address is the sender or a recipient
            ' is changed, not only the loaded one.
            oCldVmai.Esegui("UPDATE EMAILS SET em_tipomitt = @p0, em_contomitt = @p1, em_leadmitt = @p2, em_ogprogr = @p3, em_opmitt = @p4 WHERE em_mitt = @p5 AND codditt = @p6", v)
            oCldVmai.Esegui("UPDATE EMAILDES SET emd_tipodest = @p0, emd_contodest = @p1, emd_leaddest = @p2, emd_ogprogr = @p3, emd_opdest = @p4 WHERE emd_dest = @p5 AND codditt = @p6", v)
            RicaricaDestinatari(lIdCorrente)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Reloads the recipients of the loaded e-mail after they changed in the database.</summary>
    Private Sub RicaricaDestinatari(ByVal lIdEmail As Integer)
        ' Nothing happens when no e-mail is loaded, when lIdEmail is another e-mail, or when the
        ' recipients table is missing.
        If dsShared Is Nothing OrElse lIdEmail <> lIdCorrente OrElse Not dsShared.Tables.Contains("EMAILDES") Then Return
        Dim dt As DataTable = dsShared.Tables("EMAILDES")
        ' Clear followed by Merge keeps the DataTable object that dsShared already holds instead
        ' of replacing it. AcceptChanges then marks the reloaded rows unchanged.
        dt.Clear()
        dt.Merge(oCldVmai.Leggi("SELECT * FROM EMAILDES WHERE em_id = @p0 ORDER BY emd_riga", lIdEmail))
        dt.AcceptChanges()
    End Sub

    Private Function ContattoRiga(ByVal lContatto As Integer, ByVal strCampoMitt As String, ByVal strCampoDest As String) As Integer
        ' -1 reads the sender column of the loaded EMAILS row. Any other value looks up that
        ' emd_riga among the loaded recipients and gives 0 when none matches. This needs an e-mail
        ' loaded in dsShared.
        If lContatto = -1 Then Return NTSCInt(drEmail(strCampoMitt))
        Dim dr() As DataRow = dsShared.Tables("EMAILDES").Select("emd_riga = " & lContatto)
        If dr.Length = 0 Then Return 0
        Return NTSCInt(dr(0)(strCampoDest))
    End Function

    Public Function TrovaContoDaContatto(ByVal lContatto As Integer, ByRef lConto As Integer) As Boolean
        Try
            lConto = ContattoRiga(lContatto, "em_contomitt", "emd_contodest")
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    Public Function TrovaLeadDaContatto(ByVal lContatto As Integer, ByRef lLead As Integer) As Boolean
        Try
            lLead = ContattoRiga(lContatto, "em_leadmitt", "emd_leaddest")
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Deletes a reference ("B" recipient) of the e-mail.</summary>
    Public Function RimuoviRiferimento(ByVal strDitta As String, ByVal lIdEmail As Integer, ByVal lRiga As Integer) As Boolean
        Try
            ' Only a reference row (emd_tipodes "B") of that company is deleted. When nothing
            ' matched, the result is False, with no ERRORE event and no reload.
            If oCldVmai.Esegui("DELETE FROM EMAILDES WHERE codditt = @p0 AND em_id = @p1 AND emd_riga = @p2 AND emd_tipodes = 'B'", strDitta, lIdEmail, lRiga) = 0 Then Return False
            RicaricaDestinatari(lIdEmail)
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Answers a meeting invitation: "A" accepts, "N" refuses; stored on the e-mail and on its CRM activity.</summary>
    Public Function Conferma(ByVal strRisposta As String, ByVal lCodcrac As Integer) As Boolean
        Try
            ' Any answer other than "A" is stored on the e-mail as "R", while the activity gets
            ' strRisposta unchanged. For example, "N" gives em_meeting "R" and ac_conferma "N".
            Dim strMeeting As String = If(strRisposta = "A", "A", "R")
            oCldVmai.Esegui("UPDATE EMAILS SET em_meeting = @p0 WHERE em_id = @p1", strMeeting, lIdCorrente)
            ' em_meeting is not a link field, so updating the loaded row does not mark
            ' bHasChanges.
            drEmail("em_meeting") = strMeeting
            ' With no linked activity (0), only the e-mail is updated.
            If lCodcrac <> 0 Then
                oCldVmai.Esegui("UPDATE CRACT SET ac_conferma = @p0 WHERE codditt = @p1 AND ac_codcrac = @p2", strRisposta, strDittaCorrente, lCodcrac)
            End If
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

End Class
