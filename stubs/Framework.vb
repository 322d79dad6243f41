' Stand-in for the application framework that hosts the module (the suite's app, menu, child form,
' parameters, zoom and helpers): called members only, written from the module's calls, over a
' SQLite database. Other programs of the suite are not here: RunChild says which one it would open.
' ModuliExtDittaDitt/ModuliSupDittaDitt are the licence of the extra modules: they always answer 0.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Mono.Data.Sqlite

Namespace SytaVan
    Public Module CLN__STD
        Public Delegate Sub TDelegate()

        Public ReadOnly SerieMaxLen As Integer = 3

        ''' <summary>Logs the error to the error file and reports it through the app; returns its text.</summary>
        Public Function GestError(ex As Exception, obj As Object, Optional strMsg As String = "", Optional strInfoError As String = "",
                                  Optional strErrorLogFile As String = "", Optional bShow As Boolean = True) As String
            Dim strErr As String = If(strMsg <> "", strMsg & vbCrLf, "") & ex.Message & vbCrLf & If(obj Is Nothing, "", obj.GetType().Name & ": ") & ex.StackTrace
            If strErrorLogFile <> "" Then
                Try
                    File.AppendAllText(strErrorLogFile, Now.ToString("s") & " " & strInfoError & " " & strErr & vbCrLf)
                Catch
                End Try
            End If
            If bShow AndAlso CLE__APP.Current IsNot Nothing Then CLE__APP.Current.MsgBoxErr(ex.Message)
            Return strErr
        End Function

        Public Function NTSCInt(o As Object) As Integer
            Dim d As Double
            If o Is Nothing OrElse IsDBNull(o) Then Return 0
            If TypeOf o Is Boolean Then Return If(CBool(o), -1, 0)
            If Double.TryParse(o.ToString(), d) Then Return CInt(d)
            Return 0
        End Function

        Public Function NTSCStr(o As Object) As String
            If o Is Nothing OrElse IsDBNull(o) Then Return ""
            Return o.ToString()
        End Function

        ''' <summary>A date typed by the user as the framework keeps it: dd/MM/yyyy.</summary>
        Public Function IntSetDate(strData As String) As String
            Return Date.ParseExact(strData, New String() {"d/M/yyyy", "dd/MM/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None).ToString("dd/MM/yyyy")
        End Function

        Friend Function FindType(strName As String) As Type
            For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim t As Type = Nothing
                Try
                    t = a.GetTypes().FirstOrDefault(Function(x) x.FullName = strName OrElse x.Name = strName)
                Catch
                End Try
                If t IsNot Nothing Then Return t
            Next
            Return Nothing
        End Function

        ''' <summary>Creates the business entity of a dll by name: BNXXVMAI gives CLEXXVMAI.</summary>
        Public Function NTSIstanziaDll(strServerDir As String, strNetDir As String, strDll As String, strNamespace As String, ByRef oEntity As Object,
                                       ByRef strWarning As String, bRemoting As Boolean, strServer As String, strPort As String) As Boolean
            Dim t As Type = FindType("CLE" & strDll.Substring(2))
            If t Is Nothing Then
                strWarning = strDll & ": entity not found"
                Return False
            End If
            oEntity = Activator.CreateInstance(t)
            Return True
        End Function

        ''' <summary>Creates a form of the module by class name.</summary>
        Public Function NTSNewFormModal(strForm As String) As Object
            Dim t As Type = FindType("SytaVan." & strForm)
            If t Is Nothing Then Throw New TypeLoadException(strForm)
            Return Activator.CreateInstance(t)
        End Function
    End Module

    Public Class CLE__CLDP
        Public bPar1, bPar2, bPar3, bPar4, bPar5 As Boolean
        Public dPar1, dPar2 As Decimal
        Public strPar1, strPar2, strPar3, strPar4, strPar5 As String
        Public strParam As String = ""
        Public ctlPar1 As Object

        Public Overrides Function ToString() As String
            Dim l As New List(Of String)
            If strParam <> "" Then l.Add("strParam=" & strParam)
            If dPar1 <> 0 Then l.Add("dPar1=" & dPar1)
            If dPar2 <> 0 Then l.Add("dPar2=" & dPar2)
            For Each p In New String()() {({"strPar1", strPar1}), ({"strPar2", strPar2}), ({"strPar3", strPar3}), ({"strPar4", strPar4}), ({"strPar5", strPar5})}
                If p(1) <> "" Then l.Add(p(0) & "=" & p(1))
            Next
            Return String.Join("; ", l)
        End Function
    End Class

    ''' <summary>The parameters of a zoom: its filters in, the picked document out.</summary>
    Public Class CLE__PATB
        Public nTipologia As Integer
        Public strTipo As String = ""
        Public strAlfpar As String = ""
        Public nAnno As Integer
        Public lNumpar As Integer
        Public lCommessa As Integer
        Public lContoCF As Integer
        Public strFastZoom As String = ""
    End Class

    Public Class CLE__EVNT
    End Class

    Public Class NTSEventArgs
        Inherits EventArgs
        Public TipoEvento As String
        Public Message As String
        Public Sub New(strTipo As String, strMessage As String)
            TipoEvento = strTipo
            Message = strMessage
        End Sub
    End Class

    ''' <summary>The application: folders, database, translations and the message boxes (overridable, so a test can answer them).</summary>
    Public Class CLE__APP
        Public Shared Property Current As CLE__APP

        Public Property DbFile As String = ""
        Public Property Dir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
        Public Property ServerDir As String = ""
        Public Property NetDir As String = ""
        Public Property ChildImageDir As String = ""
        Public Property RptDir As String = ""
        Public Property Ditta As String = ""
        Public Property InfoError As String = ""
        Public Property ErrorLogFile As String = ""
        Public Property bTouchScreen As Boolean
        Public Property bBigChar As Boolean
        Public Property FormatImporti As String = "#,##0.00"

        Public Sub New()
            Current = Me
            RptDir = Dir & "\Rpt"
            ChildImageDir = Dir & "\Images"
            ErrorLogFile = Path.Combine(Path.GetTempPath(), "sytavan-errors.log")
        End Sub

        Public Function OpenDb() As SqliteConnection
            Dim c As New SqliteConnection("Data Source=" & DbFile)
            c.Open()
            Return c
        End Function

        ''' <summary>Reads a query into a table; values go as parameters @p0, @p1, ...</summary>
        Public Function Query(strSql As String, ParamArray values() As Object) As DataTable
            Using c As SqliteConnection = OpenDb(), da As New SqliteDataAdapter(Comando(c, strSql, values))
                Dim dt As New DataTable
                da.Fill(dt)
                Return dt
            End Using
        End Function

        ''' <summary>Runs a statement, values as in Query; returns the rows it touched.</summary>
        Public Function Esegui(strSql As String, ParamArray values() As Object) As Integer
            Using c As SqliteConnection = OpenDb(), cmd As SqliteCommand = Comando(c, strSql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Shared Function Comando(c As SqliteConnection, strSql As String, values() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(strSql, c)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd
        End Function

        Public Function Tr(obj As Object, lId As Long, strText As String) As String
            Return strText.Replace("|", "")
        End Function

        Public Overridable Sub MsgBoxErr(strMsg As String)
            MessageBox.Show(strMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Overridable Sub MsgBoxInfo(strMsg As String)
            MessageBox.Show(strMsg, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Public Overridable Function MsgBoxInfoYesNo_DefNo(strMsg As String) As DialogResult
            Return MessageBox.Show(strMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End Function

        Public Overridable Function MsgBoxInfoYesNoCancel_DefYes(strMsg As String) As DialogResult
            Return MessageBox.Show(strMsg, "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        End Function

        ''' <summary>Opens a file or address with its program.</summary>
        Public Overridable Sub ProcessStart(strFile As String, strArgs As String)
            Process.Start(New ProcessStartInfo(strFile, strArgs) With {.UseShellExecute = True})
        End Sub

        ''' <summary>Lets the user pick a row of a zoom; returns its index, or -1.</summary>
        Public Overridable Function ZoomScegli(strTitolo As String, dt As DataTable, lPreselect As Integer) As Integer
            Using f As New Form With {.Text = strTitolo, .Width = 640, .Height = 420, .StartPosition = FormStartPosition.CenterParent}
                Dim g As New DataGridView With {.Dock = DockStyle.Fill, .DataSource = dt, .ReadOnly = True, .AllowUserToAddRows = False,
                                                .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
                Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                AddHandler g.CellDoubleClick, Sub() f.DialogResult = DialogResult.OK
                AddHandler f.Shown, Sub()
                                        If lPreselect >= 0 AndAlso lPreselect < g.Rows.Count Then g.CurrentCell = g.Rows(lPreselect).Cells(0)
                                    End Sub
                f.Controls.Add(g)
                f.Controls.Add(ok)
                f.AcceptButton = ok
                If f.ShowDialog() <> DialogResult.OK OrElse g.CurrentRow Is Nothing Then Return -1
                Return g.CurrentRow.Index
            End Using
        End Function
    End Class

    ''' <summary>A table the framework can look codes up in, by name or by table number.</summary>
    Public Class NTSTabella
        Public strTable, strKey, strDescr, strWhere As String
        Public bDitta As Boolean
        Public nNumeri() As Integer
        Public Sub New(table As String, key As String, descr As String, ditta As Boolean, where As String, ParamArray numeri() As Integer)
            strTable = table : strKey = key : strDescr = descr : bDitta = ditta : strWhere = where : nNumeri = numeri
        End Sub
    End Class

    ''' <summary>The menu: the programs, settings, code look-ups and licences of the suite.</summary>
    Public Class CLE__MENU
        Public Shared ReadOnly Tabelle As New Dictionary(Of String, NTSTabella) From {
            {"ANAGRA", New NTSTabella("ANAGRA", "an_conto", "an_descr1", True, "", 3, 4)},
            {"ANAGRACF", New NTSTabella("ANAGRA", "an_conto", "an_descr1", True, "an_tipo IN ('C','F')")},
            {"LEADS", New NTSTabella("LEADS", "le_codlead", "le_descr1", True, "", 14)},
            {"ORGANIG", New NTSTabella("ORGANIG", "og_progr", "og_descont", True, "")},
            {"CRACT", New NTSTabella("CRACT", "ac_codcrac", "ac_descr", True, "", 317)},
            {"OPPORTUN", New NTSTabella("OPPORTUN", "op_codoppo", "op_descr", True, "", 312)},
            {"CAMPAGNE", New NTSTabella("CAMPAGNE", "cp_codcamp", "cp_descr", True, "", 74)},
            {"TABBANC", New NTSTabella("TABBANC", "tb_codbanc", "tb_desbanc", False, "", 62)},
            {"TABPAGA", New NTSTabella("TABPAGA", "tb_codpaga", "tb_despaga", False, "", 215)},
            {"OPERAT", New NTSTabella("OPERAT", "opnome", "opdescr", False, "")}}

        Public ReadOnly Property App As CLE__APP
        Public oCleComm As Object

        Public Sub New(app As CLE__APP)
            Me.App = app
        End Sub

        Public Shared Function TabellaDaNumero(nTabe As Integer) As NTSTabella
            Return Tabelle.Values.FirstOrDefault(Function(t) t.nNumeri.Contains(nTabe))
        End Function

        ''' <summary>Lists the rows of a table, with its key and description first.</summary>
        Public Function ListaTabella(t As NTSTabella, strDitta As String, Optional strFiltro As String = "", Optional values() As Object = Nothing) As DataTable
            Dim l As New List(Of Object)
            Dim strSql As String = "SELECT " & t.strKey & ", " & t.strDescr & ", * FROM " & t.strTable & " WHERE 1=1"
            If t.bDitta Then
                strSql &= " AND codditt = @p0"
                l.Add(strDitta)
            End If
            If t.strWhere <> "" Then strSql &= " AND " & t.strWhere
            If strFiltro <> "" Then
                For i As Integer = 0 To values.Length - 1
                    strFiltro = strFiltro.Replace("@f" & i, "@p" & (l.Count + i))
                Next
                strSql &= " AND " & strFiltro
                l.AddRange(values)
            End If
            Return App.Query(strSql & " ORDER BY " & t.strKey, l.ToArray())
        End Function

        ''' <summary>Looks a code up in a table: True with its description and row when it is there; 0 or "" is no code and is valid.</summary>
        Public Function ValCodiceDb(strCod As String, strDitta As String, strTabella As String, strTipo As String, ByRef strDescr As String,
                                    ByRef dttRis As DataTable, Optional s1 As String = "", Optional s2 As String = "", Optional s3 As String = "") As Boolean
            Dim t As NTSTabella = Tabelle(strTabella)
            If (strTipo = "N" AndAlso NTSCInt(strCod) = 0) OrElse strCod.Trim() = "" Then
                strDescr = ""
                Return True
            End If
            Dim dt As DataTable = ListaTabella(t, strDitta, t.strKey & " = @f0", New Object() {If(strTipo = "N", CObj(NTSCInt(strCod)), strCod)})
            strDescr = ""
            If dt.Rows.Count = 0 Then Return False
            strDescr = NTSCStr(dt.Rows(0)(t.strDescr))
            dttRis = dt
            Return True
        End Function

        ''' <summary>Reads a setting of the settings table, or its default.</summary>
        Public Function GetSettingBus(strProg As String, strSezione As String, strSottosez As String, strChiave As String, strDefault As String,
                                      strX As String, strY As String) As String
            Dim dt As DataTable = App.Query("SELECT valore FROM SETTINGS WHERE prog = @p0 AND sezione = @p1 AND sottosez = @p2 AND chiave = @p3",
                                            strProg, strSezione, strSottosez, strChiave)
            If dt.Rows.Count = 0 Then Return strDefault
            Return NTSCStr(dt.Rows(0)(0))
        End Function

        ''' <summary>Licence of the extra modules: none is licensed here.</summary>
        Public Function ModuliExtDittaDitt(strDitta As String) As Integer
            Return 0
        End Function

        ''' <summary>Licence of the additional modules: none is licensed here.</summary>
        Public Function ModuliSupDittaDitt(strDitta As String) As Integer
            Return 0
        End Function

        Public Function Remoting(strDll As String, ByRef strServer As String, ByRef strPort As String) As Boolean
            Return False
        End Function

        ''' <summary>Opens a program of the suite: a form of the loaded assemblies, else tells which program and key it would open.</summary>
        Public Function RunChild(strNamespace As String, strClass As String, strTitolo As String, strDitta As String, strX As String, strDll As String,
                                 oParam As CLE__CLDP, strChiave As String, bModal As Boolean, bY As Boolean) As Object
            Dim t As Type = FindType(strNamespace & "." & strClass)
            If t Is Nothing OrElse Not GetType(Form).IsAssignableFrom(t) Then
                App.MsgBoxInfo(strTitolo & ": " & strNamespace & "." & strClass & " non è in questo modulo. Chiave: " & strChiave &
                               If(oParam Is Nothing, "", "; parametri: " & oParam.ToString()))
                Return Nothing
            End If
            Dim f As Object = Activator.CreateInstance(t)
            f.Init(Me, oParam, strDitta)
            f.Text = strTitolo
            f.Show()
            Return f
        End Function
    End Class

    ''' <summary>The zoom: lists the rows of a table or of a named zoom and returns the pick in strIn.</summary>
    Public Class NTSZoom
        Public strIn As String = ""
        Private ReadOnly oForm As FRM__CHIL

        Public Sub New(form As FRM__CHIL)
            oForm = form
        End Sub

        Public Function Scegli(strTitolo As String, dt As DataTable, strKey As String, strCorrente As String) As DataRow
            Dim lPre As Integer = -1
            For i As Integer = 0 To dt.Rows.Count - 1
                If NTSCStr(dt.Rows(i)(strKey)) = strCorrente Then lPre = i
            Next
            Dim lRow As Integer = oForm.oApp.ZoomScegli(strTitolo, dt, lPre)
            If lRow < 0 Then Return Nothing
            Return dt.Rows(lRow)
        End Function

        Public Sub ZoomStrIn(strZoom As String, strDitta As String, oPar As CLE__PATB)
            Dim oMenu As CLE__MENU = oForm.oMenu
            Dim dt As DataTable
            Dim dr As DataRow
            Select Case strZoom
                Case "ZOOMDOCUMENTI"
                    dt = oMenu.App.Query("SELECT dc_serie, dc_numdoc, dc_anno, dc_tipork, dc_descr FROM DOCUMENTI WHERE codditt = @p0 AND dc_tipork = @p1 AND dc_anno = @p2 ORDER BY dc_serie, dc_numdoc",
                                         strDitta, oPar.strTipo, oPar.nAnno)
                    dr = Scegli(strZoom, dt, "dc_serie", oPar.strAlfpar)
                    If dr Is Nothing Then Return
                    oPar.strAlfpar = NTSCStr(dr("dc_serie"))
                    oPar.lNumpar = NTSCInt(dr("dc_numdoc"))
                    strIn = NTSCStr(dr("dc_numdoc"))
                Case "ZOOMORGANIG"
                    Dim t As NTSTabella = CLE__MENU.Tabelle("ORGANIG")
                    Select Case oPar.strTipo
                        Case "A"
                            dt = oMenu.ListaTabella(t, strDitta, "og_codlead = @f0 AND og_conto = @f1", New Object() {oPar.lCommessa, oPar.lContoCF})
                        Case "C"
                            dt = oMenu.ListaTabella(t, strDitta, "og_conto = @f0", New Object() {oPar.lContoCF})
                        Case Else
                            dt = oMenu.ListaTabella(t, strDitta, "og_conto = 0 AND og_codlead = 0", New Object() {})
                    End Select
                    dr = Scegli(strZoom, dt, "og_progr", strIn)
                    If dr IsNot Nothing Then strIn = NTSCStr(dr("og_progr"))
                Case Else
                    Dim t As NTSTabella = If(strZoom = "ZOOMOPERAT", CLE__MENU.Tabelle("OPERAT"), CLE__MENU.TabellaDaNumero(CInt(Val(strZoom))))
                    If t Is Nothing Then Return
                    dt = oMenu.ListaTabella(t, strDitta)
                    dr = Scegli(strZoom, dt, t.strKey, If(oPar Is Nothing, strIn, oPar.strFastZoom))
                    If dr IsNot Nothing Then strIn = NTSCStr(dr(t.strKey))
            End Select
        End Sub
    End Class

    ''' <summary>Sends keys to the focused control: the page of the renderer stand-in handles them itself.</summary>
    Public Class NTSSendKeys
        Public Shared Sub SendWait(hWnd As Integer, strKeys As String)
            Dim ctl As Control = Form.ActiveForm
            While TypeOf ctl Is ContainerControl AndAlso CType(ctl, ContainerControl).ActiveControl IsNot Nothing
                ctl = CType(ctl, ContainerControl).ActiveControl
            End While
            If Not TypeOf ctl Is HtmlView AndAlso HtmlView.Focalizzato IsNot Nothing AndAlso Not HtmlView.Focalizzato.IsDisposed Then ctl = HtmlView.Focalizzato
            If TypeOf ctl Is HtmlView AndAlso strKeys.StartsWith("^") AndAlso strKeys.Length = 2 Then
                CType(ctl, HtmlView).ProcessKeys(Keys.Control Or CType([Enum].Parse(GetType(Keys), strKeys.Substring(1).ToUpper()), Keys))
            Else
                SendKeys.SendWait(strKeys)
            End If
        End Sub
    End Class

    ''' <summary>A child window of the suite: binding by NTSDbField, zoom, entity events and the form helpers.</summary>
    Public Class FRM__CHIL
        Inherits Form

        Public oApp As CLE__APP
        Public oMenu As CLE__MENU
        Public DittaCorrente As String = ""
        Public NTSScript As Object
        Public bRemoting As Boolean
        Public strRemoteServer As String = ""
        Public strRemotePort As String = ""
        Public GctlTipoDoc As String = ""
        Public NTSZOOM As NTSZoom
        Public frmPopup As New NTSToolTipController
        Public frmAuto As New NTSToolTipController
        Public dttSmartArt As New DataTable
        Private ReadOnly lRegole As New List(Of NTSTextEdit)

        Public Sub New()
            NTSZOOM = New NTSZoom(Me)
        End Sub

        Public Overridable Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "",
                                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
            oMenu = Menu
            oApp = Menu.App
            DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
            Return True
        End Function

        ''' <summary>Disposes the window's controls while it still stands, so a question they ask on closing is shown and answered (Mono destroys the window first).</summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each c As Control In Controls.Cast(Of Control)().ToList()
                    c.Dispose()
                Next
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Shared Iterator Function Tutti(ctl As Control) As IEnumerable(Of Control)
            For Each c As Control In ctl.Controls
                Yield c
                For Each cc As Control In Tutti(c)
                    Yield cc
                Next
            Next
        End Function

        Public Sub InitControlsBeginEndInit(ctl As Control, bEnd As Boolean)
            If bEnd Then ctl.ResumeLayout() Else ctl.SuspendLayout()
        End Sub

        ''' <summary>Removes the bindings of the controls under ctl; a removed binding writes to its column no more.</summary>
        Public Sub NTSFormClearDataBinding(ctl As Control)
            For Each c As Control In Tutti(ctl)
                If Not TypeOf c Is INTSBindable Then Continue For
                For Each b As Binding In c.DataBindings
                    b.DataSourceUpdateMode = DataSourceUpdateMode.Never
                Next
                c.DataBindings.Clear()
            Next
        End Sub

        ''' <summary>Binds every control under ctl with an NTSDbField ("TABLE.column") to the column of the source.</summary>
        Public Sub NTSFormAddDataBinding(bs As BindingSource, ctl As Control)
            For Each c As Control In Tutti(ctl)
                Dim b As INTSBindable = TryCast(c, INTSBindable)
                If b Is Nothing OrElse b.NTSDbField = "" Then Continue For
                Dim strCol As String = b.NTSDbField.Substring(b.NTSDbField.IndexOf("."c) + 1)
                c.DataBindings.Clear()
                Dim bnd As New Binding(b.NTSBindProperty, bs, strCol, True,
                                       If(TypeOf c Is ComboBox, DataSourceUpdateMode.OnPropertyChanged, DataSourceUpdateMode.Never)) With {.FormattingEnabled = True}
                AddHandler bnd.BindingComplete, AddressOf ScritturaCompleta
                c.DataBindings.Add(bnd)
            Next
            RemoveHandler bs.ListChanged, AddressOf RigaCambiata
            AddHandler bs.ListChanged, AddressOf RigaCambiata
        End Sub

        ''' <summary>
        ''' A value written to its column ends the row's edit, so the row's change shows it again (FormattingEnabled is set apart:
        ''' Mono's constructor drops it, and without it no BindingComplete is raised).
        ''' </summary>
        Private Shared Sub ScritturaCompleta(sender As Object, e As BindingCompleteEventArgs)
            If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso e.BindingCompleteState = BindingCompleteState.Success Then
                e.Binding.BindingManagerBase.EndCurrentEdit()
            End If
        End Sub

        ''' <summary>A changed row (a write, or RejectChanges) is shown again on every control bound to it, as .NET's binding does and Mono's does not.</summary>
        Private Shared Sub RigaCambiata(sender As Object, e As System.ComponentModel.ListChangedEventArgs)
            If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then CType(sender, BindingSource).ResetBindings(False)
        End Sub

        Public Sub NTSFormRefreshDataBinding(ctl As Control)
            For Each c As Control In Tutti(ctl)
                For Each b As Binding In c.DataBindings
                    b.ReadValue()
                Next
            Next
        End Sub

        Public Function NTSFindControlForZoom() As Control
            Dim ctl As Control = Me
            While TypeOf ctl Is ContainerControl AndAlso CType(ctl, ContainerControl).ActiveControl IsNot Nothing
                ctl = CType(ctl, ContainerControl).ActiveControl
            End While
            If TypeOf ctl Is NTSTextEdit Then Return ctl
            Return Nothing
        End Function

        Public Sub SetFastZoom(strText As String, oPar As CLE__PATB)
            oPar.strFastZoom = strText
        End Sub

        ''' <summary>Zooms the table behind the focused editor and writes the pick into it.</summary>
        Public Sub NTSCallStandardZoom()
            Dim ed As NTSTextEdit = TryCast(NTSFindControlForZoom(), NTSTextEdit)
            If ed Is Nothing OrElse (ed.NTSTabe = 0 AndAlso ed.NTSZoomName = "") Then Return
            NTSZOOM.strIn = ed.Text
            NTSZOOM.ZoomStrIn(If(ed.NTSZoomName <> "", ed.NTSZoomName, CStr(ed.NTSTabe)), DittaCorrente, New CLE__PATB With {.strFastZoom = ed.Text})
            If NTSZOOM.strIn = ed.Text Then Return
            ed.NTSTextDB = NTSZOOM.strIn
            Convalida(ed)
        End Sub

        Public Sub NTSProcessStart(strFile As String, strArgs As String)
            oApp.ProcessStart(strFile, strArgs)
        End Sub

        ''' <summary>Shows the messages the entity raises for the form.</summary>
        Public Overridable Sub GestisciEventiEntity(sender As Object, ByRef e As NTSEventArgs)
            If IsDisposed OrElse e.Message = "" Then Return
            If e.TipoEvento = "ERRORE" Then
                oApp.MsgBoxErr(e.Message)
            ElseIf e.TipoEvento = "" Then
                oApp.MsgBoxInfo(e.Message)
            End If
        End Sub

        ''' <summary>Validates the focused control, so its value reaches its column and its Validated handlers run.</summary>
        Public Sub ValidaLastControl()
            Dim ctl As Control = Me
            While TypeOf ctl Is ContainerControl AndAlso CType(ctl, ContainerControl).ActiveControl IsNot Nothing
                ctl = CType(ctl, ContainerControl).ActiveControl
            End While
            If ctl Is Me OrElse Not Modificato(ctl) Then Return
            Convalida(ctl)
        End Sub

        ''' <summary>Raises Validating and, unless cancelled, Validated on the control.</summary>
        Public Shared Sub Convalida(ctl As Control)
            Dim e As New System.ComponentModel.CancelEventArgs
            GetType(Control).GetMethod("OnValidating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {e})
            If Not e.Cancel Then GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
        End Sub

        ''' <summary>True when a bound control shows a value its column does not hold yet.</summary>
        Public Shared Function Modificato(ctl As Control) As Boolean
            For Each b As Binding In ctl.DataBindings
                Dim drv As DataRowView = TryCast(b.BindingManagerBase?.Current, DataRowView)
                If drv Is Nothing Then Continue For
                If NTSCStr(drv(b.BindingMemberInfo.BindingField)) <> NTSCStr(CallByName(ctl, b.PropertyName, CallType.Get)) Then Return True
            Next
            Return False
        End Function

        ''' <summary>Takes the editors of the form under the field rules.</summary>
        Public Sub GctlSetRoules()
            lRegole.Clear()
            lRegole.AddRange(Tutti(Me).OfType(Of NTSTextEdit)().Where(Function(c) c.NTSDefault <> ""))
        End Sub

        ''' <summary>Gives each empty editor under the rules its default value.</summary>
        Public Sub GctlApplicaDefaultValue(bSoloNuovo As Boolean)
            For Each ed As NTSTextEdit In lRegole
                If ed.Text = "" Then ed.Text = ed.NTSDefault
            Next
        End Sub

        ''' <summary>Runs the customer script's method of that name, when the form has a script.</summary>
        Public Function NTSScriptExec(strName As String, obj As Object, Optional args As Object = Nothing) As Object
            If NTSScript Is Nothing Then Return Nothing
            Dim m As MethodInfo = NTSScript.GetType().GetMethod(strName)
            If m Is Nothing Then Return Nothing
            Return m.Invoke(NTSScript, New Object() {obj, args})
        End Function
    End Class
End Namespace
