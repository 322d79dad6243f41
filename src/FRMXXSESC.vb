' Designer-declared half of a child form built on FRM__CHIL: it holds the fields for a filter
' panel with range text boxes, a bank box, a search button, a grid with its view and columns, and
' select and cancel buttons. It also holds the DataSet and BindingSource that data shown on the
' form can pass through.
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
        ' Managed components are released only on an explicit Dispose call, when disposing is
        ' True. The Nothing check covers forms that never created a components container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so FRM__CHIL still releases its own resources when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public strAnno As String
#Region "Variables"
    Public oPar As CLE__CLDP
    Public oCleVmai As CLEXXVMAI
#End Region
#Region "Objects"
    Public dsSesc As DataSet
    ''' <summary>
    ''' dcSesc exists as soon as the form is constructed, while dsSesc stays Nothing until other
    ''' code assigns it, so binding dcSesc to dsSesc needs that assignment first.
    ''' </summary>
    Public dcSesc As New BindingSource
#End Region

    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of this partial class attach to these
    ''' controls, and assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Public WithEvents lbDesBanca As NTSLabel
    Public WithEvents edBanca As NTSTextBoxNum
    Public WithEvents edAPaga As SytaVan.NTSTextBoxNum
    Public WithEvents edDaPaga As SytaVan.NTSTextBoxNum
    Public WithEvents cmdSeleziona As NTSButton
    Public WithEvents cmdAnnulla As NTSButton
    Public WithEvents pnfiltri As NTSPanel
    Public WithEvents lbAdata As SytaVan.NTSLabel
    Public WithEvents lbAPagamento As SytaVan.NTSLabel
    Public WithEvents lbDaPaga As SytaVan.NTSLabel
    Public WithEvents lbDadata As SytaVan.NTSLabel
    Public WithEvents lbAconto As SytaVan.NTSLabel
    Public WithEvents lbDaconto As SytaVan.NTSLabel
    Public WithEvents edDataA As SytaVan.NTSTextBoxData
    Public WithEvents edDataDa As SytaVan.NTSTextBoxData
    Public WithEvents edContoA As SytaVan.NTSTextBoxNum
    Public WithEvents edContoDa As SytaVan.NTSTextBoxNum
    Public WithEvents pnCommandbutton As SytaVan.NTSPanel
    Public WithEvents pnTop As SytaVan.NTSPanel
    Public WithEvents cmdRicerca As SytaVan.NTSButton
    Public WithEvents pnGrid As SytaVan.NTSPanel
    Public WithEvents lbBanca As SytaVan.NTSLabel
    ''' <summary>
    ''' grvScad and the columns sc_conto through sc_sollec are declared separately from grScad, so
    ''' the grid, its view and its columns each need their own assignment.
    ''' </summary>
    Public WithEvents grScad As SytaVan.NTSGrid
    Public WithEvents grvScad As SytaVan.NTSGridView
    Public WithEvents sc_conto As SytaVan.NTSGridColumn
    Public WithEvents sc_annpar As SytaVan.NTSGridColumn
    Public WithEvents sc_alfpar As SytaVan.NTSGridColumn
    Public WithEvents sc_numpar As SytaVan.NTSGridColumn
    Public WithEvents sc_numrata As SytaVan.NTSGridColumn
    Public WithEvents sc_datsca As SytaVan.NTSGridColumn
    Public WithEvents sc_causale As SytaVan.NTSGridColumn
    Public WithEvents sc_descr As SytaVan.NTSGridColumn
    Public WithEvents sc_darave As SytaVan.NTSGridColumn
    Public WithEvents sc_importo As SytaVan.NTSGridColumn
    Public WithEvents sc_importoda As SytaVan.NTSGridColumn
    Public WithEvents sc_datdoc As SytaVan.NTSGridColumn
    Public WithEvents sc_alfdoc As SytaVan.NTSGridColumn
    Public WithEvents sc_numdoc As SytaVan.NTSGridColumn
    Public WithEvents sc_insolu As SytaVan.NTSGridColumn
    Public WithEvents sc_codpaga As SytaVan.NTSGridColumn
    Public WithEvents sc_tippaga As SytaVan.NTSGridColumn
    Public WithEvents sc_codbanc As SytaVan.NTSGridColumn
    Public WithEvents sc_sollec As SytaVan.NTSGridColumn
End Class
