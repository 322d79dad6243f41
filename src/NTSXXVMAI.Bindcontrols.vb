' Binds the form's labels, edit boxes and combo boxes to columns of EMAILS: it clears any existing
' binding, sets each control's field name, then attaches the dcVmai source.
Partial Public Class NTSXXVMAI
	Inherits NTSUserControl

  Public Overridable Sub Bindcontrols()
    Try
      oParent.NTSFormClearDataBinding(Me)
      ' Each control is mapped to its column by a "EMAILS.column" string in NTSDbField.
      lbEm_oggetto.NTSDbField = "EMAILS.em_oggetto"
      lbEm_dtorsent.NTSDbField = "EMAILS.em_dtorsent"
      lbXx_offerta.NTSDbField = "EMAILS.xx_offerta"
      edEm_codcrac.NTSDbField = "EMAILS.em_codcrac"
      lbXx_attivita.NTSDbField = "EMAILS.xx_attivita"
      edEm_codoppo.NTSDbField = "EMAILS.em_codoppo"
      lbXx_codoppo.NTSDbField = "EMAILS.xx_codoppo"
      lbEm_indrisp.NTSDbField = "EMAILS.em_indrisp"
      cbEm_tipork.NTSDbField = "EMAILS.em_tipork"
      edEm_anno.NTSDbField = "EMAILS.em_anno"
      edEm_serie.NTSDbField = "EMAILS.em_serie"
      edEm_numord.NTSDbField = "EMAILS.em_numord"
      edEm_vers.NTSDbField = "EMAILS.em_vers"
      edEm_numrata.NTSDbField = "EMAILS.em_numrata"
      edEm_numcontr.NTSDbField = "EMAILS.em_numcontr"
      edEm_codchia.NTSDbField = "EMAILS.em_codchia"
      edEm_codcamp.NTSDbField = "EMAILS.em_codcamp"
      lbXx_codcamp.NTSDbField = "EMAILS.xx_codcamp"
      cbCodditt.NTSDbField = "EMAILS.codditt"
      ' This runs only after every NTSDbField above has been set, so all field names are in place
      ' when dcVmai is attached.
      oParent.NTSFormAddDataBinding(dcVmai, oParent)
    Catch ex As Exception
      ' Any exception is handed to GestError with the application's error info and log file, and
      ' is not rethrown.
      Dim Msg As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

End Class
