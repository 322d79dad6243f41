' Stand-in for the HTML renderer (Mono's WebBrowser has no engine and never completes a document):
' a plain control that shows the page's text, raises DocumentCompleted after each DocumentStream,
' stops, offers Document.Body.Focus and Document.DomDocument (mshtml selection of its text), and on
' Ctrl+P writes the page to a print file (a printer is a device: not rebuilt).
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace SytaVan
    Public Class HtmlView
        Inherits TextBox

        ''' <summary>Where Ctrl+P writes the page.</summary>
        Public Shared Property PrintFile As String = Path.Combine(Path.GetTempPath(), "sytavan-print.html")
        ''' <summary>The page whose body was given the focus last: the one keys sent to the window reach.</summary>
        Public Shared Property Focalizzato As HtmlView

        Private WithEvents tmCompleted As New Timer With {.Interval = 1}
        Private strHtml As String = ""

        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler
        Public Event Navigating As WebBrowserNavigatingEventHandler

        Public Property AllowNavigation As Boolean = True
        Public Property ScriptErrorsSuppressed As Boolean
        ''' <summary>The page's own shortcuts (copy, select all, print); off, the page handles none of them.</summary>
        Public Property WebBrowserShortcutsEnabled As Boolean
            Get
                Return ShortcutsEnabled
            End Get
            Set(value As Boolean)
                ShortcutsEnabled = value
            End Set
        End Property
        Public ReadOnly Property Document As HtmlViewDocument

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            ScrollBars = ScrollBars.Vertical
            BackColor = System.Drawing.Color.White
            Document = New HtmlViewDocument(Me)
        End Sub

        ''' <summary>The page as HTML; setting it shows its text.</summary>
        Public Property DocumentHtml As String
            Get
                Return strHtml
            End Get
            Set(value As String)
                strHtml = If(value, "")
                Text = HtmlToText(strHtml)
            End Set
        End Property

        ''' <summary>Loads the page from the stream and completes it asynchronously, as a browser does.</summary>
        Public WriteOnly Property DocumentStream As Stream
            Set(value As Stream)
                Using r As New StreamReader(value, System.Text.Encoding.Default)
                    DocumentHtml = r.ReadToEnd()
                End Using
                tmCompleted.Start()
            End Set
        End Property

        ''' <summary>Stops a load that has not completed yet.</summary>
        Public Sub [Stop]()
            tmCompleted.Stop()
        End Sub

        Private Sub tmCompleted_Tick(sender As Object, e As EventArgs) Handles tmCompleted.Tick
            tmCompleted.Stop()
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(New Uri("about:blank")))
        End Sub

        Public Shared Function HtmlToText(strPage As String) As String
            Dim s As String = Regex.Replace(strPage, "<(head|style|script)\b.*?</\1\s*>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<\s*(br|/p|/div|/tr|/h\d|/li)\b[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<\s*/td\s*>", " ", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            Return Net.WebUtility.HtmlDecode(s).Trim()
        End Function

        ''' <summary>Anchored on every side, the page keeps the same margin on every side of its parent.</summary>
        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            If Parent IsNot Nothing AndAlso Dock = DockStyle.None AndAlso Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right) Then
                width = Math.Max(0, Parent.ClientSize.Width - 2 * x)
                height = Math.Max(0, Parent.ClientSize.Height - 2 * y)
            End If
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub

        ''' <summary>Handles a key as if typed in the page (used by NTSSendKeys).</summary>
        Public Sub ProcessKeys(keyData As Keys)
            OnKeyDown(New KeyEventArgs(keyData))
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If WebBrowserShortcutsEnabled AndAlso e.Control AndAlso e.KeyCode = Keys.P Then
                File.WriteAllText(PrintFile, strHtml)
                e.Handled = True
            End If
        End Sub

        ''' <summary>A double-click on a link of the text navigates to it.</summary>
        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            Dim lLine As Integer = GetLineFromCharIndex(SelectionStart)
            If lLine < 0 OrElse lLine >= Lines.Length Then Return
            Dim m As Match = Regex.Match(Lines(lLine), "(https?|mailto):[^\s""<>]+")
            If Not m.Success Then Return
            Dim ev As New WebBrowserNavigatingEventArgs(New Uri(m.Value), "")
            RaiseEvent Navigating(Me, ev)
        End Sub
    End Class

    Public Class HtmlViewDocument
        Implements mshtml.IHTMLDocument2, mshtml.IHTMLSelectionObject

        Private ReadOnly oView As HtmlView
        Public ReadOnly Property Body As HtmlViewElement

        Public Sub New(view As HtmlView)
            oView = view
            Body = New HtmlViewElement(view)
        End Sub

        Public ReadOnly Property DomDocument As Object
            Get
                Return Me
            End Get
        End Property

        Private ReadOnly Property selection As mshtml.IHTMLSelectionObject Implements mshtml.IHTMLDocument2.selection
            Get
                Return Me
            End Get
        End Property

        Private Function createRange() As Object Implements mshtml.IHTMLSelectionObject.createRange
            Return New HtmlViewRange(oView.SelectedText)
        End Function
    End Class

    Public Class HtmlViewRange
        Implements mshtml.IHTMLTxtRange
        Private ReadOnly strText As String
        Public Sub New(text As String)
            strText = text
        End Sub
        Public ReadOnly Property text As String Implements mshtml.IHTMLTxtRange.text
            Get
                Return strText
            End Get
        End Property
    End Class

    Public Class HtmlViewElement
        Private ReadOnly oView As HtmlView
        Public Sub New(view As HtmlView)
            oView = view
        End Sub
        Public Sub Focus()
            HtmlView.Focalizzato = oView
            oView.Focus()
        End Sub
    End Class
End Namespace
