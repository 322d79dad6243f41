' Stand-in for the application framework that hosts the module: its NTS controls, written from the
' module's calls over plain WinForms and the DevExpress stand-ins. A control's NTSDbField
' ("TABLE.column") is what the form binds it to.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls

Namespace SytaVan
    ''' <summary>A control the form can bind by its NTSDbField.</summary>
    Public Interface INTSBindable
        Property NTSDbField As String
        ReadOnly Property NTSBindProperty As String
    End Interface

    Public Class NTSUserControl
        Inherits UserControl
        Public oApp As CLE__APP
        Public oMenu As CLE__MENU
        Public strNomeCampo As String = ""
    End Class

    Public Class NTSLabel
        Inherits Label
        Implements INTSBindable
        Public Property NTSDbField As String = "" Implements INTSBindable.NTSDbField
        Public Property Tooltip As String = ""
        Public ReadOnly Property NTSBindProperty As String = "Text" Implements INTSBindable.NTSBindProperty
    End Class

    Public Class NTSPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property NTSActiveTrasparency As Boolean
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None, BorderStyles.NoBorder, BorderStyles.Simple)
            End Get
            Set(value As BorderStyles)
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Appearance.Options.UseBackColor AndAlso Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
        End Sub
    End Class

    Public Class NTSGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Appearance.Options.UseBackColor AndAlso Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
        End Sub
    End Class

    Public Class NTSButton
        Inherits Button
        Public Property ImageText As String = ""
        Public Property NTSContextMenu As ContextMenuStrip
        Private strImagePath As String = ""
        Public Property ImagePath As String
            Get
                Return strImagePath
            End Get
            Set(value As String)
                strImagePath = value
                If value <> "" AndAlso IO.File.Exists(value) Then Image = Drawing.Image.FromFile(value)
            End Set
        End Property
    End Class

    Public Class NTSPictureBox
        Inherits PictureBox
    End Class

    Public Class NTSToolTipController
        Inherits DevExpress.Utils.ToolTipController
    End Class

    ''' <summary>A text editor: the base of the string, number and date editors.</summary>
    Public Class NTSTextEdit
        Inherits TextBox
        Implements INTSBindable

        Public Property NTSDbField As String = "" Implements INTSBindable.NTSDbField
        Public ReadOnly Property NTSBindProperty As String = "Text" Implements INTSBindable.NTSBindProperty
        ''' <summary>The value before the edit.</summary>
        Public Property NTSOldValue As String = ""
        Public Property NTSForzaVisZoom As Boolean
        Public Property NTSFormat As String = ""
        Public Property NTSCaption As String = ""
        Public Property NTSDefault As String = ""
        ''' <summary>The table number of the standard zoom, or 0.</summary>
        Public Property NTSTabe As Integer
        ''' <summary>A named zoom, or "".</summary>
        Public Property NTSZoomName As String = ""
        Public Property oMenu As CLE__MENU
        Public ReadOnly Property Properties As New DevExpress.XtraEditors.RepositoryItem

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property

        ''' <summary>Sets the text and writes it to the bound column.</summary>
        Public Property NTSTextDB As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
                Dim b As Binding = DataBindings("Text")
                If b IsNot Nothing AndAlso FRM__CHIL.Modificato(Me) Then b.WriteValue()
            End Set
        End Property

        Public Sub NTSSetParamTabe(menu As CLE__MENU, caption As String, tabe As Integer)
            oMenu = menu
            NTSCaption = caption
            NTSTabe = tabe
            NTSDefault = "0"
        End Sub

        Public Sub NTSSetParamZoom(zoomName As String)
            NTSZoomName = zoomName
        End Sub

        ''' <summary>On validation an edited value is written to the bound column; an unchanged one leaves the row as it is.</summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            If FRM__CHIL.Modificato(Me) Then
                For Each b As Binding In DataBindings
                    b.WriteValue()
                Next
            End If
            MyBase.OnValidating(e)
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            NTSOldValue = Text
            MyBase.OnEnter(e)
        End Sub
    End Class

    Public Class NTSTextBoxStr
        Inherits NTSTextEdit
        Public Overloads Sub NTSSetParam(menu As CLE__MENU, caption As String, maxLength As Integer)
            oMenu = menu
            NTSCaption = caption
            If maxLength > 0 Then Me.MaxLength = maxLength
        End Sub
    End Class

    Public Class NTSTextBoxNum
        Inherits NTSTextEdit
        Public Property NTSMin As Decimal = Decimal.MinValue
        Public Property NTSMax As Decimal = Decimal.MaxValue

        Public Sub New()
            TextAlign = HorizontalAlignment.Right
        End Sub

        Public Overloads Sub NTSSetParam(menu As CLE__MENU, caption As String, format As String)
            oMenu = menu
            NTSCaption = caption
            NTSFormat = format
            NTSDefault = "0"
        End Sub

        Public Overloads Sub NTSSetParam(menu As CLE__MENU, caption As String, format As String, maxLength As Integer, min As Decimal, max As Decimal)
            NTSSetParam(menu, caption, format)
            Me.MaxLength = maxLength
            NTSMin = min
            NTSMax = max
        End Sub

        ''' <summary>A number outside the range or not a number goes back to the value before the edit.</summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            Dim d As Decimal
            If Text.Trim() = "" Then Text = "0"
            If Not Decimal.TryParse(Text, d) OrElse d < NTSMin OrElse d > NTSMax Then Text = NTSOldValue
            MyBase.OnValidating(e)
        End Sub
    End Class

    Public Class NTSTextBoxData
        Inherits NTSTextEdit
        Public Overloads Sub NTSSetParam(menu As CLE__MENU, caption As String, allowEmpty As Boolean)
            oMenu = menu
            NTSCaption = caption
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            Dim d As Date
            If Text.Trim() <> "" AndAlso Date.TryParse(Text, d) Then Text = d.ToString("dd/MM/yyyy")
            MyBase.OnValidating(e)
        End Sub
    End Class

    ''' <summary>A drop-down list bound by its selected value; items starting with "-" may be owner drawn.</summary>
    Public Class NTSComboBox
        Inherits ComboBox
        Implements INTSBindable

        Private oPending As Object
        Public Property NTSDbField As String = "" Implements INTSBindable.NTSDbField
        Public ReadOnly Property NTSBindProperty As String = "SelectedValue" Implements INTSBindable.NTSBindProperty
        Public Property NTSCaption As String = ""
        Public ReadOnly Property Properties As New DevExpress.XtraEditors.RepositoryItem
        Public Shadows Event DrawItem As DevExpress.XtraEditors.ListBoxDrawItemEventHandler

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        Public Sub NTSSetParam(caption As String)
            NTSCaption = caption
        End Sub

        ''' <summary>A value set before the list has a ValueMember is kept until it has one.</summary>
        Public Shadows Property SelectedValue As Object
            Get
                ' With an empty ValueMember this stub returns Nothing, unlike the WinForms
                ' ComboBox, whose SelectedValue then gives the selected item itself.
                If ValueMember = "" Then Return Nothing
                Return MyBase.SelectedValue
            End Get
            Set(value As Object)
                ' Here a value set while ValueMember is empty is held in oPending and applied once
                ' a ValueMember is set. The WinForms ComboBox instead throws
                ' InvalidOperationException when SelectedValue is set on a data-bound list with an
                ' empty ValueMember.
                If ValueMember = "" Then
                    oPending = value
                Else
                    MyBase.SelectedValue = value
                End If
            End Set
        End Property

        ''' <summary>No value is reported while the list has no ValueMember yet.</summary>
        Protected Overrides Sub OnSelectedValueChanged(e As EventArgs)
            ' For a data-bound list with no ValueMember yet, this stub raises no
            ' SelectedValueChanged. The WinForms ComboBox raises that event whenever the selection
            ' changes.
            If ValueMember = "" AndAlso DataSource IsNot Nothing Then Return
            MyBase.OnSelectedValueChanged(e)
        End Sub

        Protected Overrides Sub OnValueMemberChanged(e As EventArgs)
            MyBase.OnValueMemberChanged(e)
            If oPending IsNot Nothing AndAlso ValueMember <> "" AndAlso DataSource IsNot Nothing Then
                Dim v As Object = oPending
                oPending = Nothing
                Try
                    MyBase.SelectedValue = v
                Catch ex As Exception
                End Try
            End If
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            If e.Index < 0 Then Return
            Dim strText As String = GetItemText(Items(e.Index))
            Dim ev As New DevExpress.XtraEditors.ListBoxDrawItemEventArgs(strText, New DevExpress.Utils.AppearanceObject With {.BackColor = e.BackColor}, e.Graphics, e.Bounds)
            RaiseEvent DrawItem(Me, ev)
            If ev.Handled Then Return
            e.DrawBackground()
            Using b As New Drawing.SolidBrush(e.ForeColor)
                e.Graphics.DrawString(strText, e.Font, b, e.Bounds)
            End Using
        End Sub
    End Class

    Public Class NTSWebBrowser
        Inherits HtmlView
    End Class

    Public Class NTSSaveFileDialog
        ''' <summary>Answers the dialog in place of the user when set (tests).</summary>
        Public Shared Property Answer As Func(Of NTSSaveFileDialog, DialogResult)
        Public Property FileName As String = ""
        Public Property Tag As Object
        Public Property CheckFileExists As Boolean
        Public Property CheckPathExists As Boolean = True
        Public Property OverwritePrompt As Boolean = True
        Public Property DefaultExt As String = ""
        Public Property AddExtension As Boolean
        Public Property oMenu As CLE__MENU

        Public Function ShowDialog() As DialogResult
            If Answer IsNot Nothing Then Return Answer(Me)
            Using d As New SaveFileDialog With {.FileName = FileName, .CheckFileExists = CheckFileExists, .CheckPathExists = CheckPathExists,
                                                .OverwritePrompt = OverwritePrompt, .DefaultExt = DefaultExt, .AddExtension = AddExtension}
                Dim r As DialogResult = d.ShowDialog()
                If r = DialogResult.OK Then FileName = d.FileName
                Return r
            End Using
        End Function
    End Class

    Public Class NTSBarManager
        Inherits DevExpress.XtraBars.BarManager
    End Class

    Public Class NTSBar
        Inherits DevExpress.XtraBars.Bar
        ''' <summary>Gives every item of the bar its caption as hint where it has none.</summary>
        Public Sub NTSSetToolTip()
            For Each l As DevExpress.XtraBars.LinkPersistInfo In LinksPersistInfo
                If l.Link.Item.Hint = "" Then l.Link.Item.Hint = l.Link.Item.Caption
            Next
        End Sub
    End Class

    Public Class NTSBarButtonItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Private strGlyphPath As String = ""
        ''' <summary>Loads the glyph from the file when it exists.</summary>
        Public Property GlyphPath As String
            Get
                Return strGlyphPath
            End Get
            Set(value As String)
                strGlyphPath = value
                If value <> "" AndAlso IO.File.Exists(value) Then Glyph = Drawing.Image.FromFile(value)
            End Set
        End Property
    End Class

    Public Class NTSBarSubItem
        Inherits DevExpress.XtraBars.BarSubItem
        Private strGlyphPath As String = ""
        Public Property GlyphPath As String
            Get
                Return strGlyphPath
            End Get
            Set(value As String)
                strGlyphPath = value
                If value <> "" AndAlso IO.File.Exists(value) Then Glyph = Drawing.Image.FromFile(value)
            End Set
        End Property
    End Class

    Public Class NTSPopupMenu
        Inherits DevExpress.XtraBars.PopupMenu
        Public Property NTSSubMenuItem As NTSBarSubItem
            Get
                Return CType(oSubItem, NTSBarSubItem)
            End Get
            Set(value As NTSBarSubItem)
                oSubItem = value
            End Set
        End Property
    End Class

    Public Class NTSGrid
        Inherits DevExpress.XtraGrid.GridControl
    End Class

    Public Class NTSGridView
        Inherits DevExpress.XtraGrid.Views.Grid.GridView
        Public Property NTSTitle As String = ""
        Public Sub NTSSetParam(menu As CLE__MENU, title As String)
            NTSTitle = title
        End Sub
    End Class

    ''' <summary>A grid column: each NTSSetParam form sets its caption (and the zoom table where it has one).</summary>
    Public Class NTSGridColumn
        Inherits DevExpress.XtraGrid.Columns.GridColumn
        Public Property NTSTabe As Integer

        Public Sub NTSSetParamNUMTabe(menu As CLE__MENU, caption As String, tabe As Integer)
            Me.Caption = caption
            NTSTabe = tabe
        End Sub
        Public Sub NTSSetParamSTRTabe(menu As CLE__MENU, caption As String, tabe As Integer, allowEmpty As Boolean)
            Me.Caption = caption
            NTSTabe = tabe
        End Sub
        Public Sub NTSSetParamNUM(menu As CLE__MENU, caption As String, format As String, maxLength As Integer, min As Decimal, max As Decimal)
            Me.Caption = caption
        End Sub
        Public Sub NTSSetParamSTR(menu As CLE__MENU, caption As String, maxLength As Integer, allowEmpty As Boolean)
            Me.Caption = caption
        End Sub
        Public Sub NTSSetParamDATA(menu As CLE__MENU, caption As String, allowEmpty As Boolean)
            Me.Caption = caption
        End Sub
        Public Sub NTSSetParamCMB(menu As CLE__MENU, caption As String, dt As DataTable, displayMember As String, valueMember As String)
            Me.Caption = caption
        End Sub
        Public Sub NTSSetParamCHK(menu As CLE__MENU, caption As String, checkedValue As String, uncheckedValue As String)
            Me.Caption = caption
        End Sub
    End Class
End Namespace
