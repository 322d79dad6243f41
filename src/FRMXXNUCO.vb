Imports SytaVan.CLN__STD

''' <summary>
''' Dialog that creates a contact. The caller fills lProgr, lCodlead, lConto, lCoddest and strEmail,
''' calls Init and InitEntity, and after the form closes reads bOk and lProgr. Load copies lProgr
''' and strEmail into the controls. Confirm requires a name, then passes the stored keys and the
''' typed name and surname to oCleVmai.CreaOrganizzazione. If that succeeds, it stores the new code
''' and closes the form. InitEntity must run before Confirm, because the creation goes through
''' oCleVmai.
''' </summary>
Public Class FRMXXNUCO
    Inherits FRM__CHIL

#Region "Variables"
    Public oPar As CLE__CLDP
    Public oCleVmai As CLEXXVMAI
    ' Dati del contatto da creare, impostati dal chiamante prima di ShowDialog.
    Public lProgr As Integer = 0
    Public lCodlead As Integer = 0
    Public lConto As Integer = 0
    Public lCoddest As Integer = 0
    Public strEmail As String = ""
    ' True quando il contatto e' stato creato: il nuovo codice e' in edOg_progr e lProgr.
    Public bOk As Boolean = False
#End Region

    ''' <summary>
    ''' Returns True only when every step completes. After GestError handles an exception, the
    ''' function falls through and returns False. oApp is set first because the company fallback
    ''' reads oApp.Ditta.
    ''' </summary>
    Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            If Ditta = "" Then
                DittaCorrente = oApp.Ditta
            Else
                DittaCorrente = Ditta
            End If

            Me.InitializeComponent()
            ' Taking the size after InitializeComponent makes the designer size the smallest size
            ' the user can shrink the form to.
            Me.MinimumSize = Me.Size

            ' Param puo' essere Nothing: questa finestra non lo usa.
            oPar = Param
            Call Me.InitControls()

            Return True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef cleVmai As CLEXXVMAI)
        oCleVmai = cleVmai
        ' Each call adds one more RemoteEvent subscription, and a handler attached to an earlier
        ' entity stays attached.
        AddHandler oCleVmai.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            edOg_progr.NTSSetParam(oMenu, oApp.Tr(Me, 129410263572187500, "Codice"), "0", 9, 0D, 999999999D)
            edOg_descont.NTSSetParam(oMenu, oApp.Tr(Me, 129410263572343750, "Nome"), 50)
            edOg_descont2.NTSSetParam(oMenu, oApp.Tr(Me, 129410263572500000, "Cognome"), 50)

            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXNUCO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            edOg_progr.Text = lProgr.ToString
            lbXx_email.Text = strEmail
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim lProgrNew As Integer = 0
        Try
            ' Only the name is required; a blank surname is passed on as typed.
            If edOg_descont.Text.Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129410263572656250, "Indicare il nome del contatto"))
                edOg_descont.Focus()
                Exit Sub
            End If

            ' When this returns False, the form stays open with bOk unchanged, so the user can
            ' retry or cancel.
            If Not oCleVmai.CreaOrganizzazione(DittaCorrente, lConto, lCodlead, lCoddest, strEmail, _
                                               edOg_descont.Text, edOg_descont2.Text, lProgrNew) Then Exit Sub

            edOg_progr.Text = lProgrNew.ToString
            lProgr = lProgrNew
            bOk = True
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        ' Closing without confirming leaves lProgr at the value the caller set.
        bOk = False
        Me.Close()
    End Sub
End Class
