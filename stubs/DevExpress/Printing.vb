' Stand-in for the DevExpress printing system: a preview window that draws the grid's rows as pages itself and prints them where a printer exists.
Imports System.Drawing.Printing

Namespace DevExpress.XtraPrinting
    Public Class PrintPreviewForm
        Inherits Form
        ''' <summary>What is printed: the column captions and one row of cell texts per grid row.</summary>
        Public ReadOnly Property Captions As String()
        Public ReadOnly Property Rows As List(Of String())
        Private Shared ReadOnly Page As New Size(1169, 827)
        Private Const Edge As Integer = 40
        Private ReadOnly fnt As New Font(FontFamily.GenericSansSerif, 8), bold As New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        Private widths As Single(), zoom As Single, lineH As Single, perPage As Integer, pages As Integer

        ''' <summary>
        ''' Lays out the given texts itself on one fixed page size, with no page setup, zoom control
        ''' or export, unlike DevExpress, whose preview form shows a document from its printing
        ''' system with those tools.
        ''' </summary>
        Public Sub New(captions As String(), rows As List(Of String()))
            Me.Captions = captions
            Me.Rows = rows
            Text = "Druckvorschau"
            Size = New Size(1000, 750)
            Using b As New Bitmap(1, 1), g = Graphics.FromImage(b)
                widths = captions.Select(Function(c, i) Math.Max(g.MeasureString(c, bold).Width, rows.Select(Function(r) g.MeasureString(r(i), fnt).Width).DefaultIfEmpty(0).Max()) + 8).ToArray()
                lineH = fnt.GetHeight(g) + 4
            End Using
            zoom = Math.Min(1, (Page.Width - 2 * Edge) / Math.Max(1, widths.Sum()))
            perPage = Math.Max(1, CInt(Math.Floor((Page.Height - 2 * Edge) / zoom / lineH)) - 1)
            pages = Math.Max(1, CInt(Math.Ceiling(rows.Count / perPage)))
            Dim pic As New PictureBox With {.Size = New Size(Page.Width + 20, pages * (Page.Height + 20))}
            AddHandler pic.Paint, Sub(s, e)
                                      For p = 0 To pages - 1
                                          Dim r As New Rectangle(10, 10 + p * (Page.Height + 20), Page.Width, Page.Height)
                                          If Not r.IntersectsWith(e.ClipRectangle) Then Continue For
                                          e.Graphics.FillRectangle(Brushes.White, r)
                                          e.Graphics.DrawRectangle(Pens.Black, r)
                                          DrawPage(e.Graphics, p, r.Location)
                                      Next
                                  End Sub
            Dim pnl As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.Gray}
            pnl.Controls.Add(pic)
            Dim ts As New ToolStrip
            Dim btn = ts.Items.Add("Drucken")
            btn.Enabled = PrinterSettings.InstalledPrinters.Count > 0
            AddHandler btn.Click, Sub() Print()
            ts.Items.Add(pages & " Seite(n)").Enabled = False
            Controls.Add(pnl)
            Controls.Add(ts)
        End Sub

        ''' <summary>Page p: a header line of captions, then one line a row, scaled to the page width.</summary>
        Private Sub DrawPage(g As Graphics, p As Integer, origin As Point)
            Dim st = g.Save()
            g.TranslateTransform(origin.X + Edge, origin.Y + Edge)
            g.ScaleTransform(zoom, zoom)
            DrawLine(g, Captions, bold, 0)
            g.DrawLine(Pens.Black, 0, lineH - 1, widths.Sum(), lineH - 1)
            For i = p * perPage To Math.Min(Rows.Count, (p + 1) * perPage) - 1
                DrawLine(g, Rows(i), fnt, (i - p * perPage + 1) * lineH)
            Next
            g.Restore(st)
        End Sub
        Private Sub DrawLine(g As Graphics, cells As String(), f As Font, y As Single)
            Dim x As Single = 0
            For i = 0 To cells.Length - 1
                g.DrawString(cells(i), f, Brushes.Black, New RectangleF(x, y, widths(i) - 4, lineH))
                x += widths(i)
            Next
        End Sub
        Private Sub Print()
            Try
                Dim p = 0
                Using pd As New PrintDocument With {.DocumentName = Text}
                    pd.DefaultPageSettings.Landscape = True
                    AddHandler pd.PrintPage, Sub(s, e)
                                                 DrawPage(e.Graphics, p, Point.Empty)
                                                 p += 1
                                                 e.HasMorePages = p < pages
                                             End Sub
                    pd.Print()
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub
    End Class
End Namespace
