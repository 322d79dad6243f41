' Defines the controls and public state of a user control that shows one email message. It has a
' toolbar of message actions, header labels and panels, and a web browser for the body. Mail
' operations go through the business object oCleVmai. When the control is disposed, it may mark
' the message as read, deletes the temporary attachment folder named by oCleVmai.strCartellaID,
' and then releases the browser and the designer components, in that order.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraBars
Imports SytaVan.CLE__VMAI
Imports DevExpress.Utils
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class NTSXXVMAI
    Inherits SytaVan.NTSUserControl

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRispondi As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRispondiTutti As SytaVan.NTSBarButtonItem
    Public WithEvents tlbInoltra As SytaVan.NTSBarButtonItem
    Public WithEvents tlbNonLetta As SytaVan.NTSBarButtonItem
    Public WithEvents tlbPrecedente As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSuccessivo As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGestFile As SytaVan.NTSBarSubItem
    Public WithEvents tlbApriFile As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalvaFile As SytaVan.NTSBarButtonItem
    Public WithEvents tlbGestContatti As SytaVan.NTSBarSubItem
    Public WithEvents tlbModificaContatto As SytaVan.NTSBarButtonItem
    Public WithEvents edEm_codcamp As SytaVan.NTSTextBoxNum
    Public WithEvents lbCampagna As SytaVan.NTSLabel

#Region " Dichiarazioni variabili"
    ''' <summary>
    ''' Dispose uses this object twice: to store the read flag and, through strCartellaID, to find
    ''' the attachment folder to delete, so it must still be set when the control is disposed.
    ''' </summary>
    Public oCleVmai As CLEXXVMAI
    Public oCallParams As CLE__CLDP
    Public lAltA As Integer
    Public lAltCc As Integer
    Public lAltCcn As Integer
    Public lAltAll As Integer
    Public lAltFitt As Integer
    Public strFilePath As String
    Public lContatto As Integer
    Public oParent As FRM__CHIL
    Public ptMittLocation As Point
    Public lHInfoBus As Integer
    Public lTopAtt As Integer
    Public lTopOppo As Integer
    'Determina l'ultima email focalizzata 
    Public oThread As System.Threading.Thread
    Public lDimAll As Integer

    ''' <summary>
    ''' Windows can write back into the path argument, so it is passed ByRef as a VB by-reference
    ''' string. The returned value is an icon handle, not a managed object, and must be released
    ''' with DestroyIcon once it has been copied or drawn.
    ''' </summary>
    <DllImport("shell32", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Public Shared Function ExtractAssociatedIcon(ByVal hInst As IntPtr, _
            <MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpIconPath As String, ByRef lpiIcon As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' Each handle returned by ExtractAssociatedIcon needs exactly one call here; otherwise the
    ''' system icon handle stays allocated until the process ends.
    ''' </summary>
    <DllImport("user32", SetLastError:=True)> _
        Public Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function
#End Region


    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents pnLegenda As SytaVan.NTSPanel
    Public WithEvents lbInterno As SytaVan.NTSLabel
    Public WithEvents lbLead As SytaVan.NTSLabel
    Public WithEvents lbLegenda As SytaVan.NTSLabel
    Public WithEvents lbNoLetta As SytaVan.NTSLabel
    Public WithEvents lbPrior As SytaVan.NTSLabel
    Public WithEvents lbEm_oggetto As SytaVan.NTSLabel
    Public WithEvents lbEm_dtorsent As SytaVan.NTSLabel
    Public WithEvents lbEm_nomemitt As SytaVan.NTSLabel
    Public WithEvents pnAllegati As SytaVan.NTSPanel
    Public WithEvents pnCc As SytaVan.NTSPanel
    Public WithEvents pnA As SytaVan.NTSPanel
    Public WithEvents pnInfo As SytaVan.NTSPanel
    Public WithEvents pnTutto As SytaVan.NTSPanel
    Public WithEvents lbXx_dtorsent As SytaVan.NTSLabel
    Public WithEvents lbAllegati As SytaVan.NTSLabel
    Public WithEvents lbXx_oggetto As SytaVan.NTSLabel
    Public WithEvents lbCc As SytaVan.NTSLabel
    Public WithEvents lbA As SytaVan.NTSLabel
    Public WithEvents lbXx_nomemitt As SytaVan.NTSLabel
    Public WithEvents pnEmail As SytaVan.NTSPanel
    Public WithEvents pnCorpo As SytaVan.NTSPanel
    Public WithEvents wbEmail As SytaVan.NTSWebBrowser
    Public WithEvents lbSfondo As SytaVan.NTSLabel
    Public WithEvents pnInfoBus As SytaVan.NTSPanel
    Public WithEvents lbXx_attivita As SytaVan.NTSLabel
    Public WithEvents edEm_codcrac As SytaVan.NTSTextBoxNum
    Public WithEvents lbAttivita As SytaVan.NTSLabel
    Public WithEvents lbBarra As SytaVan.NTSLabel
    Public WithEvents ttLabel As System.Windows.Forms.ToolTip
    Public WithEvents sfdAllegato As SytaVan.NTSSaveFileDialog

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The empty Catch means a failure while marking the message read or deleting files never
        ' stops disposal. The second Try below still disposes the components and calls the base
        ' class.
        Try

            If Not dsVmai Is Nothing Then
                If dsVmai.Tables.Count <> 0 Then
                    ' The message is marked as read ("S") on close only when bLetta is set or the
                    ' main toolbar is visible, unless the user marked it unread. This happens before
                    ' the attachment folder is removed.
                    If bLetta Or (tlbMain.Visible And Not lbNoLetta.Visible) Then
                        ChiediNotificaLettura()
                        oCleVmai.ImpostaLetta("S")
                    End If
                    If dsVmai.Tables.Count <> 0 Then
                        ' The folder is only looked for when EMAILS has at least one row. With
                        ' zero rows nothing is deleted and strCartellaID is never read.
                        If dsVmai.Tables("EMAILS").Rows.Count <> 0 Then
                            If IO.Directory.Exists(oApp.Dir & "\allegati\" & oCleVmai.strCartellaID) Then
                                Try
                                    ' Passing True deletes the folder with all the attachment
                                    ' files in it. If a file is still open elsewhere, Delete
                                    ' throws; the inner Catch ignores this, so the browser is
                                    ' still disposed and the folder is left on disk.
                                    IO.Directory.Delete(oApp.Dir & "\allegati\" & oCleVmai.strCartellaID, True)
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    End If
                End If
            End If
            If Not wbEmail Is Nothing Then
                wbEmail.Dispose()
            End If
            ' Clearing the field after Dispose means a repeated Dispose call fails the Nothing
            ' test above and does not touch the browser again.
            wbEmail = Nothing
        Catch ex As Exception

        End Try
        Try

            ' Components are released only when disposing is True. When it is False, the call
            ' comes from finalization, and other managed objects must not be touched.
            If disposing AndAlso Not (components Is Nothing) Then
                components.Dispose()
            End If

        Finally
            ' Being in Finally, the base Dispose runs even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
