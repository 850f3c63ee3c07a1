' Loads delivery notes from either a SQL Server or an OLE DB source into the working table
' dtBearbeiten behind the grid gcLieferscheine, and handles the per-row choice of procedure,
' product, service and package type. DatenAbrufen fills the buffer dtLieferscheine, then copies
' only delivery-note numbers not yet in dtBearbeiten, so rows already there keep their values; the
' IsWorking flag stops overlapping fetches. The settings dialog reloads settings, tests the chosen
' back end and, on success, restarts the timer and fetches at once. Both the Verfahren editor and
' a focus change filter the product, service and package lookups by the category name that
' EA_dtVerfahren holds for the row's Verfahren ID. CheckFieldSizes must pass before DHL rows with
' status 1 go out, prompting until each address field fits its limit.
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Refreshes dtBearbeiten from the database, moving the progress bar from 10 through 20 and 30
    ''' up to 100, then back to 0 when done.
    ''' </summary>
    Private Sub DatenAbrufen()
        ' Outside the Try, so that a nested call does not run the Finally, which would end the
        ' running fetch's grid update and clear its IsWorking.
        If IsWorking Then
            Return
        End If
        Try
            lblStatus.Text = "Lade Daten..."
            pbarF.EditValue = 10
            ' Without a connection the timer is switched off, so fetching resumes only once
            ' something enables it again, such as the settings handler below; the Finally still
            ' resets the label and the progress bar.
            If Not ConnectionEstablished Then
                TimerV.Enabled = False
                Exit Sub
            End If
            pbarF.EditValue = 20
            ' The flag is set only after the connection check, so an early exit never leaves it
            ' set.
            IsWorking = True
            gcLieferscheine.BeginUpdate()
			' LieferscheinVerschickt and Formularverfolgung are matched through the WHERE clause,
			' so notes missing from either table are dropped; the two LEFT JOINs only add the
			' contact's e-mail and leave it NULL when there is none; ISNULL turns a missing
			' Verfahren into 1.
			Dim SQL As String = "SELECT LieferscheinVerschickt.Lieferschein, LieferscheinVerschickt.Status, LieferscheinVerschickt.Versandart, ISNULL(LieferscheinVerschickt.Verfahren,1) AS Verfahren, LieferscheinVerschickt.Produkt, LieferscheinVerschickt.Service, LieferscheinVerschickt.Kolli, LieferscheinVerschickt.Beipack, LieferscheinVerschickt.Anzahl, LieferscheinVerschickt.Gewicht1, LieferscheinVerschickt.Gewicht2, LieferscheinVerschickt.Gewicht3, LieferscheinVerschickt.Gewicht4, LieferscheinVerschickt.Gewicht5, LieferscheinVerschickt.Gewicht6, LieferscheinVerschickt.Gewicht7, LieferscheinVerschickt.Gewicht8, LieferscheinVerschickt.Gewicht9, LieferscheinVerschickt.Versandkosten, Formularverfolgung.Lieferschein_Kunden_Nr, Formularverfolgung.Lieferschein_Name1, Formularverfolgung.Lieferschein_Name2, Formularverfolgung.Lieferschein_AP, Formularverfolgung.Lieferschein_Straße, Formularverfolgung.Lieferschein_PLZ, Formularverfolgung.Lieferschein_Ort, Formularverfolgung.Lieferschein_Land, Formularverfolgung.Lieferschein_Datum, Formularverfolgung.Lieferschein_Betreff, Formularverfolgung.Lieferscheinnummer, LieferscheinVerschickt.Kommentar, Ansprechpartner.EMail " &
								"FROM LieferscheinVerschickt, FormularVerfolgung LEFT JOIN Formular_Zusatz1 ON Formular_Zusatz1.Nummer = Formularverfolgung.Lieferschein AND Formular_Art = 'Lieferschein' LEFT JOIN Ansprechpartner ON Ansprechpartner.Kundennummer = FormularVerfolgung.Lieferschein_Kunden_Nr AND Ansprechpartner.ID = Formular_Zusatz1.Ansprechpartner_ID " &
								"WHERE LieferscheinVerschickt.Lieferschein = Formularverfolgung.Lieferschein "
            ' By default rows with status 2 or 99 are left out; OverrideLimitation brings them
            ' back.
            If Not OverrideLimitation Then
                SQL = SQL & "AND NOT LieferscheinVerschickt.Status IN(2,99) "
            End If
            SQL = SQL & " ORDER BY Formularverfolgung.Lieferscheinnummer"
            pbarF.EditValue = 30
            ' UseWWSSQL picks the SQL Server reader on sc; otherwise the OLE DB reader on mc is
            ' used, and both fill the same dtLieferscheine.
            If UseWWSSQL Then
                SQLDB_ReadToDT(sc, dtLieferscheine, SQL)
            Else
                OLEDB_ReadToDT(mc, dtLieferscheine, SQL)
            End If
            For i As Integer = 0 To dtLieferscheine.Rows.Count - 1 Step 1
                Try
                    ' Only delivery-note numbers not yet in dtBearbeiten are added; rows already
                    ' there are not overwritten, and rows that no longer come back from the query
                    ' are not removed here.
                    If dtBearbeiten.Select("LsNr = '" & NINS(dtLieferscheine.Rows(i).Item("Lieferscheinnummer")) & "'").Length = 0 Then
                        Dim dtNR As DataRow = dtBearbeiten.NewRow()
                        dtNR.Item("AuftragsNr") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein"))
                        dtNR.Item("LsNr") = NINS(dtLieferscheine.Rows(i).Item("Lieferscheinnummer"))
                        dtNR.Item("LsDatum") = NINT(dtLieferscheine.Rows(i).Item("Lieferschein_Datum"))
                        dtNR.Item("KdName") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_Name1"))
						dtNR.Item("KdName2") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_Name2"))
                        dtNR.Item("KdNr") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_Kunden_Nr"))
                        dtNR.Item("Status") = NINI(dtLieferscheine.Rows(i).Item("Status"))
                        ' An empty shipping method defaults to DHL.
                        If NINS(dtLieferscheine.Rows(i).Item("Versandart")) = "" Then
                            dtNR.Item("Versandart") = "DHL"
                        Else
							dtNR.Item("Versandart") = NINS(dtLieferscheine.Rows(i).Item("Versandart"))
						End If
						' Covers a stored 0, which ISNULL in the query does not catch, so every
						' new row starts with Verfahren 1 or higher.
						dtNR.Item("Verfahren") = IIf(NINI(dtLieferscheine.Rows(i).Item("Verfahren")) = 0, 1, NINI(dtLieferscheine.Rows(i).Item("Verfahren")))
						dtNR.Item("Produkt") = NINI(dtLieferscheine.Rows(i).Item("Produkt"))
                        dtNR.Item("Service") = NINI(dtLieferscheine.Rows(i).Item("Service"))
                        dtNR.Item("Kolli") = NINI(dtLieferscheine.Rows(i).Item("Kolli"))
                        dtNR.Item("Beipack") = NINS(dtLieferscheine.Rows(i).Item("Beipack"))
                        dtNR.Item("Anzahl") = NINI(dtLieferscheine.Rows(i).Item("Anzahl"))
                        dtNR.Item("Gewicht1") = NIND(dtLieferscheine.Rows(i).Item("Gewicht1"))
                        dtNR.Item("Gewicht2") = NIND(dtLieferscheine.Rows(i).Item("Gewicht2"))
                        dtNR.Item("Gewicht3") = NIND(dtLieferscheine.Rows(i).Item("Gewicht3"))
                        dtNR.Item("Gewicht4") = NIND(dtLieferscheine.Rows(i).Item("Gewicht4"))
                        dtNR.Item("Gewicht5") = NIND(dtLieferscheine.Rows(i).Item("Gewicht5"))
                        dtNR.Item("Gewicht6") = NIND(dtLieferscheine.Rows(i).Item("Gewicht6"))
                        dtNR.Item("Gewicht7") = NIND(dtLieferscheine.Rows(i).Item("Gewicht7"))
                        dtNR.Item("Gewicht8") = NIND(dtLieferscheine.Rows(i).Item("Gewicht8"))
                        dtNR.Item("Gewicht9") = NIND(dtLieferscheine.Rows(i).Item("Gewicht9"))
                        dtNR.Item("Ansprechpartner") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_AP"))
                        dtNR.Item("Strasse") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_Straße"))
                        dtNR.Item("PLZ") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_PLZ"))
                        dtNR.Item("Ort") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_Ort"))
                        dtNR.Item("Land") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_Land"))
                        dtNR.Item("Betreff") = NINS(dtLieferscheine.Rows(i).Item("Lieferschein_Betreff"))
                        dtNR.Item("Kommentar") = NINS(dtLieferscheine.Rows(i).Item("Kommentar"))
                        dtNR.Item("EMail") = NINS(dtLieferscheine.Rows(i).Item("EMail"))
                        dtNR.Item("Versandkosten") = NIND(dtLieferscheine.Rows(i).Item("Versandkosten"))
                        dtBearbeiten.Rows.Add(dtNR)
                    End If
                    ' Spreads the loop over progress 30 to 99: with 3 rows, 69 / 3 = 23 per row
                    ' gives 53, 76 and 99. A failing row is swallowed by the inner Catch, so the
                    ' loop goes on with the next one.
                    pbarF.EditValue = 30 + NINI(69 / dtLieferscheine.Rows.Count * (i + 1))
                Catch ex As Exception

                End Try
                ' Keeps the form responsive during long loads; an event that reaches DatenAbrufen
                ' meanwhile is stopped by the IsWorking check.
                Application.DoEvents()
            Next
            pbarF.EditValue = 100
            IsWorking = False
        Catch ex As Exception

        Finally
            ' Runs on success and on error alike, so the grid update is always ended and the
            ' status reset.
            gcLieferscheine.EndUpdate()
            pbarF.EditValue = 0
            lblStatus.Text = "Warte..."
            IsWorking = False
        End Try

    End Sub

    ''' <summary>
    ''' Opens the SQL settings modally and, once it closes, reloads settings and releases
    ''' connections before testing the selected back end; if the test fails a message is shown and
    ''' the timer stays as it was.
    ''' </summary>
    Private Sub bbiEinstellungenSQL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEinstellungenSQL.ItemClick
        Try
            Dim frmEinst As New frmEinstellungenSQL
            frmEinst.ShowDialog()
            EinstellungenLaden()
            VerbindungenFreigeben()
            If UseWWSSQL Then
                If Not SQLDBConnectionPrüfung() Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Es konnte keine WWS-SQL-DB-Verbindung hergestellt werden. Bitte prüfen Sie Ihre Einstellungen", "Keine Verbindung", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                If Not ACCDBConnectionPrüfung() Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Es konnte keine WWS-Access-DB-Verbindung hergestellt werden. Bitte prüfen Sie Ihre Einstellungen", "Keine Verbindung", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            ' Only reached after a successful test, so polling and the immediate fetch run on a
            ' working connection.
            TimerV.Enabled = True
            DatenAbrufen()
        Catch ex As Exception

        End Try
    End Sub

	''' <summary>
	''' Runs while the Verfahren lookup changes; the new procedure is written into the focused row
	''' at once.
	''' </summary>
	Private Sub repGLUEVerfahren_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles repGLUEVerfahren.EditValueChanging
		Try
			If Not e.NewValue = e.OldValue Then
				gvLieferscheine.SetFocusedRowCellValue("Verfahren", e.NewValue)
				' The product, service and package values belong to the old procedure's category,
				' so they are reset to -1 before the lookups are filtered to the new category.
				gvLieferscheine.SetFocusedRowCellValue("Produkt", -1)
				gvLieferscheine.SetFocusedRowCellValue("Service", -1)
				gvLieferscheine.SetFocusedRowCellValue("Kolli", -1)

				' Looks up the procedure name by ID; if EA_dtVerfahren has no row with that ID,
				' indexing (0) throws, the Catch swallows it, and the filters and the case below
				' are skipped.
				repGLUEProdukt.View.ActiveFilterString = "[Kategorie] = '" & EA_dtVerfahren.Select("ID = " & e.NewValue)(0).Item("Verfahren") & "'"
				repGLUEService.View.ActiveFilterString = "[Kategorie] = '" & EA_dtVerfahren.Select("ID = " & e.NewValue)(0).Item("Verfahren") & "'"
				repGLUEKolli.View.ActiveFilterString = "[Kategorie] = '" & EA_dtVerfahren.Select("ID = " & e.NewValue)(0).Item("Verfahren") & "'"

				' Only IDs 1, 53 and 54 change the detail setting and the master row state; 53 is
				' the one case that expands the detail row, and 54 also presets service 5413. Any
				' other ID leaves the detail untouched.
				Select Case e.NewValue
                    Case 1 ' DHL 
						SetRowDTBearbeitenDetail(gvLieferscheine.GetFocusedRowCellValue("LsNr"), 0)
						gvLieferscheine.CollapseMasterRow(gvLieferscheine.FocusedRowHandle)
					Case 53
						SetRowDTBearbeitenDetail(gvLieferscheine.GetFocusedRowCellValue("LsNr"), 6)
						gvLieferscheine.ExpandMasterRow(gvLieferscheine.FocusedRowHandle)
					Case 54
						gvLieferscheine.SetFocusedRowCellValue("Service", 5413)
						SetRowDTBearbeitenDetail(gvLieferscheine.GetFocusedRowCellValue("LsNr"), 1)
						gvLieferscheine.CollapseMasterRow(gvLieferscheine.FocusedRowHandle)
				End Select
			End If
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Applies the newly focused row's procedure to the three lookup filters, so each row's
	''' dropdowns list only entries of its own category.
	''' </summary>
	Private Sub gvLieferscheine_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvLieferscheine.FocusedRowChanged
		Try
			If Not e.FocusedRowHandle = e.PrevFocusedRowHandle Then
				' Negative handles are skipped because they do not denote data rows.
				If e.FocusedRowHandle >= 0 Then
					repGLUEProdukt.View.ActiveFilterEnabled = False
					repGLUEProdukt.View.ActiveFilterEnabled = True
					repGLUEProdukt.View.ActiveFilterString = "[Kategorie] = '" & EA_dtVerfahren.Select("ID = " & gvLieferscheine.GetFocusedRowCellValue("Verfahren"))(0).Item("Verfahren") & "'"

					repGLUEService.View.ActiveFilterEnabled = False
					repGLUEService.View.ActiveFilterEnabled = True
					repGLUEService.View.ActiveFilterString = "[Kategorie] = '" & EA_dtVerfahren.Select("ID = " & gvLieferscheine.GetFocusedRowCellValue("Verfahren"))(0).Item("Verfahren") & "'"

					repGLUEKolli.View.ActiveFilterEnabled = False
					repGLUEKolli.View.ActiveFilterEnabled = True
					repGLUEKolli.View.ActiveFilterString = "[Kategorie] = '" & EA_dtVerfahren.Select("ID = " & gvLieferscheine.GetFocusedRowCellValue("Verfahren"))(0).Item("Verfahren") & "'"
				End If
			End If
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Returns True only when every DHL row with status 1 fits the field limits: names 40, PLZ 10,
	''' Ort 40, street 30. Cancelling any prompt or any exception gives False.
	''' </summary>
	Private Function CheckFieldSizes() As Boolean
        Try
            Dim dhlRows As DataRow()
            dhlRows = dtBearbeiten.Select("Status = 1 AND Versandart = 'DHL'")
            If dhlRows.Length > 0 Then
                Dim i As Integer
                For i = 0 To dhlRows.Length - 1
                    If NINS(dhlRows(i).Item("KdName")).Length > 40 Then
                        If Inputbox.Show("Kunden-Name zu lang (max.40). Neuen Namen eingeben!", "Feld zu lang", NINS(dhlRows(i).Item("KdName"))) = DialogResult.OK Then
                            dhlRows(i).Item("KdName") = NINS(Inputbox.defaultvalue.Text)
                        Else
                            Return False
                        End If
                        ' Undoing the step that Continue For adds checks the same row again from
                        ' the first field, so an edited value is validated too. For example, a
                        ' 45-character Ort replaced by 42 characters prompts again; once 38
                        ' characters are entered, the check moves on to the street.
                        i -= 1
                        Continue For
                    End If
                    If NINS(dhlRows(i).Item("KdName2")).Length > 40 Then
                        If Inputbox.Show("Kunden-Name2 zu lang (max.40). Neuen Namen eingeben!", "Feld zu lang", NINS(dhlRows(i).Item("KdName2"))) = DialogResult.OK Then
                            dhlRows(i).Item("KdName2") = NINS(Inputbox.defaultvalue.Text)
                        Else
                            Return False
                        End If
                        i -= 1
                        Continue For
                    End If
                    If NINS(dhlRows(i).Item("PLZ")).Length > 10 Then
                        If Inputbox.Show("PLZ zu lang (max.10). Neue PLZ eingeben!", "Feld zu lang", NINS(dhlRows(i).Item("PLZ"))) = DialogResult.OK Then
                            dhlRows(i).Item("PLZ") = NINS(Inputbox.defaultvalue.Text)
                        Else
                            Return False
                        End If
                        i -= 1
                        Continue For
                    End If
                    If NINS(dhlRows(i).Item("Ort")).Length > 40 Then
                        If Inputbox.Show("Ort zu lang (max.40). Neuen Ortsnamen eingeben!", "Feld zu lang", NINS(dhlRows(i).Item("Ort"))) = DialogResult.OK Then
                            dhlRows(i).Item("Ort") = NINS(Inputbox.defaultvalue.Text)
                        Else
                            Return False
                        End If
                        i -= 1
                        Continue For
                    End If
                    If NINS(dhlRows(i).Item("Strasse")).Length > 30 Then
                        If Inputbox.Show("Straße zu lang (max.30). Neuen Straßennamen eingeben!", "Feld zu lang", NINS(dhlRows(i).Item("Strasse"))) = DialogResult.OK Then
                            dhlRows(i).Item("Strasse") = NINS(Inputbox.defaultvalue.Text)
                        Else
                            Return False
                        End If
                        i -= 1
                        Continue For
                    End If
                Next
            Else
                ' No matching rows means there is nothing to check.
                Return True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hands the position transfer straight to TransferPosCSVoMDB.
    ''' </summary>
    Private Sub btnTransferPos_Click(sender As Object, e As EventArgs) Handles btnTransferPos.Click
        TransferPosCSVoMDB()
    End Sub

End Class
