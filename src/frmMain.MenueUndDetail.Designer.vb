Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents gcolKommentar As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbiInfo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem5 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbiDruckAlle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDruckErledigt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDruckSpaltenwahl As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents gcolAuftragsNr As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bbiLayoutReset As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents gcolKundenName2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gcolEMail As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvWarenposition As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcolWPLieferscheinNr As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolPosition As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolBeschreibung As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolMenge As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolWert As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolZolltarifnummer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolGewicht As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolVersandkosten As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents bbiKontoeinstellungen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SkinDropDownButtonItem1 As DevExpress.XtraBars.SkinDropDownButtonItem
    Friend WithEvents SkinPaletteDropDownButtonItem1 As DevExpress.XtraBars.SkinPaletteDropDownButtonItem
    Friend WithEvents SkinBarSubItem1 As DevExpress.XtraBars.SkinBarSubItem
    Friend WithEvents bsiAussehen As DevExpress.XtraBars.BarSubItem
End Class
