''' <summary>The child window that hosts the e-mail viewer: NTSSetParam once the control sits on it, InChiusura on closing.</summary>
Public Class FRMEMVMAI
    Inherits FRM__CHIL

    Public WithEvents ctlVmai As NTSXXVMAI
    Public oPar As CLE__CLDP

    Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "",
                                   Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        MyBase.Init(Menu, Param, Ditta, SharedControls)
        ' Param is kept for the Load handler, which hands it to the viewer control; Init has to
        ' run before the form is shown, because ctlVmai exists only after it.
        oPar = Param
        Text = "Visualizza e-mail"
        ClientSize = New Size(820, 600)
        ctlVmai = New NTSXXVMAI With {.Dock = DockStyle.Fill}
        Controls.Add(ctlVmai)
        Return True
    End Function

    Private Sub FRMEMVMAI_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ctlVmai.NTSSetParam(oMenu, "", "", oPar)
    End Sub

    Private Sub FRMEMVMAI_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The control's closing step runs only when the control holds an entity in oCleVmai;
        ' otherwise closing calls nothing on it.
        If ctlVmai.oCleVmai IsNot Nothing Then ctlVmai.InChiusura()
    End Sub
End Class
