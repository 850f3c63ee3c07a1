' Exports DHL shipments as a CSV file, writes the edited delivery-note table back to the database,
' and handles the form's commands for settings, printing and grid layout. The export first saves
' every row of dtBearbeiten through DTinDB. It then builds a pipe-separated text from the rows
' marked for DHL, checks each row, and writes the text as a timestamped file into CSV_Path.
' dtBearbeiten is shared state: the export sets PSK, Abrechnungsnummer, Frankatur,
' Transportversicherung and Status on its rows, and DTinDB writes Status and the other edited
' columns back. Both loops drive pbarF and call Application.DoEvents so the form keeps repainting.
Imports System.IO
Imports DevExpress.XtraEditors


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Holds the designer's grid layout for the whole lifetime of the form; it is rewound before
    ''' every read, so the layout reset can run any number of times.
    ''' </summary>
    Private LayoutDesigner As New MemoryStream

    Private Sub TransferPosCSVoMDB()
        Try
            Dim PSK As String = ""
            Dim csv As String = ""
            Dim sErr As String = ""
            ' Saves all edits before exporting, and the export goes on whatever DTinDB returns.
            DTinDB(sErr)

            '####### Header
            Dim column As DataColumn
            ' The header joins column names with "|"; all Gewicht columns collapse into one
            ' "Gewicht" at Gewicht1's place, so LsNr, Gewicht1, Gewicht2, Name gives
            ' "LsNr|Gewicht|Name".
            csv = ""
            For Each column In dtBearbeiten.Columns
                If Not column.ColumnName.StartsWith("Gewicht") Then
                    csv &= IIf(csv.Length > 0, "|", "") & column.ColumnName
                ElseIf column.ColumnName = "Gewicht1" Then
                    csv &= "|Gewicht"
                End If
            Next
            ' Detail columns other than LsNr and Position are repeated six times with a suffix, so
            ' Menge becomes Menge1 to Menge6.
            For i As Integer = 1 To 6
                For Each column In dtBearbeitenDetail.Columns
                    If column.ColumnName <> "LsNr" And column.ColumnName <> "Position" Then
                        csv &= IIf(csv.Length > 0, "|", "") & column.ColumnName & i
                    End If
                Next
            Next

            '####### Daten
            Dim Rows() As DataRow = dtBearbeiten.Select("[Status] = 1 AND [Versandart] LIKE 'DHL' AND [Verfahren] > 0")
            ' Only rows with Status 1, Versandart exactly DHL (LIKE without wildcards) and a
            ' Verfahren above zero are exported, and the bar advances one step per row.
            pbarF.EditValue = 0
            pbarF.Properties.Maximum = Rows.Length
            For Each r As DataRow In Rows
                PSK = ""
                ' Verfahren picks the base code and the account number; any other value leaves PSK
                ' empty and keeps the row's existing Abrechnungsnummer.
                Select Case r("Verfahren")
                    Case 1 ' V01PAK
                        PSK = "V01PAK"
                        r("Abrechnungsnummer") = DHL_Abnr_National
                    Case 53 ' V53WPAK - Paket International
                        PSK = "V53WPAK.V53VV"
                        r("Abrechnungsnummer") = DHL_Abnr_International
                    Case 54 ' V54EPAK - Europaket
                        PSK = "V54EPAK"
                        r("Abrechnungsnummer") = DHL_Abnr_Europaket
                End Select
                ' A row without an account number gets Status 3, so it writes no lines and is not
                ' marked as exported.
                If r("Abrechnungsnummer").ToString.Length = 0 Then r("Status") = 3

                ' One service suffix is appended to the base code, so Verfahren 53 with service
                ' 5309 gives "V53WPAK.V53VV.V53RS".
                Select Case r("Service")
                    Case 113, 5306   ' Sperrgutservice
                        PSK &= ".V00SPERR"
                    Case 114  ' Nachnahme
                        PSK &= ".V01BLNN"
                    Case 119, 120   ' Transportversicherung
                        PSK &= ".V01TV"
                    Case 5309 ' Rückschein
                        PSK &= ".V53RS"
                    Case 5311 ' Nachnahme
                        PSK &= ".V53COD"
                    Case 5313 ' Vorausverfügung
                        PSK &= ".V53VV"
                    Case 5398
                        PSK &= ".V53TV"

                        ' Services 5398 and 5498 set the insured amount to 2500; 5399 and 5499 set
                        ' it to 25000.
                        r("Transportversicherung") = 2500
                    Case 5399
                        PSK &= ".V53TV"

                        r("Transportversicherung") = 25000
                    Case 5410       ' Incoterms 2010
                        PSK &= ".DDU"

                        ' Service 5410 appends DDU to the code but writes DAP as Frankatur.
                        r("Frankatur") = "DAP"
                    Case 5411
                        PSK &= ".DDP"
                        r("Frankatur") = "DDP"
                    Case 5412
                        PSK &= ".DXV"
                        r("Frankatur") = "DXV"
                    Case 5413
                        PSK &= ".DDX"
                        r("Frankatur") = "DDX"
                    ' 5414 sets no Frankatur, so a Verfahren 54 row with it keeps Status 1 only if
                    ' Frankatur was already filled.
                    Case 5414
                        PSK &= ".CPT"
                    Case 5498   ' Transportversicherungsklauseln
                        PSK &= ".V54TV"

                        r("Transportversicherung") = 2500
                    Case 5499
                        PSK &= ".V54TV"

                        r("Transportversicherung") = 25000
                End Select
                r("PSK") = PSK

                Dim positionen() As DataRow = r.GetChildRows("Level1")
                Select Case r("Verfahren")
                    Case 53
                        ' International parcels need a first position with a description and
                        ' non-zero Menge, Gewicht and Wert; later positions are not checked.
                        If positionen.Length = 0 OrElse positionen(0)("Beschreibung").ToString.Length = 0 OrElse NINI(positionen(0)("Menge")) = 0 OrElse NIND(positionen(0)("Gewicht")) = 0 OrElse NIND(positionen(0)("Wert")) = 0 Then r("Status") = 3
                    Case 54
                        If r("Frankatur").ToString.Length = 0 Then r("Status") = 3
                End Select

                If r("Status") = 1 Then
                    ' One line per parcel. Parcel n takes its weight from Gewicht{n}, so Anzahl
                    ' 3 gives three lines with Gewicht1, Gewicht2 and Gewicht3. An Anzahl above
                    ' the number of Gewicht columns throws and aborts the whole export.
                    For paket As Integer = 1 To r("Anzahl")
                        ' The header has no leading line break and each parcel line starts with
                        ' one, so the text ends without a trailing newline.
                        csv &= vbNewLine
                        ' Looping over the same columns as the header keeps the field order of
                        ' data lines and header in step.
                        For Each column In dtBearbeiten.Columns
                            If Not column.ColumnName.StartsWith("Gewicht") Then
                                csv &= r(column) & "|"
                            ElseIf column.ColumnName = "Gewicht1" Then
                                csv &= r("Gewicht" & paket) & "|"
                            End If
                        Next
                        ' Every position of the row is appended to each parcel line, in child-row
                        ' order.
                        Dim childRows() As DataRow = r.GetChildRows("Level1")
                        For Each rd As DataRow In childRows
                            For Each column In dtBearbeitenDetail.Columns
                                If column.ColumnName <> "LsNr" And column.ColumnName <> "Position" Then
                                    csv &= rd(column) & "|"
                                End If
                            Next
                        Next
                    Next
                End If
                pbarF.EditValue += 1
                Application.DoEvents()
            Next
            pbarF.EditValue = 0
            pbarF.Properties.Maximum = 100

            ' The file is written next to MDB_Path and then moved into CSV_Path; the timestamp in
            ' the name is to the second.
            Dim d As String = Path.GetDirectoryName(MDB_Path)
            Dim fn As String
            fn = Path.GetFileNameWithoutExtension(MDB_Path) & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".csv"
            File.WriteAllText(Path.Combine(d, fn), csv)
            ' If writing or moving throws, control jumps to the catch before any status changes,
            ' so the checked rows stay at Status 1 and are exported again next time.
            File.Move(Path.Combine(d, fn), Path.Combine(CSV_Path, fn))
            '************************************************************************************
            For Each r As DataRow In Rows
                ' Status 2 is set only in the DataTable and reaches the database on the next
                ' DTinDB call, such as the first step of the next export.
                If r("Status") = 1 Then r("Status") = 2 'exported
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' After the settings dialog closes, settings are reloaded and connections released, then the
    ''' SQL or Access connection is tested depending on UseWWSSQL.
    ''' </summary>
    Private Sub bbiEinstellungenAccess_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEinstellungenAccess.ItemClick
        Try
            Dim frmEinstellungenACC As New frmEinstellungenMDB
            frmEinstellungenACC.ShowDialog()
            EinstellungenLaden()
            VerbindungenFreigeben()
            If UseWWSSQL Then
                If Not SQLDBConnectionPrüfung() Then DevExpress.XtraEditors.XtraMessageBox.Show("Es konnte keine WWS-SQL-DB-Verbindung hergestellt werden. Bitte prüfen Sie Ihre Einstellungen", "Keine Verbindung", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
            Else
                If Not ACCDBConnectionPrüfung() Then DevExpress.XtraEditors.XtraMessageBox.Show("Es konnte keine WWS-Access-DB-Verbindung hergestellt werden. Bitte prüfen Sie Ihre Einstellungen", "Keine Verbindung", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
            End If
            ' The timer is started and data is fetched only when the connection test passed; a
            ' failed test leaves both untouched.
            TimerV.Enabled = True
            DatenAbrufen()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnInDBSchreiben_Click(sender As Object, e As EventArgs) Handles btnInDBSchreiben.Click
        Try
            Dim sErr As String = ""

            ' DTinDB fills sErr with every per-row message, which is shown in one dialog.
            If Not DTinDB(sErr) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Es sind Fehler beim Speichern aufgetreten!" & vbNewLine & "Folgende Fehler wurden ausgegeben: " & vbNewLine & sErr,
                                                           "Problem beim Speichern", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds one UPDATE per row of dtBearbeiten and sends it through the SQL or OLE DB writer;
    ''' ErrS collects database messages and exceptions, and the result is True only when ErrS is
    ''' still empty. A non-empty ErrS passed in also makes the result False.
    ''' </summary>
    Private Function DTinDB(Optional ByRef ErrS As String = "") As Boolean
        Try
            Dim ReturnS As String = ""
            Dim UpdStr As String = ""
            lblStatus.Text = "Speichern..."
            For i As Integer = 0 To dtBearbeiten.Rows.Count - 1
                Try
                    ' Rows are matched on Lieferschein = AuftragsNr; a row without a matching
                    ' record updates nothing and adds no error here.
                    UpdStr = "UPDATE LieferscheinVerschickt SET "
                    UpdStr &= "Status = " & NINI(dtBearbeiten.Rows(i)("Status")) & ", "
                    ' Single quotes are doubled so text values stay inside their SQL literal.
                    UpdStr &= "Versandart = '" & Replace(NINS(dtBearbeiten.Rows(i)("Versandart")), "'", "''") & "', "
                    UpdStr &= "Verfahren = " & NINI(dtBearbeiten.Rows(i)("Verfahren")) & ", "
                    UpdStr &= "Produkt = " & NINI(dtBearbeiten.Rows(i)("Produkt")) & ", "
                    UpdStr &= "Service = " & NINI(dtBearbeiten.Rows(i)("Service")) & ", "
                    UpdStr &= "Kolli = " & NINI(dtBearbeiten.Rows(i)("Kolli")) & ", "
                    UpdStr &= "Beipack = '" & Replace(NINS(dtBearbeiten.Rows(i)("Beipack")), "'", "''") & "', "
                    UpdStr &= "Anzahl = " & NINI(dtBearbeiten.Rows(i)("Anzahl")) & ", "
                    ' A decimal comma is turned into a dot for the SQL literal, so 2,5 is written
                    ' as 2.5.
                    UpdStr &= "Gewicht1 = " & NIND(dtBearbeiten.Rows(i)("Gewicht1")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Gewicht2 = " & NIND(dtBearbeiten.Rows(i)("Gewicht2")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Gewicht3 = " & NIND(dtBearbeiten.Rows(i)("Gewicht3")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Gewicht4 = " & NIND(dtBearbeiten.Rows(i)("Gewicht4")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Gewicht5 = " & NIND(dtBearbeiten.Rows(i)("Gewicht5")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Gewicht6 = " & NIND(dtBearbeiten.Rows(i)("Gewicht6")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Gewicht7 = " & NIND(dtBearbeiten.Rows(i)("Gewicht7")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Gewicht8 = " & NIND(dtBearbeiten.Rows(i)("Gewicht8")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Gewicht9 = " & NIND(dtBearbeiten.Rows(i)("Gewicht9")).ToString.Replace(",", ".") & ", "
                    UpdStr &= "Kommentar = '" & Replace(NINS(dtBearbeiten.Rows(i)("Kommentar")), "'", "''") & "', "
                    UpdStr &= "Versandkosten = " & NIND(dtBearbeiten.Rows(i)("Versandkosten")).ToString.Replace(",", ".") & " "
                    UpdStr &= " WHERE Lieferschein = '" & Replace(NINS((dtBearbeiten.Rows(i)("AuftragsNr"))), "'", "''") & "'"

                    ReturnS = ""
                    If UseWWSSQL Then
                        ' The writer puts any error text into ReturnS, which is cleared before
                        ' each row so messages are not counted twice.
                        SQLDB_WriteToDB(sc, UpdStr, ReturnS)
                    Else
                        OLEDB_WriteToDB(mc, UpdStr, ReturnS)
                    End If
                    If ReturnS.Length > 0 Then
                        ErrS &= ReturnS & vbNewLine
                    End If
                Catch ex2 As Exception
                    ' A failing row is reported, counted as an error and skipped, and the
                    ' remaining rows are still written.
                    ErrS &= ex2.Message & vbNewLine
                    MessageBox.Show("Unerwarteter Fehler beim Speichern von Datensatz " & i & vbNewLine & "Fehlermeldung: " & ex2.ToString)
                End Try
                ' The bar shows the share of rows done: with 4 rows it goes 25, 50, 75, 100. An
                ' empty table skips the loop, so no division by zero happens.
                pbarF.EditValue = NINI(100 / dtBearbeiten.Rows.Count * (i + 1))
                Application.DoEvents()
            Next
            If ErrS.Length > 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Runs on every path, resetting the bar and the status label even after an error.
            pbarF.EditValue = 0
            lblStatus.Text = "Warte..."
        End Try
    End Function

    Private Sub bbiAdminModus_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAdminModus.ItemClick
        Try
            Dim myF As New frmGCEingabe
            ' Only an OK from the dialog sets OverrideLimitation and refetches the data; this
            ' handler never clears the flag.
            If myF.ShowDialog = DialogResult.OK Then
                OverrideLimitation = True
                DatenAbrufen()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bbiInfo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiInfo.ItemClick
        Try
            Dim myF As New frmInfo
            myF.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bbiDruckAlle_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDruckAlle.ItemClick
        Try
            Drucken(False)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bbiDruckErledigt_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDruckErledigt.ItemClick
        Try
            Drucken(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the print preview of the grid's rows with its visible columns: all rows, or with
    ''' nurErledigte only the finished ones (Status 2). The grid's own filter is back afterwards.
    ''' </summary>
    Private Sub Drucken(ByVal nurErledigte As Boolean)
        Dim filter As String = gvLieferscheine.ActiveFilterString
        Try
            ' An empty filter string shows all rows in the preview.
            gvLieferscheine.ActiveFilterString = IIf(nurErledigte, "[Status] = 2", "")
            gcLieferscheine.ShowPrintPreview()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restored in Finally so a failed preview still gives back the user's filter.
            gvLieferscheine.ActiveFilterString = filter
        End Try
    End Sub

    Private Sub bbiDruckSpaltenwahl_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDruckSpaltenwahl.ItemClick
        Try
            ' Columns unchecked here are hidden in the grid and so left out of the print.
            gvLieferscheine.ShowCustomization()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bbiKontoeinstellungen_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiKontoeinstellungen.ItemClick
        Try
            ' Abbrechen keeps the old number.
            If Inputbox.Show("DHL-Abrechnungsnummer National:", "Kontoeinstellungen", DHL_Abnr_National) = DialogResult.OK Then IniWrite("DHL", "Abrechnungsnummer_National", Inputbox.defaultvalue.Text, "")
            If Inputbox.Show("DHL-Abrechnungsnummer International:", "Kontoeinstellungen", DHL_Abnr_International) = DialogResult.OK Then IniWrite("DHL", "Abrechnungsnummer_International", Inputbox.defaultvalue.Text, "")
            If Inputbox.Show("DHL-Abrechnungsnummer Europaket:", "Kontoeinstellungen", DHL_Abnr_Europaket) = DialogResult.OK Then IniWrite("DHL", "Abrechnungsnummer_Europaket", Inputbox.defaultvalue.Text, "")
            ' Called after all three prompts, even when each was cancelled.
            EinstellungenLadenDHL()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bbiLayoutReset_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiLayoutReset.ItemClick
        Try
            ' Back to the designer's layout, kept in frmMain_Load before layoutL.xml was restored.
            LayoutDesigner.Position = 0
            gvLieferscheine.RestoreLayoutFromStream(LayoutDesigner)
            ' Deleting the saved file means the next start has no stored layout to restore.
            IO.File.Delete(Application.StartupPath & "\layoutL.xml")
        Catch ex As Exception
        End Try
    End Sub
End Class
