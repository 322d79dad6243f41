Imports System.IO

''' <summary>
''' The host's part, and no more: the framework's app and menu on a database, then the viewer window on
''' one e-mail. Arguments: database file and e-mail id.
''' </summary>
Public Module Program
    <STAThread>
    Public Sub Main(ByVal args() As String)
        If args.Length < 2 Then
            Console.Error.WriteLine("Example <database file> <e-mail id>")
            Environment.Exit(2)
        End If
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Threading.Thread.CurrentThread.CurrentUICulture = Threading.Thread.CurrentThread.CurrentCulture
        Dim oApp As New CLE__APP With {.DbFile = Path.GetFullPath(args(0))}
        oApp.Dir = Path.GetDirectoryName(oApp.DbFile)
        oApp.RptDir = oApp.Dir & "\Rpt"
        ' The company the user works in: the first of the database.
        oApp.Ditta = NTSCStr(oApp.Query("SELECT codditt FROM TABDITT ORDER BY codditt LIMIT 1").Rows.Cast(Of DataRow)().Select(Function(r) r(0)).FirstOrDefault())
        Application.Run(ApriVisualizzatore(New CLE__MENU(oApp), CInt(args(1))))
    End Sub

    Public Function ApriVisualizzatore(ByVal oMenu As CLE__MENU, ByVal lIdEmail As Integer) As FRMEMVMAI
        Dim oPar As New CLE__CLDP With {.dPar1 = lIdEmail, .bPar1 = True, .bPar2 = True, .bPar3 = True, .bPar4 = True, .bPar5 = True}
        Dim frm As New FRMEMVMAI
        frm.Init(oMenu, oPar, "")
        Return frm
    End Function
End Module
