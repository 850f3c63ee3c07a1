' Stand-in for the DevExpress WinForms bars (XtraBars): the BarManager builds a Windows Forms MenuStrip from its bars.
Imports System.ComponentModel
Imports DevExpress.LookAndFeel

Namespace DevExpress.XtraBars
    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum
    Public Enum BarDockStyle
        None
        Left
        Top
        Right
        Bottom
        Standalone
    End Enum

    Public Class BarShortcut
        Public ReadOnly Property Key As Keys
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
        Public Sub New(item As BarItem, Optional beginGroup As Boolean = False)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
    End Class

    Public MustInherit Class BarItem
        Inherits Component
        Public Property Caption As String = ""
        Public Property Id As Integer
        Public Property Name As String = ""
        Public ReadOnly Property ImageOptions As New Utils.ImageOptions
        Public Property ItemShortcut As BarShortcut
        Public Property Visibility As BarItemVisibility

        ''' <summary>The menu entry for this item.</summary>
        Friend Overridable Function Build() As ToolStripMenuItem
            ' Only Never hides the entry here; DevExpress also hides OnlyInCustomizing items
            ' outside customization mode, while this stub shows them at runtime like Always.
            Dim m As New ToolStripMenuItem(Caption, ImageOptions.Image) With {.Name = Name, .Available = Visibility <> BarItemVisibility.Never}
            If ItemShortcut IsNot Nothing Then m.ShortcutKeys = ItemShortcut.Key
            Return m
        End Function

        ''' <summary>The menu entries of a list of links, a separator before each link that begins a group.</summary>
        Friend Shared Function Build(links As List(Of LinkPersistInfo)) As ToolStripItem()
            Dim r As New List(Of ToolStripItem)
            For Each l In links
                If l.BeginGroup AndAlso r.Count > 0 Then r.Add(New ToolStripSeparator)
                r.Add(l.Item.Build())
            Next
            Return r.ToArray()
        End Function

        ''' <summary>A submenu of names with the current one checked; choosing one calls pick.</summary>
        Friend Function NameList(cap As String, names As String(), cur As Func(Of String), pick As Action(Of String)) As ToolStripMenuItem
            Dim m As New ToolStripMenuItem(If(Caption = "", cap, Caption), ImageOptions.Image) With {.Name = Name}
            Dim mark = Sub()
                           For Each i As ToolStripMenuItem In m.DropDownItems
                               i.Checked = i.Text = cur()
                           Next
                       End Sub
            For Each n In names
                m.DropDownItems.Add(n, Nothing, Sub()
                                                    pick(n)
                                                    mark()
                                                End Sub)
            Next
            mark()
            AddHandler m.DropDownOpening, Sub() mark()
            Return m
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        Public Event ItemClick As EventHandler(Of ItemClickEventArgs)
        Public Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub
        Friend Overrides Function Build() As ToolStripMenuItem
            Dim m = MyBase.Build()
            AddHandler m.Click, Sub() PerformClick()
            Return m
        End Function
    End Class

    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Friend Overrides Function Build() As ToolStripMenuItem
            Dim m = MyBase.Build()
            m.DropDownItems.AddRange(Build(LinksPersistInfo))
            Return m
        End Function
    End Class

    Public Class SkinDropDownButtonItem
        Inherits BarItem
        Friend Overrides Function Build() As ToolStripMenuItem
            Return NameList("Skin", UserLookAndFeel.Skins, Function() UserLookAndFeel.Default.SkinName, Sub(n) UserLookAndFeel.Default.SetSkinStyle(n))
        End Function
    End Class

    Public Class SkinPaletteDropDownButtonItem
        Inherits BarItem
        Friend Overrides Function Build() As ToolStripMenuItem
            Return NameList("Palette", UserLookAndFeel.Palettes, Function() UserLookAndFeel.Default.ActiveSvgPaletteName, Sub(n) UserLookAndFeel.Default.SetSkinStyle(UserLookAndFeel.Default.SkinName, n))
        End Function
    End Class

    Public Class SkinBarSubItem
        Inherits SkinDropDownButtonItem
    End Class

    Public Class Bar
        Public Property BarName As String = ""
        Public Property Text As String = ""
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public ReadOnly Property OptionsBar As New Utils.BaseOptions
    End Class

    Public Class BarDockControl
        Inherits Panel
        Public Property Manager As BarManager
    End Class

    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        ''' <summary>
        ''' AllowCustomization and the other flags here are only stored and nothing in this stub
        ''' reads them, whereas DevExpress uses them to enable its customization features.
        ''' </summary>
        Public Property AllowCustomization As Boolean
        Public Property AllowQuickCustomization As Boolean
        Public Property AllowShowToolbarsPopup As Boolean
        Public Property MaxItemId As Integer
        Public Property Form As Control
        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        ''' <summary>Puts a menu bar built from the bars' links into the top dock control (or the form).</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Form Is Nothing Then Return
            ' Every bar becomes a MenuStrip in the top dock control whatever its DockStyle,
            ' DockRow or DockCol, and each one replaces MainMenuStrip so the last bar wins;
            ' DevExpress docks and draws its own bar controls by those settings.
            For Each b In Bars
                Dim ms As New MenuStrip
                ms.Items.AddRange(BarItem.Build(b.LinksPersistInfo))
                Dim top = DockControls.FirstOrDefault(Function(d) d.Dock = DockStyle.Top)
                If top IsNot Nothing Then top.Controls.Add(ms) Else Form.Controls.Add(ms)
                Dim f = TryCast(Form, System.Windows.Forms.Form)
                If f IsNot Nothing Then f.MainMenuStrip = ms
            Next
        End Sub
    End Class
End Namespace
