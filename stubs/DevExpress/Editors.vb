' Stand-in for the DevExpress WinForms editors (XtraEditors, repository items, LookAndFeel, Utils) on plain Windows Forms.
Imports System.ComponentModel
Imports System.Globalization
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum
    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum
    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    ''' <summary>Holds the option flags the designer sets on views, columns, bars and appearances.</summary>
    Public Class BaseOptions
        Public Property AllowEdit As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property AllowSort As Boolean = True
        Public Property ColumnAutoWidth As Boolean = True
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDeleteRows As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowDetailTabs As Boolean
        Public Property EnableFooterMenu As Boolean
        Public Property EnableGroupPanelMenu As Boolean
        Public Property EnableAppearanceFocusedCell As Boolean
        Public Property EnableAppearanceFocusedRow As Boolean
        Public Property UseIndicatorForSelection As Boolean
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property EnableAppearanceOddRow As Boolean
        Public Property ShowAutoFilterRow As Boolean
        Public Property ShowGroupPanel As Boolean
        Public Property ShowIndicator As Boolean
        Public Property AllowQuickCustomization As Boolean
        Public Property DisableCustomization As Boolean
        Public Property DrawDragBorder As Boolean
        Public Property UseWholeRow As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseTextOptions As Boolean
        Public Property WordWrap As WordWrap
    End Class

    Public Class AppearanceObject
        Public Property BackColor As Color
        Public ReadOnly Property Options As New BaseOptions
        Public ReadOnly Property TextOptions As New BaseOptions
    End Class

    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType
    End Class

    Public Class ImageOptions
        Friend Changed As Action
        Private img As Image
        Public Property Image As Image
            Get
                Return img
            End Get
            Set(v As Image)
                img = v
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property
        Public Property ImageToTextAlignment As DevExpress.XtraEditors.ImageAlignToText
        Public Property Location As DevExpress.XtraEditors.ImageLocation
    End Class
End Namespace

Namespace DevExpress.Data
    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum
End Namespace

Namespace DevExpress.LookAndFeel
    ''' <summary>The chosen skin and palette; only names, no theming.</summary>
    Public Class UserLookAndFeel
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel
        ''' <summary>
        ''' The skin and palette names are a fixed list of four each, and SetSkinStyle below only
        ''' records the name; DevExpress offers its own skin names and repaints skinned controls
        ''' when the style changes.
        ''' </summary>
        Friend Shared ReadOnly Skins As String() = {"Standard", "Hell", "Dunkel", "Kontrast"}
        Friend Shared ReadOnly Palettes As String() = {"Standard", "Blau", "Grün", "Grau"}
        Public Property SkinName As String = "Standard"
        Public Property ActiveSvgPaletteName As String = ""
        Public Sub SetSkinStyle(skin As String)
            SkinName = skin
        End Sub
        Public Sub SetSkinStyle(skin As String, palette As String)
            SkinName = skin
            ActiveSvgPaletteName = palette
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum
    Public Enum ImageAlignToText
        None
        LeftCenter
        TopCenter
        RightCenter
        BottomCenter
    End Enum
    Public Enum ImageLocation
        [Default]
        TopCenter
        MiddleLeft
        MiddleCenter
    End Enum

    Public Class XtraForm
        Inherits Form
    End Class

    Public Class XtraMessageBox
        ''' <summary>
        ''' Both overloads show the plain Windows Forms message box, while the DevExpress one is
        ''' drawn with the current skin.
        ''' </summary>
        Public Shared Function Show(text As String) As DialogResult
            Return MessageBox.Show(text)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
    End Class

    Public Class LabelControl
        Inherits Label
        Private asm As LabelAutoSizeMode
        ''' <summary>Sizes itself to its text, as DevExpress's label does with AutoSizeMode Default.</summary>
        Public Sub New()
            AutoSize = True
        End Sub
        Public Shadows Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return asm
            End Get
            Set(v As LabelAutoSizeMode)
                asm = v
                AutoSize = v <> LabelAutoSizeMode.None
            End Set
        End Property
    End Class

    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property Appearance As New Utils.AppearanceObject
        Public ReadOnly Property ImageOptions As New Utils.ImageOptions
        Public Sub New()
            ' Layout is applied only when Image is set, so Location must be set before Image to
            ' take effect, and any Location other than TopCenter puts the image before the text;
            ' DevExpress applies the image options whenever either one changes.
            ImageOptions.Changed = Sub()
                                       Image = ImageOptions.Image
                                       TextImageRelation = If(ImageOptions.Location = ImageLocation.TopCenter, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText)
                                   End Sub
        End Sub
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public Sub New()
            Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ProgressBarControl
        Inherits ProgressBar
        Public ReadOnly Property Properties As RepositoryItemProgressBar
        Private ev As Object = 0
        Public Sub New()
            Properties = New RepositoryItemProgressBar(Me)
        End Sub
        Public Property EditValue As Object
            Get
                Return ev
            End Get
            Set(v As Object)
                ev = v
                Value = Math.Max(Minimum, Math.Min(Maximum, CInt(v)))
            End Set
        End Property
    End Class

    Public Class TextEdit
        Inherits TextBox
        Public ReadOnly Property Properties As RepositoryItemTextEdit
        Public Sub New()
            Properties = New RepositoryItemTextEdit(Me)
        End Sub
    End Class

    Public Class CheckEdit
        Inherits CheckBox
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Combo
        DropDown
        Ellipsis
    End Enum

    Public Class EditorButton
        Public ReadOnly Property Kind As ButtonPredefines
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class

    Public Class ImageComboBoxItem
        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub
    End Class

    Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property OldValue As Object
        Public ReadOnly Property NewValue As Object
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>One value an editor offers: the stored value and the text shown for it.</summary>
    Friend Class Entry
        Public ReadOnly V As Object, T As String
        Public Sub New(v As Object, t As String)
            Me.V = v
            Me.T = t
        End Sub
        Public Overrides Function ToString() As String
            Return T
        End Function
    End Class

    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        Public Property NullText As String = ""
        Public ReadOnly Property Buttons As New List(Of EditorButton)
        Public Event EditValueChanging As EventHandler(Of ChangingEventArgs)

        Friend Sub OnChanging(e As ChangingEventArgs)
            RaiseEvent EditValueChanging(Me, e)
        End Sub
        ''' <summary>Same value for the grid: compared as invariant text, so 1.0 equals 1 and DBNull equals nothing but itself.</summary>
        Friend Shared Function Same(a As Object, b As Object) As Boolean
            Return Convert.ToString(a, CultureInfo.InvariantCulture) = Convert.ToString(b, CultureInfo.InvariantCulture)
        End Function
        ''' <summary>An item as a value of the column's type; an empty item of a non-text column is DBNull.</summary>
        Friend Shared Function Conv(v As Object, t As Type) As Object
            If v Is Nothing OrElse IsDBNull(v) OrElse (t IsNot GetType(String) AndAlso v.ToString() = "") Then Return DBNull.Value
            If t Is Nothing OrElse t Is GetType(Object) Then Return v
            Return Convert.ChangeType(v, t, CultureInfo.CurrentCulture)
        End Function
        Friend Overridable Function Text(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return NullText
            Return v.ToString()
        End Function
        Friend Overridable Function Entries(t As Type) As List(Of Entry)
            Return New List(Of Entry)
        End Function
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItem
        Public ReadOnly Property Items As New List(Of Object)
        Public Property ShowPopupShadow As Boolean = True
        Friend Overrides Function Entries(t As Type) As List(Of Entry)
            Return Items.Select(Function(i) New Entry(Conv(i, t), Convert.ToString(i))).ToList()
        End Function
    End Class

    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem
        Public ReadOnly Property Items As New List(Of ImageComboBoxItem)
        Friend Overrides Function Text(v As Object) As String
            Dim i = Items.FirstOrDefault(Function(x) Not IsDBNull(v) AndAlso Same(x.Value, v))
            Return If(i Is Nothing, MyBase.Text(v), i.Description)
        End Function
        Friend Overrides Function Entries(t As Type) As List(Of Entry)
            Return Items.Select(Function(i) New Entry(Conv(i.Value, t), i.Description)).ToList()
        End Function
    End Class

    Public Class RepositoryItemGridLookUpEdit
        Inherits RepositoryItem
        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
        Public Property PopupView As DevExpress.XtraGrid.Views.Grid.GridView
        Public ReadOnly Property View As DevExpress.XtraGrid.Views.Grid.GridView
            Get
                If PopupView Is Nothing Then PopupView = New DevExpress.XtraGrid.Views.Grid.GridView
                Return PopupView
            End Get
        End Property
        Private Function Rows(filter As String) As DataRow()
            Dim t = TryCast(DataSource, DataTable)
            If t Is Nothing OrElse Not t.Columns.Contains(ValueMember) OrElse Not t.Columns.Contains(DisplayMember) Then Return New DataRow() {}
            Return New DataView(t, filter, "", DataViewRowState.CurrentRows).Cast(Of DataRowView).Select(Function(r) r.Row).ToArray()
        End Function
        ''' <summary>The display text of the row whose ValueMember equals v, looked up in all rows, NullText where none.</summary>
        Friend Overrides Function Text(v As Object) As String
            If Not (v Is Nothing OrElse IsDBNull(v)) Then
                For Each r In Rows("")
                    If Same(r(ValueMember), v) Then Return Convert.ToString(r(DisplayMember))
                Next
            End If
            Return NullText
        End Function
        ''' <summary>The rows that the popup view's active filter lets through.</summary>
        Friend Overrides Function Entries(t As Type) As List(Of Entry)
            Return Rows(If(View.ActiveFilterEnabled, View.ActiveFilterString, "")).Select(Function(r) New Entry(r(ValueMember), Convert.ToString(r(DisplayMember)))).ToList()
        End Function
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem
        Private ReadOnly o As DevExpress.XtraEditors.ProgressBarControl
        Friend Sub New(owner As DevExpress.XtraEditors.ProgressBarControl)
            o = owner
        End Sub
        ''' <summary>
        ''' ShowTitle is stored but never drawn here, whereas DevExpress shows the progress text
        ''' over the bar when it is True.
        ''' </summary>
        Public Property ShowTitle As Boolean
        Public Property Maximum As Integer
            Get
                Return o.Maximum
            End Get
            Set(v As Integer)
                o.Maximum = v
                o.EditValue = o.EditValue
            End Set
        End Property
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Private ReadOnly o As TextBox
        Friend Sub New(owner As TextBox)
            o = owner
        End Sub
        Public Property UseSystemPasswordChar As Boolean
            Get
                Return o.UseSystemPasswordChar
            End Get
            Set(v As Boolean)
                o.UseSystemPasswordChar = v
            End Set
        End Property
        Public Property PasswordChar As Char
            Get
                Return o.PasswordChar
            End Get
            Set(v As Char)
                o.PasswordChar = v
            End Set
        End Property
    End Class
End Namespace
