' Sets up a child form that shows a grid whose columns are declared here as event-raising fields.
' Init takes the menu, the parameter object and an optional Ditta. It builds the designer
' components and fixes the minimum size, then calls InitControls. It returns True on success, and
' on any exception it routes the error to GestError and returns False. InitEntity is a separate
' step that links the form to a CLEXXVMAI object and subscribes GestisciEventiEntity to that
' object's RemoteEvent.
Imports System
Imports mshtml
Imports Microsoft.Win32

Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLI__STD
Imports SytaVan.CLU__STD

Partial Public Class FRMXXSESC
    Inherits FRM__CHIL

    '        PUBLIC VARIABLES
    '==================================================================
    '==================================================================

    '        GRID COLUMN
    '==================================================================
    Public WithEvents sc_codvalu As NTSGridColumn
    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clause that names them starts receiving
    ''' column events as soon as a column object is assigned.
    ''' </summary>
    Public WithEvents sc_impval As NTSGridColumn
    Public WithEvents sc_impvalda As NTSGridColumn
    Public WithEvents sc_codcage As NTSGridColumn
    Public WithEvents sc_abi As NTSGridColumn
    Public WithEvents sc_cab As NTSGridColumn
    Public WithEvents sc_numcc As NTSGridColumn
    Public WithEvents sc_controp As NTSGridColumn
    Public WithEvents sc_cambio As NTSGridColumn
    Public WithEvents sc_impfat As NTSGridColumn
    Public WithEvents sc_salcon As NTSGridColumn
    Public WithEvents sc_banc1 As NTSGridColumn
    Public WithEvents sc_banc2 As NTSGridColumn
    Public WithEvents sc_flsta As NTSGridColumn
    Public WithEvents sc_fldis As NTSGridColumn
    Public WithEvents sc_flsaldato As NTSGridColumn
    Public WithEvents sc_dtdist As NTSGridColumn
    Public WithEvents sc_opdist As NTSGridColumn
    Public WithEvents sc_dtsaldato As NTSGridColumn
    Public WithEvents sc_coddest As NTSGridColumn
    Public WithEvents sc_bolli As NTSGridColumn
    Public WithEvents sc_speins As NTSGridColumn
    Public WithEvents sc_anneff As NTSGridColumn
    Public WithEvents sc_numeff As NTSGridColumn
    Public WithEvents sc_anndist As NTSGridColumn
    Public WithEvents sc_numdist As NTSGridColumn
    Public WithEvents sc_datreg As NTSGridColumn
    Public WithEvents sc_numreg As NTSGridColumn
    Public WithEvents sc_rgsaldato As NTSGridColumn
    Public WithEvents sc_integr As NTSGridColumn
    Public WithEvents sc_numprot As NTSGridColumn
    Public WithEvents sc_ultagg As NTSGridColumn
    Public WithEvents sc_caubloc As NTSGridColumn
    Public WithEvents sc_opnome As NTSGridColumn
    Public WithEvents sc_commeca As NTSGridColumn
    Public WithEvents sc_subcommeca As NTSGridColumn
    Public WithEvents sc_alfpro As NTSGridColumn
    Public WithEvents sc_gennac As NTSGridColumn
    Public WithEvents sc_impabb As NTSGridColumn
    Public WithEvents sc_cauval As NTSGridColumn
    Public WithEvents sc_tipcvs As NTSGridColumn
    Public WithEvents xx_conto As NTSGridColumn
    Public WithEvents xx_controp As NTSGridColumn
    Public WithEvents xx_codpaga As NTSGridColumn
    Public WithEvents xx_codvalu As NTSGridColumn
    Public WithEvents xx_commeca As NTSGridColumn
    Public WithEvents xx_codbanc As NTSGridColumn
    Public WithEvents xx_codcage As NTSGridColumn
    Public WithEvents xx_coddest As NTSGridColumn
    Public WithEvents xx_causale As NTSGridColumn
    Public WithEvents sc_cin As NTSGridColumn
    Public WithEvents sc_prefiban As NTSGridColumn
    Public WithEvents sc_iban As NTSGridColumn
    '==================================================================

    Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim ErrorMsg As String
        Try

            oMenu = Menu
            oApp = oMenu.App

            ' An empty Ditta falls back to the application's value: Init(menu, par) uses
            ' oApp.Ditta, while Init(menu, par, "X") uses "X".
            If Ditta = "" Then
                DittaCorrente = oApp.Ditta
            Else
                DittaCorrente = Ditta
            End If

            ' MinimumSize is copied only after InitializeComponent has set the designed Size, so
            ' the user cannot shrink the form below its designed dimensions.
            Me.InitializeComponent()
            Me.MinimumSize = Me.Size

            oPar = Param
            ' InitControls runs only after the components exist and oPar and DittaCorrente are
            ' set.
            Call Me.InitControls()

            Return True
        Catch ex As Exception
            ' No value is returned on this path, so the function yields False and the caller sees
            ' the failure.
            ErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Each call adds a handler and removes none, so two calls with the same object make
    ''' GestisciEventiEntity run twice for each RemoteEvent.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleVmai As CLEXXVMAI)
        oCleVmai = cleVmai
        AddHandler oCleVmai.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub
End Class
