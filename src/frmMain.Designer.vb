Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim StyleFormatCondition1 As DevExpress.XtraGrid.StyleFormatCondition = New DevExpress.XtraGrid.StyleFormatCondition()
        Dim StyleFormatCondition2 As DevExpress.XtraGrid.StyleFormatCondition = New DevExpress.XtraGrid.StyleFormatCondition()
        Dim StyleFormatCondition3 As DevExpress.XtraGrid.StyleFormatCondition = New DevExpress.XtraGrid.StyleFormatCondition()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.gvWarenposition = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolWPLieferscheinNr = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolPosition = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolBeschreibung = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolMenge = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolWert = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolZolltarifnummer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolGewicht = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcLieferscheine = New DevExpress.XtraGrid.GridControl()
        Me.gvLieferscheine = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolLieferscheinNr = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolLsDatum = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolKundenName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolKundenName2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolKundenNr = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolVersandart = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repICBVersandart = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.gcolVerfahren = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repGLUEVerfahren = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.RepositoryItemGridLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolKolli = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repGLUEKolli = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolBeipack = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolAnzahl = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repICBAnzahl = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.gcolGewicht1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolAbholstatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repICBAbholstatus = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.gcolGewicht2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolGewicht3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolGewicht4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolGewicht5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolGewicht6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolGewicht7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolGewicht8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolGewicht9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolStrasse = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolPLZ = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolOrt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolLand = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolAnsprechpartner = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolBetreff = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolKommentar = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolProdukt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repGLUEProdukt = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolService = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repGLUEService = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolAuftragsNr = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolEMail = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolVersandkosten = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl()
        Me.pbarF = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarMain = New DevExpress.XtraBars.Bar()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.bbiBeenden = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem()
        Me.bbiEinstellungenSQL = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEinstellungenAccess = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiLayoutReset = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiKontoeinstellungen = New DevExpress.XtraBars.BarButtonItem()
        Me.bsiAussehen = New DevExpress.XtraBars.BarSubItem()
        Me.SkinDropDownButtonItem1 = New DevExpress.XtraBars.SkinDropDownButtonItem()
        Me.SkinPaletteDropDownButtonItem1 = New DevExpress.XtraBars.SkinPaletteDropDownButtonItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.bbiDruckAlle = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDruckErledigt = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDruckSpaltenwahl = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiAdminModus = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.bbiInfo = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.SkinBarSubItem1 = New DevExpress.XtraBars.SkinBarSubItem()
        Me.NotifyIconV = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TimerV = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnInDBSchreiben = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTransferPos = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        CType(Me.gvWarenposition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcLieferscheine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvLieferscheine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repICBVersandart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGLUEVerfahren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGLUEKolli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repICBAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repICBAbholstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGLUEProdukt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGLUEService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbarF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gvWarenposition
        '
        Me.gvWarenposition.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcolWPLieferscheinNr, Me.gcolPosition, Me.gcolBeschreibung, Me.gcolMenge, Me.gcolWert, Me.gcolZolltarifnummer, Me.gcolGewicht})
        Me.gvWarenposition.GridControl = Me.gcLieferscheine
        Me.gvWarenposition.Name = "gvWarenposition"
        Me.gvWarenposition.OptionsCustomization.AllowSort = False
        Me.gvWarenposition.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvWarenposition.OptionsView.EnableAppearanceEvenRow = True
        Me.gvWarenposition.OptionsView.EnableAppearanceOddRow = True
        Me.gvWarenposition.OptionsView.ShowGroupPanel = False
        Me.gvWarenposition.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcolPosition, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'gcolWPLieferscheinNr
        '
        Me.gcolWPLieferscheinNr.Caption = "LieferscheinNr"
        Me.gcolWPLieferscheinNr.FieldName = "LsNr"
        Me.gcolWPLieferscheinNr.Name = "gcolWPLieferscheinNr"
        Me.gcolWPLieferscheinNr.OptionsColumn.AllowEdit = False
        Me.gcolWPLieferscheinNr.OptionsColumn.ReadOnly = True
        '
        'gcolPosition
        '
        Me.gcolPosition.Caption = "Position"
        Me.gcolPosition.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gcolPosition.FieldName = "Position"
        Me.gcolPosition.Name = "gcolPosition"
        Me.gcolPosition.OptionsColumn.AllowEdit = False
        Me.gcolPosition.OptionsColumn.ReadOnly = True
        Me.gcolPosition.Visible = True
        Me.gcolPosition.VisibleIndex = 0
        '
        'gcolBeschreibung
        '
        Me.gcolBeschreibung.Caption = "Beschreibung"
        Me.gcolBeschreibung.FieldName = "Beschreibung"
        Me.gcolBeschreibung.Name = "gcolBeschreibung"
        Me.gcolBeschreibung.Visible = True
        Me.gcolBeschreibung.VisibleIndex = 1
        '
        'gcolMenge
        '
        Me.gcolMenge.Caption = "Menge"
        Me.gcolMenge.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gcolMenge.FieldName = "Menge"
        Me.gcolMenge.Name = "gcolMenge"
        Me.gcolMenge.Visible = True
        Me.gcolMenge.VisibleIndex = 2
        '
        'gcolWert
        '
        Me.gcolWert.Caption = "Zollwert / Einheit"
        Me.gcolWert.DisplayFormat.FormatString = "c2"
        Me.gcolWert.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gcolWert.FieldName = "Wert"
        Me.gcolWert.Name = "gcolWert"
        Me.gcolWert.Visible = True
        Me.gcolWert.VisibleIndex = 3
        '
        'gcolZolltarifnummer
        '
        Me.gcolZolltarifnummer.Caption = "Zolltarifnummer"
        Me.gcolZolltarifnummer.FieldName = "Zolltarifnummer"
        Me.gcolZolltarifnummer.Name = "gcolZolltarifnummer"
        Me.gcolZolltarifnummer.Visible = True
        Me.gcolZolltarifnummer.VisibleIndex = 4
        '
        'gcolGewicht
        '
        Me.gcolGewicht.Caption = "Gewicht"
        Me.gcolGewicht.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gcolGewicht.FieldName = "Gewicht"
        Me.gcolGewicht.Name = "gcolGewicht"
        Me.gcolGewicht.Visible = True
        Me.gcolGewicht.VisibleIndex = 5
        '
        'gcLieferscheine
        '
        Me.gcLieferscheine.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.LevelTemplate = Me.gvWarenposition
        GridLevelNode1.RelationName = "Level1"
        Me.gcLieferscheine.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.gcLieferscheine.Location = New System.Drawing.Point(2, 27)
        Me.gcLieferscheine.MainView = Me.gvLieferscheine
        Me.gcLieferscheine.Name = "gcLieferscheine"
        Me.gcLieferscheine.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repICBAnzahl, Me.repICBVersandart, Me.repGLUEVerfahren, Me.repGLUEProdukt, Me.repGLUEService, Me.repGLUEKolli, Me.repICBAbholstatus})
        Me.gcLieferscheine.Size = New System.Drawing.Size(1134, 533)
        Me.gcLieferscheine.TabIndex = 2
        Me.gcLieferscheine.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvLieferscheine, Me.gvWarenposition})
        '
        'gvLieferscheine
        '
        Me.gvLieferscheine.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcolLieferscheinNr, Me.gcolLsDatum, Me.gcolKundenName, Me.gcolKundenName2, Me.gcolKundenNr, Me.gcolVersandart, Me.gcolVerfahren, Me.gcolKolli, Me.gcolBeipack, Me.gcolAnzahl, Me.gcolGewicht1, Me.gcolAbholstatus, Me.gcolGewicht2, Me.gcolGewicht3, Me.gcolGewicht4, Me.gcolGewicht5, Me.gcolGewicht6, Me.gcolGewicht7, Me.gcolGewicht8, Me.gcolGewicht9, Me.gcolStrasse, Me.gcolPLZ, Me.gcolOrt, Me.gcolLand, Me.gcolAnsprechpartner, Me.gcolBetreff, Me.gcolKommentar, Me.gcolProdukt, Me.gcolService, Me.gcolAuftragsNr, Me.gcolEMail, Me.gcolVersandkosten})
        StyleFormatCondition1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        StyleFormatCondition1.Appearance.Options.UseBackColor = True
        StyleFormatCondition1.ApplyToRow = True
        StyleFormatCondition1.Column = Me.gcolAbholstatus
        StyleFormatCondition1.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        StyleFormatCondition1.Value1 = 1.0R
        StyleFormatCondition2.Appearance.BackColor = System.Drawing.Color.Lime
        StyleFormatCondition2.Appearance.Options.UseBackColor = True
        StyleFormatCondition2.ApplyToRow = True
        StyleFormatCondition2.Column = Me.gcolAbholstatus
        StyleFormatCondition2.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        StyleFormatCondition2.Value1 = 2.0R
        StyleFormatCondition3.Appearance.BackColor = System.Drawing.Color.Red
        StyleFormatCondition3.Appearance.Options.UseBackColor = True
        StyleFormatCondition3.ApplyToRow = True
        StyleFormatCondition3.Column = Me.gcolAbholstatus
        StyleFormatCondition3.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        StyleFormatCondition3.Value1 = 3.0R
        Me.gvLieferscheine.FormatConditions.AddRange(New DevExpress.XtraGrid.StyleFormatCondition() {StyleFormatCondition1, StyleFormatCondition2, StyleFormatCondition3})
        Me.gvLieferscheine.GridControl = Me.gcLieferscheine
        Me.gvLieferscheine.Name = "gvLieferscheine"
        Me.gvLieferscheine.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLieferscheine.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLieferscheine.OptionsDetail.ShowDetailTabs = False
        Me.gvLieferscheine.OptionsMenu.EnableFooterMenu = False
        Me.gvLieferscheine.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvLieferscheine.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvLieferscheine.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvLieferscheine.OptionsSelection.UseIndicatorForSelection = False
        Me.gvLieferscheine.OptionsView.ColumnAutoWidth = False
        Me.gvLieferscheine.OptionsView.EnableAppearanceEvenRow = True
        Me.gvLieferscheine.OptionsView.EnableAppearanceOddRow = True
        Me.gvLieferscheine.OptionsView.ShowAutoFilterRow = True
        Me.gvLieferscheine.OptionsView.ShowGroupPanel = False
        Me.gvLieferscheine.OptionsView.ShowIndicator = False
        Me.gvLieferscheine.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcolLsDatum, DevExpress.Data.ColumnSortOrder.Descending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcolLieferscheinNr, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'gcolLieferscheinNr
        '
        Me.gcolLieferscheinNr.Caption = "LieferscheinNr"
        Me.gcolLieferscheinNr.FieldName = "LsNr"
        Me.gcolLieferscheinNr.Name = "gcolLieferscheinNr"
        Me.gcolLieferscheinNr.OptionsColumn.AllowEdit = False
        Me.gcolLieferscheinNr.OptionsColumn.ReadOnly = True
        Me.gcolLieferscheinNr.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
        Me.gcolLieferscheinNr.Visible = True
        Me.gcolLieferscheinNr.VisibleIndex = 0
        Me.gcolLieferscheinNr.Width = 80
        '
        'gcolLsDatum
        '
        Me.gcolLsDatum.Caption = "Auftr.-Datum"
        Me.gcolLsDatum.DisplayFormat.FormatString = "d"
        Me.gcolLsDatum.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.gcolLsDatum.FieldName = "LsDatum"
        Me.gcolLsDatum.Name = "gcolLsDatum"
        Me.gcolLsDatum.OptionsColumn.AllowEdit = False
        Me.gcolLsDatum.OptionsColumn.ReadOnly = True
        Me.gcolLsDatum.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
        Me.gcolLsDatum.Visible = True
        Me.gcolLsDatum.VisibleIndex = 11
        Me.gcolLsDatum.Width = 100
        '
        'gcolKundenName
        '
        Me.gcolKundenName.Caption = "KundenName"
        Me.gcolKundenName.FieldName = "KdName"
        Me.gcolKundenName.Name = "gcolKundenName"
        Me.gcolKundenName.OptionsColumn.AllowEdit = False
        Me.gcolKundenName.OptionsColumn.ReadOnly = True
        Me.gcolKundenName.Visible = True
        Me.gcolKundenName.VisibleIndex = 1
        Me.gcolKundenName.Width = 119
        '
        'gcolKundenName2
        '
        Me.gcolKundenName2.Caption = "KundenName2"
        Me.gcolKundenName2.FieldName = "KdName2"
        Me.gcolKundenName2.Name = "gcolKundenName2"
        Me.gcolKundenName2.Visible = True
        Me.gcolKundenName2.VisibleIndex = 2
        Me.gcolKundenName2.Width = 110
        '
        'gcolKundenNr
        '
        Me.gcolKundenNr.Caption = "KundenNr"
        Me.gcolKundenNr.FieldName = "KdNr"
        Me.gcolKundenNr.Name = "gcolKundenNr"
        Me.gcolKundenNr.OptionsColumn.AllowEdit = False
        Me.gcolKundenNr.OptionsColumn.ReadOnly = True
        Me.gcolKundenNr.Visible = True
        Me.gcolKundenNr.VisibleIndex = 3
        Me.gcolKundenNr.Width = 69
        '
        'gcolVersandart
        '
        Me.gcolVersandart.Caption = "Versandart"
        Me.gcolVersandart.ColumnEdit = Me.repICBVersandart
        Me.gcolVersandart.FieldName = "Versandart"
        Me.gcolVersandart.Name = "gcolVersandart"
        Me.gcolVersandart.Visible = True
        Me.gcolVersandart.VisibleIndex = 4
        Me.gcolVersandart.Width = 87
        '
        'repICBVersandart
        '
        Me.repICBVersandart.AutoHeight = False
        Me.repICBVersandart.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repICBVersandart.Items.AddRange(New Object() {"", "DHL", "DPD", "TNT Express", "UPS", "Sonstige"})
        Me.repICBVersandart.Name = "repICBVersandart"
        '
        'gcolVerfahren
        '
        Me.gcolVerfahren.Caption = "Verfahren"
        Me.gcolVerfahren.ColumnEdit = Me.repGLUEVerfahren
        Me.gcolVerfahren.FieldName = "Verfahren"
        Me.gcolVerfahren.Name = "gcolVerfahren"
        Me.gcolVerfahren.Visible = True
        Me.gcolVerfahren.VisibleIndex = 5
        '
        'repGLUEVerfahren
        '
        Me.repGLUEVerfahren.AutoHeight = False
        Me.repGLUEVerfahren.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGLUEVerfahren.Name = "repGLUEVerfahren"
        Me.repGLUEVerfahren.NullText = ""
        Me.repGLUEVerfahren.PopupView = Me.RepositoryItemGridLookUpEdit1View
        '
        'RepositoryItemGridLookUpEdit1View
        '
        Me.RepositoryItemGridLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.RepositoryItemGridLookUpEdit1View.Name = "RepositoryItemGridLookUpEdit1View"
        Me.RepositoryItemGridLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.RepositoryItemGridLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'gcolKolli
        '
        Me.gcolKolli.Caption = "Kolli"
        Me.gcolKolli.ColumnEdit = Me.repGLUEKolli
        Me.gcolKolli.FieldName = "Kolli"
        Me.gcolKolli.Name = "gcolKolli"
        Me.gcolKolli.Visible = True
        Me.gcolKolli.VisibleIndex = 6
        '
        'repGLUEKolli
        '
        Me.repGLUEKolli.AutoHeight = False
        Me.repGLUEKolli.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGLUEKolli.Name = "repGLUEKolli"
        Me.repGLUEKolli.NullText = ""
        Me.repGLUEKolli.PopupView = Me.GridView3
        '
        'GridView3
        '
        Me.GridView3.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView3.OptionsView.ShowGroupPanel = False
        '
        'gcolBeipack
        '
        Me.gcolBeipack.Caption = "Beipack"
        Me.gcolBeipack.FieldName = "Beipack"
        Me.gcolBeipack.Name = "gcolBeipack"
        Me.gcolBeipack.Visible = True
        Me.gcolBeipack.VisibleIndex = 7
        '
        'gcolAnzahl
        '
        Me.gcolAnzahl.Caption = "Anzahl"
        Me.gcolAnzahl.ColumnEdit = Me.repICBAnzahl
        Me.gcolAnzahl.FieldName = "Anzahl"
        Me.gcolAnzahl.Name = "gcolAnzahl"
        Me.gcolAnzahl.Visible = True
        Me.gcolAnzahl.VisibleIndex = 8
        Me.gcolAnzahl.Width = 44
        '
        'repICBAnzahl
        '
        Me.repICBAnzahl.AutoHeight = False
        Me.repICBAnzahl.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repICBAnzahl.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.repICBAnzahl.Name = "repICBAnzahl"
        Me.repICBAnzahl.NullText = "0"
        Me.repICBAnzahl.ShowPopupShadow = False
        '
        'gcolGewicht1
        '
        Me.gcolGewicht1.Caption = "Gew.1"
        Me.gcolGewicht1.FieldName = "Gewicht1"
        Me.gcolGewicht1.Name = "gcolGewicht1"
        Me.gcolGewicht1.Visible = True
        Me.gcolGewicht1.VisibleIndex = 9
        Me.gcolGewicht1.Width = 56
        '
        'gcolAbholstatus
        '
        Me.gcolAbholstatus.Caption = "Abholstatus"
        Me.gcolAbholstatus.ColumnEdit = Me.repICBAbholstatus
        Me.gcolAbholstatus.FieldName = "Status"
        Me.gcolAbholstatus.Name = "gcolAbholstatus"
        Me.gcolAbholstatus.Visible = True
        Me.gcolAbholstatus.VisibleIndex = 10
        '
        'repICBAbholstatus
        '
        Me.repICBAbholstatus.AutoHeight = False
        Me.repICBAbholstatus.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repICBAbholstatus.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("An DHL übergeben", 1, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Übergabe abgeschlossen", 2, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("FEHLER", 3, -1)})
        Me.repICBAbholstatus.Name = "repICBAbholstatus"
        '
        'gcolGewicht2
        '
        Me.gcolGewicht2.Caption = "Gew.2"
        Me.gcolGewicht2.FieldName = "Gewicht2"
        Me.gcolGewicht2.Name = "gcolGewicht2"
        Me.gcolGewicht2.Visible = True
        Me.gcolGewicht2.VisibleIndex = 23
        Me.gcolGewicht2.Width = 56
        '
        'gcolGewicht3
        '
        Me.gcolGewicht3.Caption = "Gew.3"
        Me.gcolGewicht3.FieldName = "Gewicht3"
        Me.gcolGewicht3.Name = "gcolGewicht3"
        Me.gcolGewicht3.Visible = True
        Me.gcolGewicht3.VisibleIndex = 24
        Me.gcolGewicht3.Width = 56
        '
        'gcolGewicht4
        '
        Me.gcolGewicht4.Caption = "Gew.4"
        Me.gcolGewicht4.FieldName = "Gewicht4"
        Me.gcolGewicht4.Name = "gcolGewicht4"
        Me.gcolGewicht4.Visible = True
        Me.gcolGewicht4.VisibleIndex = 25
        Me.gcolGewicht4.Width = 56
        '
        'gcolGewicht5
        '
        Me.gcolGewicht5.Caption = "Gew.5"
        Me.gcolGewicht5.FieldName = "Gewicht5"
        Me.gcolGewicht5.Name = "gcolGewicht5"
        Me.gcolGewicht5.Visible = True
        Me.gcolGewicht5.VisibleIndex = 26
        Me.gcolGewicht5.Width = 56
        '
        'gcolGewicht6
        '
        Me.gcolGewicht6.Caption = "Gew.6"
        Me.gcolGewicht6.FieldName = "Gewicht6"
        Me.gcolGewicht6.Name = "gcolGewicht6"
        Me.gcolGewicht6.Visible = True
        Me.gcolGewicht6.VisibleIndex = 27
        Me.gcolGewicht6.Width = 56
        '
        'gcolGewicht7
        '
        Me.gcolGewicht7.Caption = "Gew.7"
        Me.gcolGewicht7.FieldName = "Gewicht7"
        Me.gcolGewicht7.Name = "gcolGewicht7"
        Me.gcolGewicht7.Visible = True
        Me.gcolGewicht7.VisibleIndex = 28
        Me.gcolGewicht7.Width = 56
        '
        'gcolGewicht8
        '
        Me.gcolGewicht8.Caption = "Gew.8"
        Me.gcolGewicht8.FieldName = "Gewicht8"
        Me.gcolGewicht8.Name = "gcolGewicht8"
        Me.gcolGewicht8.Visible = True
        Me.gcolGewicht8.VisibleIndex = 29
        Me.gcolGewicht8.Width = 56
        '
        'gcolGewicht9
        '
        Me.gcolGewicht9.Caption = "Gew.9"
        Me.gcolGewicht9.FieldName = "Gewicht9"
        Me.gcolGewicht9.Name = "gcolGewicht9"
        Me.gcolGewicht9.Visible = True
        Me.gcolGewicht9.VisibleIndex = 30
        Me.gcolGewicht9.Width = 56
        '
        'gcolStrasse
        '
        Me.gcolStrasse.Caption = "Straße"
        Me.gcolStrasse.FieldName = "Strasse"
        Me.gcolStrasse.Name = "gcolStrasse"
        Me.gcolStrasse.OptionsColumn.AllowEdit = False
        Me.gcolStrasse.OptionsColumn.ReadOnly = True
        Me.gcolStrasse.Visible = True
        Me.gcolStrasse.VisibleIndex = 12
        Me.gcolStrasse.Width = 111
        '
        'gcolPLZ
        '
        Me.gcolPLZ.Caption = "PLZ"
        Me.gcolPLZ.FieldName = "PLZ"
        Me.gcolPLZ.Name = "gcolPLZ"
        Me.gcolPLZ.OptionsColumn.AllowEdit = False
        Me.gcolPLZ.OptionsColumn.ReadOnly = True
        Me.gcolPLZ.Visible = True
        Me.gcolPLZ.VisibleIndex = 13
        Me.gcolPLZ.Width = 59
        '
        'gcolOrt
        '
        Me.gcolOrt.Caption = "Ort"
        Me.gcolOrt.FieldName = "Ort"
        Me.gcolOrt.Name = "gcolOrt"
        Me.gcolOrt.OptionsColumn.AllowEdit = False
        Me.gcolOrt.OptionsColumn.ReadOnly = True
        Me.gcolOrt.Visible = True
        Me.gcolOrt.VisibleIndex = 14
        Me.gcolOrt.Width = 85
        '
        'gcolLand
        '
        Me.gcolLand.Caption = "Land"
        Me.gcolLand.FieldName = "Land"
        Me.gcolLand.Name = "gcolLand"
        Me.gcolLand.OptionsColumn.AllowEdit = False
        Me.gcolLand.OptionsColumn.ReadOnly = True
        Me.gcolLand.Visible = True
        Me.gcolLand.VisibleIndex = 15
        '
        'gcolAnsprechpartner
        '
        Me.gcolAnsprechpartner.Caption = "Ansprechpartner"
        Me.gcolAnsprechpartner.FieldName = "Ansprechpartner"
        Me.gcolAnsprechpartner.Name = "gcolAnsprechpartner"
        Me.gcolAnsprechpartner.OptionsColumn.AllowEdit = False
        Me.gcolAnsprechpartner.OptionsColumn.ReadOnly = True
        Me.gcolAnsprechpartner.Visible = True
        Me.gcolAnsprechpartner.VisibleIndex = 16
        '
        'gcolBetreff
        '
        Me.gcolBetreff.Caption = "Betreff"
        Me.gcolBetreff.FieldName = "Betreff"
        Me.gcolBetreff.Name = "gcolBetreff"
        Me.gcolBetreff.Visible = True
        Me.gcolBetreff.VisibleIndex = 17
        '
        'gcolKommentar
        '
        Me.gcolKommentar.Caption = "Kommentar"
        Me.gcolKommentar.FieldName = "Kommentar"
        Me.gcolKommentar.Name = "gcolKommentar"
        Me.gcolKommentar.Visible = True
        Me.gcolKommentar.VisibleIndex = 18
        '
        'gcolProdukt
        '
        Me.gcolProdukt.Caption = "Produkt"
        Me.gcolProdukt.ColumnEdit = Me.repGLUEProdukt
        Me.gcolProdukt.FieldName = "Produkt"
        Me.gcolProdukt.Name = "gcolProdukt"
        Me.gcolProdukt.Visible = True
        Me.gcolProdukt.VisibleIndex = 19
        '
        'repGLUEProdukt
        '
        Me.repGLUEProdukt.AutoHeight = False
        Me.repGLUEProdukt.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGLUEProdukt.Name = "repGLUEProdukt"
        Me.repGLUEProdukt.NullText = ""
        Me.repGLUEProdukt.PopupView = Me.GridView1
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'gcolService
        '
        Me.gcolService.Caption = "Service"
        Me.gcolService.ColumnEdit = Me.repGLUEService
        Me.gcolService.FieldName = "Service"
        Me.gcolService.Name = "gcolService"
        Me.gcolService.Visible = True
        Me.gcolService.VisibleIndex = 20
        '
        'repGLUEService
        '
        Me.repGLUEService.AutoHeight = False
        Me.repGLUEService.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGLUEService.Name = "repGLUEService"
        Me.repGLUEService.NullText = ""
        Me.repGLUEService.PopupView = Me.GridView2
        '
        'GridView2
        '
        Me.GridView2.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'gcolAuftragsNr
        '
        Me.gcolAuftragsNr.Caption = "AuftragsNr"
        Me.gcolAuftragsNr.FieldName = "AuftragsNr"
        Me.gcolAuftragsNr.Name = "gcolAuftragsNr"
        '
        'gcolEMail
        '
        Me.gcolEMail.Caption = "E-Mail"
        Me.gcolEMail.FieldName = "EMail"
        Me.gcolEMail.Name = "gcolEMail"
        Me.gcolEMail.OptionsColumn.AllowEdit = False
        Me.gcolEMail.OptionsColumn.ReadOnly = True
        Me.gcolEMail.Visible = True
        Me.gcolEMail.VisibleIndex = 21
        '
        'gcolVersandkosten
        '
        Me.gcolVersandkosten.Caption = "Versandkosten"
        Me.gcolVersandkosten.DisplayFormat.FormatString = "c2"
        Me.gcolVersandkosten.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gcolVersandkosten.FieldName = "Versandkosten"
        Me.gcolVersandkosten.Name = "gcolVersandkosten"
        Me.gcolVersandkosten.Visible = True
        Me.gcolVersandkosten.VisibleIndex = 22
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblStatus.Location = New System.Drawing.Point(12, 16)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(848, 22)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Warte..."
        '
        'pbarF
        '
        Me.pbarF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarF.Location = New System.Drawing.Point(12, 50)
        Me.pbarF.Name = "pbarF"
        Me.pbarF.Properties.ShowTitle = True
        Me.pbarF.Size = New System.Drawing.Size(848, 23)
        Me.pbarF.TabIndex = 1
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarMain})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSubItem1, Me.bbiBeenden, Me.BarSubItem2, Me.bbiEinstellungenSQL, Me.bbiEinstellungenAccess, Me.bbiAdminModus, Me.BarSubItem3, Me.bbiInfo, Me.BarSubItem4, Me.bbiDruckAlle, Me.bbiDruckErledigt, Me.BarSubItem5, Me.bbiDruckSpaltenwahl, Me.bbiLayoutReset, Me.bbiKontoeinstellungen, Me.SkinDropDownButtonItem1, Me.SkinPaletteDropDownButtonItem1, Me.SkinBarSubItem1, Me.bsiAussehen})
        Me.BarManager1.MaxItemId = 21
        '
        'BarMain
        '
        Me.BarMain.BarName = "Tools"
        Me.BarMain.DockCol = 0
        Me.BarMain.DockRow = 0
        Me.BarMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3)})
        Me.BarMain.OptionsBar.AllowQuickCustomization = False
        Me.BarMain.OptionsBar.DisableCustomization = True
        Me.BarMain.OptionsBar.DrawDragBorder = False
        Me.BarMain.OptionsBar.UseWholeRow = True
        Me.BarMain.Text = "Tools"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "&Datei"
        Me.BarSubItem1.Id = 0
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiBeenden)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'bbiBeenden
        '
        Me.bbiBeenden.Caption = "&Beenden"
        Me.bbiBeenden.Id = 1
        Me.bbiBeenden.ImageOptions.Image = CType(resources.GetObject("bbiBeenden.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiBeenden.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4)
        Me.bbiBeenden.Name = "bbiBeenden"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "&Bearbeiten"
        Me.BarSubItem2.Id = 2
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem5, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem4, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAdminModus, True)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "&Einstellungen"
        Me.BarSubItem5.Id = 12
        Me.BarSubItem5.ImageOptions.Image = CType(resources.GetObject("BarSubItem5.ImageOptions.Image"), System.Drawing.Image)
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEinstellungenSQL), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEinstellungenAccess), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiLayoutReset), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiKontoeinstellungen), New DevExpress.XtraBars.LinkPersistInfo(Me.bsiAussehen)})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'bbiEinstellungenSQL
        '
        Me.bbiEinstellungenSQL.Caption = "Einstellungen &SQL"
        Me.bbiEinstellungenSQL.Id = 3
        Me.bbiEinstellungenSQL.ImageOptions.Image = CType(resources.GetObject("bbiEinstellungenSQL.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiEinstellungenSQL.Name = "bbiEinstellungenSQL"
        '
        'bbiEinstellungenAccess
        '
        Me.bbiEinstellungenAccess.Caption = "Einstellungen &Access"
        Me.bbiEinstellungenAccess.Id = 4
        Me.bbiEinstellungenAccess.ImageOptions.Image = CType(resources.GetObject("bbiEinstellungenAccess.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiEinstellungenAccess.Name = "bbiEinstellungenAccess"
        '
        'bbiLayoutReset
        '
        Me.bbiLayoutReset.Caption = "&Layout zurücksetzen"
        Me.bbiLayoutReset.Id = 14
        Me.bbiLayoutReset.Name = "bbiLayoutReset"
        Me.bbiLayoutReset.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbiKontoeinstellungen
        '
        Me.bbiKontoeinstellungen.Caption = "Kontoeinstellungen"
        Me.bbiKontoeinstellungen.Id = 15
        Me.bbiKontoeinstellungen.ImageOptions.Image = CType(resources.GetObject("bbiKontoeinstellungen.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiKontoeinstellungen.Name = "bbiKontoeinstellungen"
        '
        'bsiAussehen
        '
        Me.bsiAussehen.Caption = "Aussehen"
        Me.bsiAussehen.Id = 20
        Me.bsiAussehen.ImageOptions.Image = CType(resources.GetObject("bsiAussehen.ImageOptions.Image"), System.Drawing.Image)
        Me.bsiAussehen.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SkinDropDownButtonItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SkinPaletteDropDownButtonItem1)})
        Me.bsiAussehen.Name = "bsiAussehen"
        '
        'SkinDropDownButtonItem1
        '
        Me.SkinDropDownButtonItem1.Id = 17
        Me.SkinDropDownButtonItem1.Name = "SkinDropDownButtonItem1"
        '
        'SkinPaletteDropDownButtonItem1
        '
        Me.SkinPaletteDropDownButtonItem1.Id = 18
        Me.SkinPaletteDropDownButtonItem1.Name = "SkinPaletteDropDownButtonItem1"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "&Druck / Export"
        Me.BarSubItem4.Id = 9
        Me.BarSubItem4.ImageOptions.Image = CType(resources.GetObject("BarSubItem4.ImageOptions.Image"), System.Drawing.Image)
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDruckAlle), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDruckErledigt), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDruckSpaltenwahl)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'bbiDruckAlle
        '
        Me.bbiDruckAlle.Caption = "Druck / Export aller Positionen"
        Me.bbiDruckAlle.Id = 10
        Me.bbiDruckAlle.ImageOptions.Image = CType(resources.GetObject("bbiDruckAlle.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiDruckAlle.Name = "bbiDruckAlle"
        '
        'bbiDruckErledigt
        '
        Me.bbiDruckErledigt.Caption = "Druck / Export der erledigten Positionen"
        Me.bbiDruckErledigt.Id = 11
        Me.bbiDruckErledigt.ImageOptions.Image = CType(resources.GetObject("bbiDruckErledigt.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiDruckErledigt.Name = "bbiDruckErledigt"
        '
        'bbiDruckSpaltenwahl
        '
        Me.bbiDruckSpaltenwahl.Caption = "Spalten für den Druck wählen"
        Me.bbiDruckSpaltenwahl.Id = 13
        Me.bbiDruckSpaltenwahl.ImageOptions.Image = CType(resources.GetObject("bbiDruckSpaltenwahl.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiDruckSpaltenwahl.Name = "bbiDruckSpaltenwahl"
        '
        'bbiAdminModus
        '
        Me.bbiAdminModus.Caption = "&Admin-Modus"
        Me.bbiAdminModus.Id = 5
        Me.bbiAdminModus.ImageOptions.Image = CType(resources.GetObject("bbiAdminModus.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiAdminModus.Name = "bbiAdminModus"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "&Hilfe"
        Me.BarSubItem3.Id = 6
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiInfo)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'bbiInfo
        '
        Me.bbiInfo.Caption = "&Info"
        Me.bbiInfo.Id = 7
        Me.bbiInfo.ImageOptions.Image = CType(resources.GetObject("bbiInfo.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiInfo.Name = "bbiInfo"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1138, 26)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 675)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1138, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 26)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 649)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1138, 26)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 649)
        '
        'SkinBarSubItem1
        '
        Me.SkinBarSubItem1.Caption = "SkinBarSubItem1"
        Me.SkinBarSubItem1.Id = 19
        Me.SkinBarSubItem1.Name = "SkinBarSubItem1"
        '
        'NotifyIconV
        '
        Me.NotifyIconV.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIconV.BalloonTipText = "Warte..."
        Me.NotifyIconV.BalloonTipTitle = "Status VLogLS2Rechnung:"
        Me.NotifyIconV.Icon = CType(resources.GetObject("NotifyIconV.Icon"), System.Drawing.Icon)
        Me.NotifyIconV.Text = "VLogRechnungsÜbernahme"
        '
        'TimerV
        '
        Me.TimerV.Interval = 30000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnInDBSchreiben)
        Me.Panel1.Controls.Add(Me.btnTransferPos)
        Me.Panel1.Controls.Add(Me.pbarF)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1138, 87)
        Me.Panel1.TabIndex = 5
        '
        'btnInDBSchreiben
        '
        Me.btnInDBSchreiben.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInDBSchreiben.Appearance.Options.UseTextOptions = True
        Me.btnInDBSchreiben.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnInDBSchreiben.ImageOptions.Image = CType(resources.GetObject("btnInDBSchreiben.ImageOptions.Image"), System.Drawing.Image)
        Me.btnInDBSchreiben.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnInDBSchreiben.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnInDBSchreiben.Location = New System.Drawing.Point(866, 8)
        Me.btnInDBSchreiben.Name = "btnInDBSchreiben"
        Me.btnInDBSchreiben.Size = New System.Drawing.Size(127, 70)
        Me.btnInDBSchreiben.TabIndex = 1
        Me.btnInDBSchreiben.Text = "Daten in DB zurückschreiben"
        '
        'btnTransferPos
        '
        Me.btnTransferPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTransferPos.Appearance.Options.UseTextOptions = True
        Me.btnTransferPos.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnTransferPos.ImageOptions.Image = CType(resources.GetObject("btnTransferPos.ImageOptions.Image"), System.Drawing.Image)
        Me.btnTransferPos.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnTransferPos.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnTransferPos.Location = New System.Drawing.Point(999, 8)
        Me.btnTransferPos.Name = "btnTransferPos"
        Me.btnTransferPos.Size = New System.Drawing.Size(127, 70)
        Me.btnTransferPos.TabIndex = 0
        Me.btnTransferPos.Text = "Positionen übergeben"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.gcLieferscheine)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 113)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(1138, 562)
        Me.GroupControl1.TabIndex = 10
        Me.GroupControl1.Text = "Lieferscheine:"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1138, 675)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(390, 258)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TORDENOR-Übernahme"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.gvWarenposition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcLieferscheine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvLieferscheine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repICBVersandart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGLUEVerfahren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGLUEKolli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repICBAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repICBAbholstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGLUEProdukt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGLUEService, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbarF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
