Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports SytaVan.CLEXXVMAI
Imports SytaVan.CLE__STD
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRMXXSESC
    Inherits FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso keeps components.Dispose from running when components is Nothing, which it stays
        ' until a component is added to the container. Disposing is False on the finalizer path,
        ' so managed members are left alone there.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths, including when disposing is False, so the base form always gets
        ' to release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This is a public field, so any caller can set or read it directly.
    ''' </summary>
    Public strAnno As String
#Region "Variables"
    Public oPar As CLE__CLDP
    Public oCleVmai As CLEXXVMAI
#End Region
#Region "Objects"
    ''' <summary>
    ''' This starts as Nothing, while dcSesc already exists when the form is built. Code that binds
    ''' dcSesc to dsSesc must handle the case where it was never set.
    ''' </summary>
    Public dsSesc As DataSet
    Public dcSesc As New BindingSource
#End Region

    ''' <summary>
    ''' These controls are WithEvents fields. Putting a new instance in one moves its Handles-clause
    ''' handlers from the old control to the new one. Setting a field to Nothing cuts the handlers
    ''' off.
    ''' </summary>
    Public WithEvents lbDesBanca As nTSLabel
    Public WithEvents edBanca As nTSTextBoxNum
    Public WithEvents edAPaga As SytaVan.nTSTextBoxNum
    Public WithEvents edDaPaga As SytaVan.nTSTextBoxNum
    Public WithEvents cmdSeleziona As nTSButton
    Public WithEvents cmdAnnulla As nTSButton
    Public WithEvents pnfiltri As nTSPanel
    Public WithEvents lbAdata As SytaVan.nTSLabel
    Public WithEvents lbAPagamento As SytaVan.nTSLabel
    Public WithEvents lbDaPaga As SytaVan.nTSLabel
    Public WithEvents lbDadata As SytaVan.nTSLabel
    Public WithEvents lbAconto As SytaVan.nTSLabel
    Public WithEvents lbDaconto As SytaVan.nTSLabel
    Public WithEvents edDataA As SytaVan.nTSTextBoxData
    Public WithEvents edDataDa As SytaVan.nTSTextBoxData
    Public WithEvents edContoA As SytaVan.nTSTextBoxNum
    Public WithEvents edContoDa As SytaVan.nTSTextBoxNum
    Public WithEvents pnCommandbutton As SytaVan.nTSPanel
    Public WithEvents pnTop As SytaVan.nTSPanel
    Public WithEvents cmdRicerca As SytaVan.nTSButton
    Public WithEvents pnGrid As SytaVan.nTSPanel
    Public WithEvents lbBanca As SytaVan.nTSLabel
    Public WithEvents grScad As SytaVan.nTSGrid
    Public WithEvents grvScad As SytaVan.nTSGridView
    Public WithEvents sc_conto As SytaVan.nTSGridColumn
    Public WithEvents sc_annpar As SytaVan.nTSGridColumn
    Public WithEvents sc_alfpar As SytaVan.nTSGridColumn
    Public WithEvents sc_numpar As SytaVan.nTSGridColumn
    Public WithEvents sc_numrata As SytaVan.nTSGridColumn
    Public WithEvents sc_datsca As SytaVan.nTSGridColumn
    Public WithEvents sc_causale As SytaVan.nTSGridColumn
    Public WithEvents sc_descr As SytaVan.nTSGridColumn
    Public WithEvents sc_darave As SytaVan.nTSGridColumn
    Public WithEvents sc_importo As SytaVan.nTSGridColumn
    Public WithEvents sc_importoda As SytaVan.nTSGridColumn
    Public WithEvents sc_datdoc As SytaVan.nTSGridColumn
    Public WithEvents sc_alfdoc As SytaVan.nTSGridColumn
    Public WithEvents sc_numdoc As SytaVan.nTSGridColumn
    Public WithEvents sc_insolu As SytaVan.nTSGridColumn
    Public WithEvents sc_codpaga As SytaVan.nTSGridColumn
    Public WithEvents sc_tippaga As SytaVan.nTSGridColumn
    Public WithEvents sc_codbanc As SytaVan.nTSGridColumn
    Public WithEvents sc_sollec As SytaVan.nTSGridColumn
End Class
