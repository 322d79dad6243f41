' Stand-in for DevExpress, a commercial UI library that cannot be had here: only the types and
' members the module uses, as plain WinForms. A BarManager shows its bars as a ToolStrip on its
' Form, a bar item is a button whose click raises ItemClick, a sub item is a drop-down of its links,
' a popup menu shows its sub item's links at a point. Designer-only cosmetics are plain properties.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.Utils
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseImage As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseFont As Boolean
    End Class

    Public Class GraphicsCache
        Public ReadOnly Property Graphics As Graphics
        Public Sub New(g As Graphics)
            Graphics = g
        End Sub
    End Class

    Public Class AppearanceObject
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property GradientMode As Drawing2D.LinearGradientMode
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions

        ''' <summary>
        ''' Always fills one solid colour, the Window colour when BackColor is empty, and never uses
        ''' GradientMode, while DevExpress paints a gradient when a mode and a second colour are
        ''' set.
        ''' </summary>
        Public Sub DrawBackground(cache As GraphicsCache, bounds As Rectangle)
            Using b As New SolidBrush(If(BackColor.IsEmpty, SystemColors.Window, BackColor))
                cache.Graphics.FillRectangle(b, bounds)
            End Using
        End Sub
    End Class

    ''' <summary>Shows a hint as a tooltip at the cursor.</summary>
    Public Class ToolTipController
        Inherits Component
        Private ReadOnly oTip As New ToolTip
        Private ctlOwner As Control
        Public ReadOnly Property Appearance As New AppearanceObject

        Public Sub SetOwner(ctl As Control)
            ctlOwner = ctl
        End Sub

        Public Sub ShowHint(strHint As String)
            ' Nothing shows until SetOwner has run, which here only BarManager.EndInit does when
            ' its Form is set; the DevExpress controller needs no owner to show a hint.
            If ctlOwner Is Nothing OrElse ctlOwner.IsDisposed Then Return
            oTip.Show(strHint, ctlOwner, ctlOwner.PointToClient(Cursor.Position))
        End Sub

        Public Sub HideHint()
            If ctlOwner Is Nothing OrElse ctlOwner.IsDisposed Then Return
            oTip.Hide(ctlOwner)
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        Skin
    End Enum

    Public Class UserLookAndFeel
        Public Property Style As LookAndFeelStyle
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Ellipsis
        Combo
        Glyph
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        Style3D
    End Enum

    Public Class EditorButton
        Public ReadOnly Property Kind As ButtonPredefines
        Public Sub New()
            Kind = ButtonPredefines.Ellipsis
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    ''' <summary>The editor settings the designers set; plain values.</summary>
    Public Class RepositoryItem
        Implements ISupportInitialize
        Public ReadOnly Property Buttons As New List(Of Controls.EditorButton)
        Public Property MaxLength As Integer
        Public Property AutoHeight As Boolean = True
        Public Property DropDownRows As Integer = 7
        Public Property TextEditStyle As Controls.TextEditStyles
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New Utils.AppearanceObject
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ListBoxDrawItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As Object
        Public ReadOnly Property Appearance As Utils.AppearanceObject
        Public ReadOnly Property Cache As Utils.GraphicsCache
        Public ReadOnly Property Bounds As Rectangle
        Public Property Handled As Boolean
        Public ReadOnly Property Graphics As Graphics
            Get
                Return Cache.Graphics
            End Get
        End Property
        Public Sub New(item As Object, appearance As Utils.AppearanceObject, g As Graphics, bounds As Rectangle)
            Me.Item = item
            Me.Appearance = appearance
            Cache = New Utils.GraphicsCache(g)
            Me.Bounds = bounds
        End Sub
    End Class

    Public Delegate Sub ListBoxDrawItemEventHandler(sender As Object, e As ListBoxDrawItemEventArgs)
End Namespace

Namespace DevExpress.XtraBars
    Public Enum BarDockStyle
        None
        Top
        Bottom
        Left
        Right
        Standalone
    End Enum

    Public Enum BarLinkUserDefines
        None
        Caption
        Glyph
        PaintStyle
    End Enum

    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    Public Class BarShortcut
        Public ReadOnly Property Key As Keys
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
    End Class

    Public Class BarItemLink
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
        Public ReadOnly Property Visible As Boolean
        Public Sub New(item As BarItem, beginGroup As Boolean, visible As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
            Me.Visible = visible
        End Sub
    End Class

    ''' <summary>A link of a bar or sub item; a link made not visible stays off the toolbar.</summary>
    Public Class LinkPersistInfo
        Public ReadOnly Property Link As BarItemLink
        Public Sub New(item As BarItem)
            Me.New(item, False)
        End Sub
        Public Sub New(item As BarItem, beginGroup As Boolean)
            Link = New BarItemLink(item, beginGroup, True)
        End Sub
        Public Sub New(userDefines As BarLinkUserDefines, visible As Boolean, item As BarItem, beginGroup As Boolean)
            Link = New BarItemLink(item, beginGroup, visible)
        End Sub
    End Class

    Public Class LinksInfo
        Inherits List(Of LinkPersistInfo)
        Public Shadows Sub AddRange(links As LinkPersistInfo())
            MyBase.AddRange(links)
        End Sub
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item
            Me.Link = link
        End Sub
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class HighlightedLinkChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Link As BarItemLink
        Public ReadOnly Property PrevLink As BarItemLink
        Public Sub New(link As BarItemLink, prevLink As BarItemLink)
            Me.Link = link
            Me.PrevLink = prevLink
        End Sub
    End Class

    Public Delegate Sub HighlightedLinkChangedEventHandler(sender As Object, e As HighlightedLinkChangedEventArgs)

    ''' <summary>A toolbar item: each link of it is a ToolStrip item whose click raises ItemClick.</summary>
    Public Class BarItem
        Inherits Component
        Private strCaption As String = ""
        Private imgGlyph As Image
        Private bVisible As Boolean = True
        Private bEnabled As Boolean = True
        Friend ReadOnly Views As New List(Of ToolStripItem)

        Public Event ItemClick As ItemClickEventHandler

        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property Hint As String = ""
        ''' <summary>
        ''' Stored only: pressing the shortcut clicks nothing here, while a DevExpress BarManager
        ''' clicks the item when its shortcut is pressed.
        ''' </summary>
        Public Property ItemShortcut As BarShortcut
        Public Property Manager As BarManager
        Public Property PaintStyle As BarItemPaintStyle

        Public Property Caption As String
            Get
                Return strCaption
            End Get
            Set(value As String)
                strCaption = value
                For Each v As ToolStripItem In Views
                    v.Text = value
                Next
            End Set
        End Property

        Public Property Glyph As Image
            Get
                Return imgGlyph
            End Get
            Set(value As Image)
                imgGlyph = value
                For Each v As ToolStripItem In Views
                    v.Image = value
                Next
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return bVisible
            End Get
            Set(value As Boolean)
                bVisible = value
                For Each v As ToolStripItem In Views
                    v.Visible = value AndAlso CBool(v.Tag)
                Next
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return bEnabled
            End Get
            Set(value As Boolean)
                bEnabled = value
                For Each v As ToolStripItem In Views
                    v.Enabled = value
                Next
            End Set
        End Property

        ''' <summary>Clicks the item as the user does: nothing happens while it is disabled.</summary>
        Public Sub PerformClick()
            If bEnabled Then OnItemClick(Nothing)
        End Sub

        Protected Friend Overridable Sub OnItemClick(link As BarItemLink)
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, link))
        End Sub

        Friend Overridable Function CreateView(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Dim v As ToolStripItem
            If inMenu Then
                v = New ToolStripMenuItem(strCaption, imgGlyph)
            Else
                v = New ToolStripButton(strCaption, imgGlyph)
                ' PaintStyle is ignored and a toolbar button always shows image and caption; in
                ' DevExpress the paint style decides which of the two a link shows.
                v.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End If
            v.ToolTipText = Hint
            v.Tag = link.Visible
            v.Visible = bVisible AndAlso link.Visible
            v.Enabled = bEnabled
            ' Every click goes through PerformClick, so ItemClick carries a Nothing Link here,
            ' where DevExpress passes the link that was clicked.
            AddHandler v.Click, Sub() PerformClick()
            Views.Add(v)
            Return v
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    ''' <summary>A sub item: a drop-down of its links.</summary>
    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New LinksInfo

        Public ReadOnly Property ItemLinks As List(Of BarItemLink)
            Get
                Return LinksPersistInfo.Select(Function(l) l.Link).ToList()
            End Get
        End Property

        Friend Overrides Function CreateView(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Dim v As ToolStripDropDownItem
            If inMenu Then
                v = New ToolStripMenuItem(Caption, Glyph)
            Else
                v = New ToolStripDropDownButton(Caption, Glyph)
            End If
            v.Tag = link.Visible
            v.Visible = Visible AndAlso link.Visible
            v.Enabled = Enabled
            For Each l As BarItemLink In ItemLinks
                v.DropDownItems.Add(l.Item.CreateView(l, True))
            Next
            Views.Add(v)
            Return v
        End Function
    End Class

    Public Class OptionsBar
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DisableClose As Boolean
        Public Property DrawDragBorder As Boolean = True
        Public Property UseWholeRow As Boolean
    End Class

    ''' <summary>A bar: shown as a ToolStrip docked on its manager's Form.</summary>
    Public Class Bar
        Private bVisible As Boolean = True
        Friend Strip As ToolStrip
        Public Property BarName As String = ""
        Public Property Text As String = ""
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle = BarDockStyle.Top
        Public ReadOnly Property LinksPersistInfo As New LinksInfo
        Public ReadOnly Property OptionsBar As New OptionsBar
        Public Property Manager As BarManager

        Public Property Visible As Boolean
            Get
                Return bVisible
            End Get
            Set(value As Boolean)
                bVisible = value
                If Strip IsNot Nothing Then Strip.Visible = value
            End Set
        End Property

        Friend Function CreateStrip() As ToolStrip
            ' DockStyle, DockRow and DockCol are ignored: every bar becomes a ToolStrip docked at
            ' the top, unlike DevExpress, which docks a bar at the side its DockStyle names.
            Strip = New ToolStrip With {.Name = BarName, .Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
            For Each l As LinkPersistInfo In LinksPersistInfo
                If l.Link.BeginGroup AndAlso Strip.Items.Count > 0 Then Strip.Items.Add(New ToolStripSeparator)
                Strip.Items.Add(l.Link.Item.CreateView(l.Link, False))
            Next
            Strip.Visible = bVisible
            Return Strip
        End Function
    End Class

    Public Class BarDockControl
        Inherits Control
    End Class

    Public Class ItemsCollection
        Inherits List(Of BarItem)
        Private ReadOnly oManager As BarManager
        Public Sub New(manager As BarManager)
            oManager = manager
        End Sub
        Public Shadows Sub AddRange(items As BarItem())
            For Each i As BarItem In items
                i.Manager = oManager
            Next
            MyBase.AddRange(items)
        End Sub
    End Class

    Public Class BarsCollection
        Inherits List(Of Bar)
        Private ReadOnly oManager As BarManager
        Public Sub New(manager As BarManager)
            oManager = manager
        End Sub
        Public Shadows Sub AddRange(bars As Bar())
            For Each b As Bar In bars
                b.Manager = oManager
            Next
            MyBase.AddRange(bars)
        End Sub
    End Class

    ''' <summary>Puts its bars on its Form as ToolStrips when its initialisation ends.</summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly oTip As New Utils.ToolTipController
        Public ReadOnly Property Bars As BarsCollection
        Public ReadOnly Property Items As ItemsCollection
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public Property Form As Control
        Public Property AllowCustomization As Boolean = True
        Public Property MaxItemId As Integer

        Public Event HighlightedLinkChanged As HighlightedLinkChangedEventHandler

        Public Sub New()
            Bars = New BarsCollection(Me)
            Items = New ItemsCollection(Me)
        End Sub

        Public Function GetToolTipController() As Utils.ToolTipController
            Return oTip
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Strips are built only here, from the links present at that moment, and a bar that
        ''' already has a Strip is skipped, so links added later never show; DevExpress updates its
        ''' bars when links change.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Form Is Nothing Then Return
            oTip.SetOwner(Form)
            For Each b As Bar In Bars
                If b.Strip IsNot Nothing Then Continue For
                Dim strip As ToolStrip = b.CreateStrip()
                For Each v As ToolStripItem In strip.Items
                    Dim oView As ToolStripItem = v
                    AddHandler v.MouseEnter, Sub() RaiseHighlighted(oView)
                    AddHandler v.MouseLeave, Sub() RaiseEvent HighlightedLinkChanged(Me, New HighlightedLinkChangedEventArgs(Nothing, Nothing))
                Next
                Form.Controls.Add(strip)
            Next
        End Sub

        Private Sub RaiseHighlighted(v As ToolStripItem)
            For Each i As BarItem In Items
                If i.Views.Contains(v) Then
                    ' The event carries a new link made for the item, not the strip's own link,
                    ' and PrevLink is always Nothing; DevExpress passes the highlighted link and
                    ' the previous one.
                    RaiseEvent HighlightedLinkChanged(Me, New HighlightedLinkChangedEventArgs(New BarItemLink(i, False, True), Nothing))
                    Return
                End If
            Next
        End Sub
    End Class

    ''' <summary>A context menu: shows the links of its sub item at a point of the screen.</summary>
    Public Class PopupMenu
        Inherits Component
        Public Property Manager As BarManager
        Public Property Name As String = ""
        Protected oSubItem As BarSubItem
        Public Menu As ContextMenuStrip

        Public Sub ShowPopup(pt As Point)
            If oSubItem Is Nothing Then Return
            Menu = New ContextMenuStrip
            For Each l As BarItemLink In oSubItem.ItemLinks
                Menu.Items.Add(l.Item.CreateView(l, True))
            Next
            Menu.Show(pt)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    ''' <summary>The grid: a DataGridView showing the columns of its main view by FieldName.</summary>
    Public Class GridControl
        Inherits DataGridView
        Implements ISupportInitialize
        Private oView As Views.Grid.GridView

        Public Sub New()
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            ' Read-only with single full-row selection here, whereas a DevExpress GridView lets
            ' cells be edited unless its options turn editing off.
            Me.ReadOnly = True
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
        End Sub

        Public Property MainView As Views.Grid.GridView
            Get
                Return oView
            End Get
            Set(value As Views.Grid.GridView)
                oView = value
                If value IsNot Nothing Then value.GridControl = Me
            End Set
        End Property

        Public Shadows Property DataSource As Object
            Get
                Return MyBase.DataSource
            End Get
            Set(value As Object)
                Columns.Clear()
                If oView IsNot Nothing Then
                    ' Columns follow list order and are hidden by Visible alone, and they are
                    ' built only when DataSource is set; DevExpress ignores neither VisibleIndex,
                    ' which orders columns, nor a negative VisibleIndex, which hides one.
                    For Each c As Columns.GridColumn In oView.Columns
                        If Not c.Visible Then Continue For
                        Columns.Add(New DataGridViewTextBoxColumn With {.Name = c.FieldName, .DataPropertyName = c.FieldName, .HeaderText = c.Caption})
                    Next
                End If
                MyBase.DataSource = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumn
        Inherits Component
        Public Property FieldName As String = ""
        Public Property Caption As String = ""
        Public Property Name As String = ""
        Public Property Visible As Boolean = True
        Public Property VisibleIndex As Integer
        Public Property Enabled As Boolean = True
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    ''' <summary>The grid's view: its columns, focused row and keys.</summary>
    Public Class GridView
        Inherits Component
        Implements ISupportInitialize
        Private oGrid As GridControl
        Public ReadOnly Property Columns As New List(Of Columns.GridColumn)
        Public Property Name As String = ""
        Public Event KeyDown As KeyEventHandler

        Public Property GridControl As GridControl
            Get
                Return oGrid
            End Get
            Set(value As GridControl)
                If oGrid Is value Then Return
                oGrid = value
                AddHandler value.KeyDown, Sub(s, e) RaiseEvent KeyDown(Me, e)
            End Set
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return If(oGrid Is Nothing, 0, oGrid.Rows.Count)
            End Get
        End Property

        Public ReadOnly Property Focused As Boolean
            Get
                Return oGrid IsNot Nothing AndAlso oGrid.Focused
            End Get
        End Property

        Public Sub Focus()
            If oGrid IsNot Nothing Then oGrid.Focus()
        End Sub

        Public Function GetFocusedRowCellValue(col As Columns.GridColumn) As Object
            If oGrid Is Nothing OrElse oGrid.CurrentRow Is Nothing Then Return Nothing
            ' Only rows bound through a DataRowView give a value and any other data source returns
            ' Nothing, whereas DevExpress reads the field from any bound object.
            Dim drv As DataRowView = TryCast(oGrid.CurrentRow.DataBoundItem, DataRowView)
            If drv Is Nothing Then Return Nothing
            Return drv(col.FieldName)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
