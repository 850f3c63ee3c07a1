Public Class frmInputVal
    ''' <summary>
    ''' Fills prompt, title and the default text, shows the form modally and returns the answer.
    ''' The entered text stays in defaultvalue for the caller.
    ''' </summary>
    Public Overloads Function Show(ByVal Prompt As String, ByVal Title As String, ByVal DefaultResponse As String) As DialogResult
        lblPrompt.Text = Prompt
        Me.Text = Title
        defaultvalue.Text = DefaultResponse
        Return Me.ShowDialog()
    End Function
End Class
