<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEinstellungenSQL
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblServer = New DevExpress.XtraEditors.LabelControl()
        Me.txtServer = New DevExpress.XtraEditors.TextEdit()
        Me.lblDatenbank = New DevExpress.XtraEditors.LabelControl()
        Me.txtDatenbank = New DevExpress.XtraEditors.TextEdit()
        Me.lblDBUser = New DevExpress.XtraEditors.LabelControl()
        Me.txtDBUser = New DevExpress.XtraEditors.TextEdit()
        Me.lblDBPass = New DevExpress.XtraEditors.LabelControl()
        Me.txtDBPass = New DevExpress.XtraEditors.TextEdit()
        Me.chkSQL = New DevExpress.XtraEditors.CheckEdit()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        Me.lblServer.Location = New System.Drawing.Point(12, 15)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Text = "Server:"
        Me.txtServer.Location = New System.Drawing.Point(110, 12)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(250, 20)
        Me.txtServer.TabIndex = 0
        Me.lblDatenbank.Location = New System.Drawing.Point(12, 41)
        Me.lblDatenbank.Name = "lblDatenbank"
        Me.lblDatenbank.Text = "Datenbank:"
        Me.txtDatenbank.Location = New System.Drawing.Point(110, 38)
        Me.txtDatenbank.Name = "txtDatenbank"
        Me.txtDatenbank.Size = New System.Drawing.Size(250, 20)
        Me.txtDatenbank.TabIndex = 1
        Me.lblDBUser.Location = New System.Drawing.Point(12, 67)
        Me.lblDBUser.Name = "lblDBUser"
        Me.lblDBUser.Text = "Benutzer:"
        Me.txtDBUser.Location = New System.Drawing.Point(110, 64)
        Me.txtDBUser.Name = "txtDBUser"
        Me.txtDBUser.Size = New System.Drawing.Size(250, 20)
        Me.txtDBUser.TabIndex = 2
        Me.lblDBPass.Location = New System.Drawing.Point(12, 93)
        Me.lblDBPass.Name = "lblDBPass"
        Me.lblDBPass.Text = "Passwort:"
        Me.txtDBPass.Location = New System.Drawing.Point(110, 90)
        Me.txtDBPass.Name = "txtDBPass"
        Me.txtDBPass.Properties.UseSystemPasswordChar = True
        Me.txtDBPass.Size = New System.Drawing.Size(250, 20)
        Me.txtDBPass.TabIndex = 3
        Me.chkSQL.Location = New System.Drawing.Point(110, 116)
        Me.chkSQL.Name = "chkSQL"
        Me.chkSQL.Size = New System.Drawing.Size(250, 20)
        Me.chkSQL.TabIndex = 4
        Me.chkSQL.Text = "SQL-Server (sonst Access-Datei)"
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(204, 148)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(285, 148)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.btnAbbrechen.TabIndex = 6
        Me.btnAbbrechen.Text = "Abbrechen"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(372, 183)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblServer, Me.txtServer, Me.lblDatenbank, Me.txtDatenbank, Me.lblDBUser, Me.txtDBUser, Me.lblDBPass, Me.txtDBPass, Me.chkSQL, Me.btnOK, Me.btnAbbrechen})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEinstellungenSQL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einstellungen SQL"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDatenbank As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDatenbank As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDBUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDBUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDBPass As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDBPass As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkSQL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
