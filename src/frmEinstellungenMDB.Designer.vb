<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEinstellungenMDB
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblWWSPfad = New DevExpress.XtraEditors.LabelControl()
        Me.txtWWSPfad = New DevExpress.XtraEditors.TextEdit()
        Me.btnWWSPfad = New DevExpress.XtraEditors.SimpleButton()
        Me.lblMDBPfad = New DevExpress.XtraEditors.LabelControl()
        Me.txtMDBPfad = New DevExpress.XtraEditors.TextEdit()
        Me.btnMDBPfad = New DevExpress.XtraEditors.SimpleButton()
        Me.lblCSVPfad = New DevExpress.XtraEditors.LabelControl()
        Me.txtCSVPfad = New DevExpress.XtraEditors.TextEdit()
        Me.btnCSVPfad = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        Me.lblWWSPfad.Location = New System.Drawing.Point(12, 15)
        Me.lblWWSPfad.Name = "lblWWSPfad"
        Me.lblWWSPfad.Text = "WWS-Access-Datei:"
        Me.txtWWSPfad.Location = New System.Drawing.Point(130, 12)
        Me.txtWWSPfad.Name = "txtWWSPfad"
        Me.txtWWSPfad.Size = New System.Drawing.Size(300, 20)
        Me.txtWWSPfad.TabIndex = 0
        Me.btnWWSPfad.Location = New System.Drawing.Point(436, 11)
        Me.btnWWSPfad.Name = "btnWWSPfad"
        Me.btnWWSPfad.Size = New System.Drawing.Size(30, 22)
        Me.btnWWSPfad.TabIndex = 1
        Me.btnWWSPfad.Text = "..."
        Me.lblMDBPfad.Location = New System.Drawing.Point(12, 41)
        Me.lblMDBPfad.Name = "lblMDBPfad"
        Me.lblMDBPfad.Text = "MDB-Zieldatei:"
        Me.txtMDBPfad.Location = New System.Drawing.Point(130, 38)
        Me.txtMDBPfad.Name = "txtMDBPfad"
        Me.txtMDBPfad.Size = New System.Drawing.Size(300, 20)
        Me.txtMDBPfad.TabIndex = 2
        Me.btnMDBPfad.Location = New System.Drawing.Point(436, 37)
        Me.btnMDBPfad.Name = "btnMDBPfad"
        Me.btnMDBPfad.Size = New System.Drawing.Size(30, 22)
        Me.btnMDBPfad.TabIndex = 3
        Me.btnMDBPfad.Text = "..."
        Me.lblCSVPfad.Location = New System.Drawing.Point(12, 67)
        Me.lblCSVPfad.Name = "lblCSVPfad"
        Me.lblCSVPfad.Text = "CSV-Ordner:"
        Me.txtCSVPfad.Location = New System.Drawing.Point(130, 64)
        Me.txtCSVPfad.Name = "txtCSVPfad"
        Me.txtCSVPfad.Size = New System.Drawing.Size(300, 20)
        Me.txtCSVPfad.TabIndex = 4
        Me.btnCSVPfad.Location = New System.Drawing.Point(436, 63)
        Me.btnCSVPfad.Name = "btnCSVPfad"
        Me.btnCSVPfad.Size = New System.Drawing.Size(30, 22)
        Me.btnCSVPfad.TabIndex = 5
        Me.btnCSVPfad.Text = "..."
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(310, 100)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(391, 100)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.btnAbbrechen.TabIndex = 7
        Me.btnAbbrechen.Text = "Abbrechen"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(478, 135)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblWWSPfad, Me.txtWWSPfad, Me.btnWWSPfad, Me.lblMDBPfad, Me.txtMDBPfad, Me.btnMDBPfad, Me.lblCSVPfad, Me.txtCSVPfad, Me.btnCSVPfad, Me.btnOK, Me.btnAbbrechen})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEinstellungenMDB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einstellungen Access"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblWWSPfad As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtWWSPfad As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnWWSPfad As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblMDBPfad As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMDBPfad As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnMDBPfad As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblCSVPfad As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCSVPfad As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnCSVPfad As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
