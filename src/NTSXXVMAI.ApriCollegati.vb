' Three toolbar handlers open, in a child window, the record linked to the current item: a
' document, an activity or an opportunity. Each builds a key string starting with "APRI;" from the
' form's edit fields. It passes that key to oMenu.RunChild together with the child's names, a
' title from oApp.Tr and oCleVmai.strDittaCorrente. For the document button, the type code in
' cbEm_tipork chooses which child opens and how the key is laid out. Exceptions are caught in each
' handler and passed to GestError.
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD

Partial Public Class NTSXXVMAI
    Inherits NTSUserControl

    Public Overridable Sub tlbApriDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDoc.ItemClick
        ' These two start empty and are passed to the lookup below; they are used to build the
        ' prima nota key only after that lookup returns True.
        Dim gDataPrimaNota As DateTime = Nothing
        Dim gNumPrimaNota As Integer = 0
        Dim sKey As String = ""
        Try
            ' A document number that converts to zero means there is nothing to open, so the
            ' handler returns before any key is built.
            If NTSCInt(edEm_numord.Text) = 0 Then Exit Sub
            ' A type code that matches none of the cases falls through and opens nothing.
            Select Case cbEm_tipork.SelectedValue

                Case "!"    'offerte
                    ' This key holds year, series, number and version but no type code; e.g. year
                    ' 2024, series A, number 123, version 1 gives
                    ' "APRI;2024;A;000000123;000000001;". The series is not padded.
                    sKey = "APRI;" & _
                            edEm_anno.Text.PadLeft(4, "0"c) & _
                         ";" & _
                            edEm_serie.Text & _
                         ";" & _
                            edEm_numord.Text.PadLeft(9, "0"c) & _
                         ";" & _
                            edEm_vers.Text.PadLeft(9, "0"c) & _
                         ";"
                    oMenu.RunChild("BSCRGSOF", "CLSCRGSOF", oApp.Tr(Me, 128784083954510000, "Gestione offerte"), oCleVmai.strDittaCorrente, "", _
                                        "", Nothing, sKey, True, True)

                Case "D", "K", "P" 'ordini clienti e fornitori
                    ' Here the type code comes first; e.g. type D, year 2024, series A, number 123
                    ' gives "APRI;D;2024;A;000000123;".
                    sKey = "APRI;" & _
                               cbEm_tipork.SelectedValue & _
                            ";" & _
                               edEm_anno.Text.PadLeft(4, "0"c) & _
                            ";" & _
                               edEm_serie.Text & _
                            ";" & _
                               edEm_numord.Text.PadLeft(9, "0"c) & _
                            ";"
                    oMenu.RunChild("BSVEFDIN", "CLSVEFDIN", oApp.Tr(Me, 128784095921434000, "Fatturazione differita interattiva"), oCleVmai.strDittaCorrente, "", _
                                       "", Nothing, sKey, True, True)

                Case "A", "B", "C", "E", "F", "I", "J", "L", "M", _
                    "N", "S", "T", "U", "Z" ' documenti

                    ' Code U is written into the key as T, so both open under T; every other code
                    ' in this case passes through unchanged.
                    sKey = "APRI;" & _
                                IIf(cbEm_tipork.SelectedValue = "U", "T", cbEm_tipork.SelectedValue).ToString & _
                            ";" & _
                                edEm_anno.Text.PadLeft(4, "0"c) & _
                            ";" & _
                                edEm_serie.Text & _
                            ";" & _
                                edEm_numord.Text.PadLeft(9, "0"c) & _
                            ";"
                    oMenu.RunChild("BSVEBOLL", "CLSVEBOLL", oApp.Tr(Me, 128784095912854000, "Gestione documenti di magazzino"), oCleVmai.strDittaCorrente, "", _
                                       "", Nothing, sKey, True, True)

                Case "#", "$", "H", "O", "Q", "R", "V", "X", "Y"
                    ' In this group Y is written into the key as H, in the same way that U becomes
                    ' T above.
                    sKey = "APRI;" & _
                                IIf(cbEm_tipork.SelectedValue = "Y", "H", cbEm_tipork.SelectedValue).ToString & _
                            ";" & _
                                edEm_anno.Text.PadLeft(4, "0"c) & _
                            ";" & _
                                edEm_serie.Text & _
                            ";" & _
                                edEm_numord.Text.PadLeft(9, "0"c) & _
                            ";"
                    oMenu.RunChild("BSORGSOR", "CLSORGSOR", oApp.Tr(Me, 128784083619890000, "Gestione ordini/impegno"), oCleVmai.strDittaCorrente, "", _
                                       "", Nothing, sKey, True, True)
                Case "@"
                    ' The scadenza is identified by contract, year, series, number and instalment,
                    ' each converted with NTSCInt except the series text.
                    If oCleVmai.CercaPrimaNotaDaScadenza( _
                            NTSCInt(edEm_numcontr.Text), NTSCInt(edEm_anno.Text), edEm_serie.Text, NTSCInt(edEm_numord.Text), _
                            NTSCInt(edEm_numrata.Text), _
                            gDataPrimaNota, gNumPrimaNota) = True Then

                        ' The number is zero-padded to six digits, e.g. 42 becomes "000042";
                        ' unlike the other keys, this one has no trailing semicolon.
                        sKey = "APRI;" & gDataPrimaNota.ToShortDateString & ";" & gNumPrimaNota.ToString("000000")
                        oMenu.RunChild("BSCGPRIN", "CLSCGPRIN", oApp.Tr(Me, 128784105251562000, _
                                        "Gestione prima nota"), oCleVmai.strDittaCorrente, "", _
                                         "BNCGPRIN", Nothing, sKey, True, True)
                    Else
                        ' When no registration is found, the user gets an error message and no
                        ' window opens.
                        oApp.MsgBoxErr(oApp.Tr(Me, 129131185299182958, _
                                        "Non è stato possibile trovare la registrazione di prima nota collegata alla scadenza. Impossibile continuare."))
                    End If

            End Select

        Catch ex As Exception
            Dim sErrorMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApriAtt_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriAtt.ItemClick
        Dim sKey As String
        Try
            ' An activity code of zero means there is no linked activity, so nothing opens; the
            ' key uses the raw field text, unpadded.
            If NTSCInt(edEm_codcrac.Text) = 0 Then Exit Sub
            sKey = "APRI;" & _
                            edEm_codcrac.Text
            oMenu.RunChild("SytaVan", "FRMCRCRAC", oApp.Tr(Me, 129131194260515746, "Gestione attività"), oCleVmai.strDittaCorrente, "", _
                                "BNCRCRAC", Nothing, sKey, True, True)
        Catch ex As Exception
            Dim sErrorMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApriOppo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOppo.ItemClick
        Dim sKey As String
        Try
            ' This uses the same guard and key layout as the activity handler, with the
            ' opportunity code in place of the activity code.
            If NTSCInt(edEm_codoppo.Text) = 0 Then Exit Sub
            sKey = "APRI;" & _
                            edEm_codoppo.Text

            oMenu.RunChild("SytaVan", "FRMCROPPO", oApp.Tr(Me, 129131194719560035, "Gestione opportunità"), oCleVmai.strDittaCorrente, "", _
                                "BNCROPPO", Nothing, sKey, True, True)
        Catch ex As Exception
            Dim sErrorMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
