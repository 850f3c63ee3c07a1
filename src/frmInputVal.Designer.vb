<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInputVal
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblPrompt = New DevExpress.XtraEditors.LabelControl()
        Me.defaultvalue = New DevExpress.XtraEditors.TextEdit()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAbbrechen = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(12, 12)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(360, 32)
        '
        'defaultvalue
        '
        Me.defaultvalue.Location = New System.Drawing.Point(12, 50)
        Me.defaultvalue.Name = "defaultvalue"
        Me.defaultvalue.Size = New System.Drawing.Size(360, 20)
        Me.defaultvalue.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(216, 82)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(297, 82)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.btnAbbrechen.TabIndex = 2
        Me.btnAbbrechen.Text = "Abbrechen"
        '
        'frmInputVal
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(384, 117)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.defaultvalue)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputVal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblPrompt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents defaultvalue As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAbbrechen As DevExpress.XtraEditors.SimpleButton
End Class
