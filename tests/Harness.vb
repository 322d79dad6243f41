Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The framework's app with its message boxes, file starts and zoom picks answered by the test.</summary>
Public Class TestApp
    Inherits CLE__APP
    ''' <summary>
    ''' Every text shown through the message boxes, in the order shown.
    ''' </summary>
    Public ReadOnly Messaggi As New List(Of String)
    ''' <summary>
    ''' Answers for the yes/no prompts, consumed one per prompt; when the queue is empty the prompts
    ''' return their defaults.
    ''' </summary>
    Public ReadOnly Risposte As New Queue(Of DialogResult)
    ''' <summary>
    ''' Files and links passed to ProcessStart, recorded instead of started.
    ''' </summary>
    Public ReadOnly Avviati As New List(Of String)
    ''' <summary>
    ''' Returns the row index a zoom picks from the offered rows; tests return 1 to take the second
    ''' row, and the default returns -1.
    ''' </summary>
    Public Zoom As Func(Of DataTable, Integer) = Function(dt) -1
    ''' <summary>When set, files have no program to open them.</summary>
    Public NessunProgramma As Boolean

    ''' <summary>
    ''' Errors and information messages are recorded alike, so tests can check only the text.
    ''' </summary>
    Public Overrides Sub MsgBoxErr(strMsg As String)
        Messaggi.Add(strMsg)
    End Sub
    Public Overrides Sub MsgBoxInfo(strMsg As String)
        Messaggi.Add(strMsg)
    End Sub
    ''' <summary>
    ''' Records the prompt, then returns the next queued answer, or No when none is queued.
    ''' </summary>
    Public Overrides Function MsgBoxInfoYesNo_DefNo(strMsg As String) As DialogResult
        Messaggi.Add(strMsg)
        Return If(Risposte.Count > 0, Risposte.Dequeue(), DialogResult.No)
    End Function
    ''' <summary>
    ''' Same as above, but an empty queue gives Cancel.
    ''' </summary>
    Public Overrides Function MsgBoxInfoYesNoCancel_DefYes(strMsg As String) As DialogResult
        Messaggi.Add(strMsg)
        Return If(Risposte.Count > 0, Risposte.Dequeue(), DialogResult.Cancel)
    End Function
    Public Overrides Sub ProcessStart(strFile As String, strArgs As String)
        ' Throws as a failed start would, so that callers' handling of a file with no program can
        ' be exercised.
        If NessunProgramma Then Throw New ComponentModel.Win32Exception(1155)
        Avviati.Add(strFile)
    End Sub
    ''' <summary>
    ''' The title and preselection are ignored; only the offered rows reach the test's function.
    ''' </summary>
    Public Overrides Function ZoomScegli(strTitolo As String, dt As DataTable, lPreselect As Integer) As Integer
        Return Zoom(dt)
    End Function
End Class

''' <summary>A temporary database made from the schema, the app and menu on it, and the viewer hosted as the example hosts it.</summary>
Public Class Ambiente
    Implements IDisposable
    ''' <summary>
    ''' A new GUID per instance keeps each test's database and attachment folders apart.
    ''' </summary>
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "vmai-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly DbFile As String
    Public ReadOnly oApp As TestApp
    Public ReadOnly oMenu As CLE__MENU

    Public Sub New()
        ' Dates and numbers are formatted and parsed as it-IT on the whole test thread, which the
        ' date and size assertions rely on.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(Dir)
        DbFile = Path.Combine(Dir, "vmai.db")
        oApp = New TestApp With {.DbFile = DbFile, .Dir = Dir, .RptDir = Dir & "\Rpt", .Ditta = "01", .ErrorLogFile = Path.Combine(Dir, "errori.log")}
        oMenu = New CLE__MENU(oApp)
        ' schema.sql is read from the test output folder and has to run before any of the seed
        ' inserts.
        Sql(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")))
        Sql("INSERT INTO TABDITT VALUES ('01', 'Prima'), ('02', 'Seconda')")
        ' Three folders on the same server; the trash and outbox rows carry the codes C and U.
        Sql("INSERT INTO EMAILDIR VALUES ('01', 'srv', 'Posta in arrivo', ''), ('01', 'srv', 'Cestino', 'C'), ('01', 'srv', 'Posta in uscita', 'U')")
        Sql("INSERT INTO ANAGRA VALUES ('01', 1001, 'Rossi Forniture', 'F'), ('01', 1002, 'Bianchi Clienti', 'C')")
        Sql("INSERT INTO LEADS VALUES ('01', 7, 'Verdi Lead', 1002)")
        Sql("INSERT INTO OPERAT VALUES ('anna', 'Anna Operatrice')")
        Email(1, "Offerta di dicembre", "<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""></head><body><p>Testo della mail</p></body></html>")
        ' Links mail 1's sender to account 1001, so its displayed name comes from ANAGRA.
        Sql("UPDATE EMAILS SET em_contomitt = 1001 WHERE em_id = 1")
        ' The recipients of mail 1: an internal operator and a lead as To, and an external Cc row.
        Destinatario(1, 1, "anna@ditta.it", "", "T", "I", 0, 0, "anna")
        Destinatario(1, 2, "verdi@lead.it", "", "T", "E", 0, 7, "")
        Destinatario(1, 3, "cc@altro.it", "Carla Copia", "C", "X", 0, 0, "")
        Allegato(1, 1, "doc.txt", "", New String("x"c, 3000))
    End Sub

    Public Sub Sql(strSql As String, ParamArray values() As Object)
        ' Parameters are positional, and the statements name them @p0, @p1 and so on, in that
        ' order.
        oApp.Esegui(strSql, values)
    End Sub

    Public Function Valore(strSql As String, ParamArray values() As Object) As Object
        Dim dt As DataTable = oApp.Query(strSql, values)
        ' Returns Nothing when the query returns no rows, so tests can assert absence with
        ' Assert.Null.
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    Public Sub Email(lId As Integer, strOggetto As String, strTesto As String, Optional strCartella As String = "Posta in arrivo")
        ' Every seeded mail has the same server, dates and sender; its message id on the server is
        ' msg followed by the id.
        Sql("INSERT INTO EMAILS (codditt, em_id, em_mailserver, em_cartella, em_idmsgserver, em_oggetto, em_dtorsent, em_dtorrec, em_mitt, em_nomemitt, em_tipomitt, em_testomsg) " &
            "VALUES ('01', @p0, 'srv', @p1, @p2, @p3, '2026-12-01 10:30:00', '2026-12-01 10:31:00', 'rossi@forniture.it', 'Mario Rossi', 'E', @p4)",
            lId, strCartella, "msg" & lId, strOggetto, strTesto)
    End Sub

    Public Sub Destinatario(lId As Integer, lRiga As Integer, strDest As String, strNome As String, strTipodes As String, strTipodest As String,
                            lConto As Integer, lLead As Integer, strOp As String)
        Sql("INSERT INTO EMAILDES (codditt, em_id, emd_riga, emd_dest, emd_nomedest, emd_tipodes, emd_tipodest, emd_contodest, emd_leaddest, emd_opdest) " &
            "VALUES ('01', @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)", lId, lRiga, strDest, strNome, strTipodes, strTipodest, lConto, lLead, strOp)
    End Sub

    ''' <summary>An attachment as the mail program stores it: its base64 text in asc/allegati/folder/riga.</summary>
    Public Sub Allegato(lId As Integer, lRiga As Integer, strNome As String, strCid As String, strContenuto As String)
        Dim strFolder As String = "m" & lId
        ' The folder is m followed by the mail id, and the file name is the row number.
        Sql("INSERT INTO EMAILALL VALUES ('01', @p0, @p1, @p2, @p3, @p4)", lId, lRiga, strFolder, strNome, strCid)
        Directory.CreateDirectory(Path.Combine(Dir, "asc", "allegati", strFolder))
        ' The 3000 UTF-8 bytes become 4000 base64 characters in the file.
        File.WriteAllText(Path.Combine(Dir, "asc", "allegati", strFolder, CStr(lRiga)), Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(strContenuto)))
    End Sub

    ''' <summary>Opens the viewer window as the example does, and lets it load.</summary>
    Public Function Apri(lId As Integer) As FRMEMVMAI
        ' Show returns at once, unlike ShowDialog, so the wait afterwards is what lets the load
        ' run.
        Dim frm As FRMEMVMAI = Program.ApriVisualizzatore(oMenu, lId)
        frm.Show()
        Attendi()
        Return frm
    End Function

    Public Shared Sub Attendi(Optional lMs As Integer = 400)
        ' Pumps the message loop rather than only sleeping, so timers, load events and document
        ' completion are processed during the wait.
        Dim t As DateTime = Now.AddMilliseconds(lMs)
        While Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Acts on the next dialog of type T as soon as it shows (its modal loop keeps running the timer).</summary>
    Public Shared Sub AlDialogo(Of T As Form)(azione As Action(Of T))
        ' The modal loop of ShowDialog still dispatches this timer, so the action runs while the
        ' dialog blocks the caller; the timer therefore has to be started before the call that
        ' opens the dialog.
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                If f Is Nothing Then Return
                                ' Stopping the timer first makes the action run only once, even
                                ' though the action itself pumps messages.
                                tm.Stop()
                                tm.Dispose()
                                ' Gives the dialog time to finish loading before it is driven.
                                Attendi(200)
                                azione(f)
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Types keys into the control as the keyboard does (SendKeys needs the active window that a window manager gives).</summary>
    Public Shared Sub Tasti(ctl As Control, strTasti As String)
        ' Uses internal members through reflection: Parse fills the static key queue of SendKeys,
        ' and SendInput delivers that queue straight to the control's handle.
        Const bf As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static
        ctl.Focus()
        GetType(SendKeys).GetMethod("Parse", bf).Invoke(Nothing, {strTasti})
        Dim q As Collections.Queue = CType(GetType(SendKeys).GetField("keys", bf).GetValue(Nothing), Collections.Queue)
        GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("SendInput", bf).Invoke(Nothing, {ctl.Handle, q})
        ' The queue is static, so it is emptied to keep the next call from sending these keys
        ' again.
        q.Clear()
        Attendi()
    End Sub

    Public Shared Function Testi(pn As Control) As List(Of String)
        ' Texts are returned in the order of the panel's Controls collection.
        Return pn.Controls.Cast(Of Control)().Select(Function(c) c.Text).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is copied first because disposing a form removes it from OpenForms during the
        ' loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        ' Deletion failures are swallowed, so Dispose never fails the test.
        Try
            Directory.Delete(Dir, True)
        Catch
        End Try
    End Sub
End Class
