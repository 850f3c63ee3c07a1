' Copies a template Access database, fills its polling table with the approved DHL rows of
' dtBearbeiten, writes a pipe-separated CSV of the written rows and moves the filled copy to
' MDB_Path. TransferPosMDB drives the run through the shared connection ic, which
' EA_OLEDBConnectionPrüfung is called to check before each use. The LsNr of each written row goes
' into lstRefNr, and TransferPosCSV reads exactly those rows back through ic, so it must run
' before ic is closed. Row Status moves from 1 to 2 once a write succeeds, and from 2 to 3 when
' the user declines to wait for the target file. SqlText escapes every text value placed inside a
' quoted SQL literal.
Imports System.IO
Imports DevExpress.XtraEditors

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Doubles each single quote so the value can sit between '...' in a Jet SQL literal, e.g.
    ''' O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Writes each approved row into a fresh copy of the template database, exports a CSV, then
    ''' moves the copy to MDB_Path. Any exception ends the run with its message, and Finally always
    ''' closes the temporary database and removes its file.
    ''' </summary>
    Private Sub TransferPosMDB()
        Try
            ' Both flags are reset in Finally, which also runs for the Exit Sub paths below.
            IsWorking = True
            Me.Cursor = Cursors.WaitCursor


            Dim dtExists As New DataTable
            Dim sqlQuery As String = ""

            Dim sqlQueryResult As String = ""
            Dim fileErrorCount As Integer = 0

            ' Int16 holds the package count, so an Anzahl above 32767 throws an OverflowException
            ' here and the outer Catch ends the run.
            Dim curPkg As Int16 = 0

            Dim EiStr As String = ""
            Dim ExtraStr As String = ""

            Dim lstRefNr As New List(Of String)

            ' An Exit Sub here still runs Finally, so a leftover easylogTMP.mdb from an earlier
            ' run is deleted too.
            If CheckFieldSizes() = False Then Exit Sub

            ' Finally rebuilds this same path to delete the file, so both must stay equal.
            Dim tmpFileName As String = Application.StartupPath & "\easylogTMP.mdb"
            'Lokale Kopie aus Vorlage erstellen
            If File.Exists(tmpFileName) = True Then
                Try
                    File.Delete(tmpFileName)
                Catch ex As Exception

                End Try
            End If
            Try
                File.Copy(Application.StartupPath & "\easylogVorlage.mdb", tmpFileName)
            Catch ex As Exception
                XtraMessageBox.Show("Fehler beim Kopieren der Datei. Zugriffsrechte prüfen!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' A temporary file that could not be deleted above is still there, with the old data.
                Exit Sub
            End Try      ' Kopiert die Datei

            ' A copy that raised no error but left no file stops the run here.
            If File.Exists(tmpFileName) = False Then
                XtraMessageBox.Show("Zieldatenbank wurde nicht gefunden. Daten können nicht gespeichert werden." & vbNewLine & "Bitte prüfen Sie, ob ein Zugriff auf die Datei easylogTMP.mdb im Programmordner möglich ist und versuchen Sie es erneut.", "Zugriffsproblem", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' A failed check only warns; the loop still runs, and writes that then fail are
            ' counted in fileErrorCount.
            If Not EA_OLEDBConnectionPrüfung() Then
                XtraMessageBox.Show("Problem beim Verbinden zur temporären MDB. Dateizugriff prüfen", "Problem", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Every row is visited for the progress bar, but only rows passing the check below are
            ' written.
            For i = 0 To dtBearbeiten.Rows.Count - 1

                ' Written only when Status is 1, Versandart is exactly "DHL" and Verfahren is not
                ' empty; And evaluates all three parts.
                If NINI(dtBearbeiten.Rows(i)("Status")) = 1 And NINS(dtBearbeiten.Rows(i)("Versandart")) = "DHL" And NINS(dtBearbeiten.Rows(i)("Verfahren")).Length > 0 Then

                    EiStr = ""

                    Dim curPacketCode As Integer = NINI(dtBearbeiten.Rows(i)("Produkt"))
                    sqlQuery = "DELETE FROM polling WHERE POOL_REFNR='" & SqlText(NINS(dtBearbeiten.Rows(i)("LsNr"))) & "'"
                    curPkg = NINI(dtBearbeiten.Rows(i)("Anzahl"))
                    ' Alle Pakete durchlaufen
                    For j As Int16 = 1 To curPkg
                        ' These product codes get ";1;1;1" appended to the weight, e.g. Gewicht1
                        ' "2,5" becomes "2,5;1;1;1"; any other product stores the weight alone. A
                        ' missing column GewichtN for j up to Anzahl throws and ends the run.
                        If curPacketCode = 7202 Or curPacketCode = 7203 Or curPacketCode = 7204 Or curPacketCode = 7225 Then
                            EiStr = NINS(dtBearbeiten.Rows(i)("Gewicht" & j)) & ";1;1;1"
                        Else
                            EiStr = NINS(dtBearbeiten.Rows(i)("Gewicht" & j))
                        End If

                        ExtraStr = NINS(dtBearbeiten.Rows(i)("Service"))
                        ' A Service value that NINI turns into zero or less is stored as an empty
                        ' string, which the CSV step matches to no extra.
                        If NINI(ExtraStr) <= 0 Then ExtraStr = ""

                        ' With several packages each one gets its own polling row with the same
                        ' POOL_REFNR and POOL_ANZAHL_SENDUNGEN 1, inserted without an existence
                        ' check. A single package is instead merged into an existing row for that
                        ' LsNr.
                        If curPkg > 1 Then
                            ' Values follow the column list position by position; Produkt goes in
                            ' unquoted as a number, all text goes through SqlText.
                            sqlQuery = "INSERT INTO polling(POOL_REFNR, POOL_V_ABS_REFNR, POOL_V_ABS_BEMERKUNG, POOL_V_MAND_REFNR, POOL_V_VERFAHREN, POOL_V_TEILNAHME, POOL_V_KSTSTELLE_KUERZEL, POOL_V_PRODUKT_CN, POOL_V_EXTRASLST, POOL_V_NN_WAEHRUNG, POOL_WERT_WAEHRUNG_ID, POOL_EMPF_REFNR, POOL_EMPF_NAME1, POOL_EMPF_NAME2, POOL_EMPF_NAME3, POOL_EMPF_PLZ, POOL_EMPF_ORT, POOL_EMPF_ORTTEIL, POOL_EMPF_STRASSE, POOL_EMPF_HAUSNR, POOL_EMPF_TEL, POOL_EMPF_FAX, POOL_EMPF_NACHNAME, POOL_EMPF_VORNAME, POOL_EMPF_LANDCODE, POOL_EMPF_ZOLLBEZIRK, POOL_GEWICHT, POOL_ANZAHL_SENDUNGEN) VALUES('" & SqlText(NINS(dtBearbeiten.Rows(i)("LsNr"))) & "', 'TEST', '', '0', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Verfahren"))) & "', '01', '', " & NINI(dtBearbeiten.Rows(i)("Produkt")) & ", '" & SqlText(ExtraStr) & "', 'EUR', 'EUR', '" & SqlText(NINS(dtBearbeiten.Rows(i)("KdNr"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("KdName"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("KdName2"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Ansprechpartner"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("PLZ"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Ort"))) & "', '', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Strasse"))) & "', '', '', '', '', '', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Land"))) & "', '', '" & SqlText(EiStr) & "', 1)"
                            If OLEDB_WriteToDB(ic, sqlQuery, sqlQueryResult) = False Then
                                fileErrorCount += 1
                            Else
                                ' The list keeps each LsNr once even though a multi-package row is
                                ' written several times. Status becomes 2 after any successful
                                ' write, so a later failed package of the same row shows only in
                                ' fileErrorCount.
                                If lstRefNr.Contains(NINS(dtBearbeiten.Rows(i)("LsNr"))) = False Then lstRefNr.Add(NINS(dtBearbeiten.Rows(i)("LsNr")))
                                dtBearbeiten.Rows(i)("Status") = 2
                            End If

                        Else
                            ' Looks for a row already holding this LsNr, so a single-package row
                            ' is updated rather than added twice.
                            sqlQuery = "SELECT POOL_REFNR FROM polling WHERE POOL_REFNR='" & SqlText(NINS(dtBearbeiten.Rows(i)("LsNr"))) & "'"
                            OLEDB_ReadToDT(ic, dtExists, sqlQuery)
                            If dtExists.Rows.Count > 0 Then
                                sqlQuery = "UPDATE polling SET " &
                                                  "POOL_REFNR='" & SqlText(NINS(dtBearbeiten.Rows(i)("LsNr"))) & "', " &
                                                  "POOL_V_ABS_REFNR='" & "TEST" & "', " &
                                                  "POOL_V_ABS_BEMERKUNG='" & "" & "', " &
                                                  "POOL_V_MAND_REFNR='" & "0" & "', " &
                                                  "POOL_V_VERFAHREN='" & SqlText(NINS(dtBearbeiten.Rows(i)("Verfahren"))) & "', " &
                                                  "POOL_V_TEILNAHME='" & "01" & "', " &
                                                  "POOL_V_KSTSTELLE_KUERZEL='" & "" & "', " &
                                                  "POOL_V_PRODUKT_CN=" & NINS(dtBearbeiten.Rows(i)("Produkt")) & ", " &
                                                  "POOL_V_EXTRASLST='" & SqlText(ExtraStr) & "', " &
                                                  "POOL_V_NN_WAEHRUNG='" & "EUR" & "', " &
                                                  "POOL_WERT_WAEHRUNG_ID='" & "EUR" & "', " &
                                                  "POOL_EMPF_REFNR='" & SqlText(NINS(dtBearbeiten.Rows(i)("KdNr"))) & "', " &
                                                  "POOL_EMPF_NAME1='" & SqlText(NINS(dtBearbeiten.Rows(i)("KdName"))) & "', " &
                                                  "POOL_EMPF_NAME2='" & SqlText(NINS(dtBearbeiten.Rows(i)("KdName2"))) & "', " &
                                                  "POOL_EMPF_NAME3='" & SqlText(NINS(dtBearbeiten.Rows(i)("Ansprechpartner"))) & "', " &
                                                  "POOL_EMPF_PLZ='" & SqlText(NINS(dtBearbeiten.Rows(i)("PLZ"))) & "', " &
                                                  "POOL_EMPF_ORT='" & SqlText(NINS(dtBearbeiten.Rows(i)("Ort"))) & "', " &
                                                  "POOL_EMPF_ORTTEIL='" & "" & "', " &
                                                  "POOL_EMPF_STRASSE='" & SqlText(NINS(dtBearbeiten.Rows(i)("Strasse"))) & "', " &
                                                  "POOL_EMPF_HAUSNR='" & "" & "', " &
                                                  "POOL_EMPF_TEL='" & "" & "', " &
                                                  "POOL_EMPF_FAX='" & "" & "', " &
                                                  "POOL_EMPF_NACHNAME='" & "" & "', " &
                                                  "POOL_EMPF_VORNAME='" & "" & "', " &
                                                  "POOL_EMPF_LANDCODE='" & SqlText(NINS(dtBearbeiten.Rows(i)("Land"))) & "', " &
                                                  "POOL_EMPF_ZOLLBEZIRK='" & "" & "', " &
                                                  "POOL_GEWICHT='" & SqlText(EiStr) & "', " &
                                                  "POOL_ANZAHL_SENDUNGEN=1" &
                                               " WHERE POOL_REFNR='" & SqlText(NINS(dtBearbeiten.Rows(i)("LsNr"))) & "'"
                                If OLEDB_WriteToDB(ic, sqlQuery, sqlQueryResult) = False Then
                                    fileErrorCount += 1
                                Else
                                    If lstRefNr.Contains(NINS(dtBearbeiten.Rows(i)("LsNr"))) = False Then lstRefNr.Add(NINS(dtBearbeiten.Rows(i)("LsNr")))
                                    dtBearbeiten.Rows(i)("Status") = 2
                                End If
                            Else
                                ' Reached only with exactly one package, so POOL_ANZAHL_SENDUNGEN
                                ' takes the row's Anzahl unquoted.
                                sqlQuery = "INSERT INTO polling(POOL_REFNR, POOL_V_ABS_REFNR, POOL_V_ABS_BEMERKUNG, POOL_V_MAND_REFNR, POOL_V_VERFAHREN, POOL_V_TEILNAHME, POOL_V_KSTSTELLE_KUERZEL, POOL_V_PRODUKT_CN, POOL_V_EXTRASLST, POOL_V_NN_WAEHRUNG, POOL_WERT_WAEHRUNG_ID, POOL_EMPF_REFNR, POOL_EMPF_NAME1, POOL_EMPF_NAME2, POOL_EMPF_NAME3, POOL_EMPF_PLZ, POOL_EMPF_ORT, POOL_EMPF_ORTTEIL, POOL_EMPF_STRASSE, POOL_EMPF_HAUSNR, POOL_EMPF_TEL, POOL_EMPF_FAX, POOL_EMPF_NACHNAME, POOL_EMPF_VORNAME, POOL_EMPF_LANDCODE, POOL_EMPF_ZOLLBEZIRK, POOL_GEWICHT, POOL_ANZAHL_SENDUNGEN) VALUES('" & SqlText(NINS(dtBearbeiten.Rows(i)("LsNr"))) & "', 'TEST', '', '0', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Verfahren"))) & "', '01', '', " & NINI(dtBearbeiten.Rows(i)("Produkt")) & ", '" & SqlText(ExtraStr) & "', 'EUR', 'EUR', '" & SqlText(NINS(dtBearbeiten.Rows(i)("KdNr"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("KdName"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("KdName2"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Ansprechpartner"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("PLZ"))) & "', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Ort"))) & "', '', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Strasse"))) & "', '', '', '', '', '', '" & SqlText(NINS(dtBearbeiten.Rows(i)("Land"))) & "', '', '" & SqlText(EiStr) & "', " & NINS(dtBearbeiten.Rows(i)("Anzahl")) & ")"
                                If OLEDB_WriteToDB(ic, sqlQuery, sqlQueryResult) = False Then
                                    fileErrorCount += 1
                                Else
                                    If lstRefNr.Contains(NINS(dtBearbeiten.Rows(i)("LsNr"))) = False Then lstRefNr.Add(NINS(dtBearbeiten.Rows(i)("LsNr")))
                                    dtBearbeiten.Rows(i)("Status") = 2
                                End If
                            End If
                        End If
                    Next
                End If
                ' Row 0 leaves the bar unchanged; for 4 rows, i = 1 gives 2 * 25 = 50 and the last
                ' row, i = 3, gives 100. DoEvents keeps the form repainting during the loop.
                If i > 0 Then pbarF.EditValue = CInt((i + 1) * (100 / dtBearbeiten.Rows.Count))
                Application.DoEvents()
            Next

            ' Write errors are only reported; the CSV and the move still follow.
            If fileErrorCount > 0 Then
                XtraMessageBox.Show("Beim Einfügen / Updaten der Daten in die Easylog - Access-Datenbank sind " & fileErrorCount & " Fehler aufgetreten")
            End If

            'Erst Umbennenen, wenn Abholer aktiv!
            Dim abgebrochen As Boolean = False
            ' File.Move fails if the target exists, so the loop asks again until the file is gone
            ' or the user answers No.
            While File.Exists(MDB_Path) = True And abgebrochen = False
                If XtraMessageBox.Show("Die Zieldatei existiert bereits und wartet darauf abgeholt zu werden." & vbNewLine & vbNewLine & "Erneut versuchen?", "Ziel existiert bereits", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then abgebrochen = True
            End While

            If abgebrochen = False Then
                ' The CSV must be built first because it reads the temp database through ic;
                ' closing ic afterwards releases the file so it can be moved.
                TransferPosCSV(lstRefNr)
                ic.Close()
                Try
                    ' If the move fails, the temp file stays in place and Finally deletes it,
                    ' while the rows keep Status 2.
                    File.Move(tmpFileName, MDB_Path)
                Catch ex As Exception
                    XtraMessageBox.Show("Beim Umbenennen der temp. Datei in die Zieldatei ist ein Fehler aufgetreten.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Else
                ' After a cancel the written rows get Status 3, and Finally deletes the temp
                ' database with their data.
                For Each dr As DataRow In dtBearbeiten.Rows
                    If dr("Status") = 2 Then dr("Status") = 3
                Next
            End If


        Catch ex As Exception
            ' Any exception ends the run here; Status values already set to 2 are kept.
            XtraMessageBox.Show(ex.Message, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            IsWorking = False
            ' Open after a cancel or an error, it would keep the file below from being deleted.
            If ic IsNot Nothing Then ic.Close()

            'Temporäre DB löschen, die Daten stecken ja in der Zieldateien
            If File.Exists(Application.StartupPath & "\easylogTMP.mdb") = True Then
                Try
                    File.Delete(Application.StartupPath & "\easylogTMP.mdb")
                Catch ex As Exception

                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the polling rows for the given LsNr values back from the temp database, adds two
    ''' columns and writes them as a CSV next to MDB_Path. An empty list or a read that returns no
    ''' rows writes no file.
    ''' </summary>
    Private Sub TransferPosCSV(ByVal lstRefNr As List(Of String))
        ' Any error is swallowed by the empty Catch, so a failed CSV never stops the move in
        ' TransferPosMDB.
        Try
            Dim vStr As String = ""

            Dim dtSend As New DataTable
            Dim sqlQuery As String = ""

            If lstRefNr.Count > 0 Then
                ' Each reference is escaped and quoted, e.g. {"A1", "B'2"} gives IN ('A1','B''2').
                sqlQuery = "SELECT * FROM polling WHERE POOL_REFNR IN ('" & String.Join("','", lstRefNr.Select(Function(r) SqlText(r))) & "')"

                ' The check's result is ignored; a failed read simply leaves dtSend empty.
                EA_OLEDBConnectionPrüfung()
                OLEDB_ReadToDT(ic, dtSend, sqlQuery)

                If dtSend.Rows.Count > 0 Then
                    ' Both columns are added before the header loop and after the polling columns,
                    ' so the header order matches each row's ItemArray.
                    dtSend.Columns.Add("PSkennzeichnung")
                    dtSend.Columns.Add("Abrechnungsnummer")


                    vStr = ""
                    For Each dc As DataColumn In dtSend.Columns
                        ' The first column name gets no leading pipe, so the header reads
                        ' Name1|Name2|...
                        vStr &= IIf(vStr.Length > 0, "|", "") & dc.ColumnName
                    Next

                    For Each dr As DataRow In dtSend.Rows
                        Dim pStr As String = ""
                        ' Any Verfahren other than 1, 53 or 54 leaves pStr empty and
                        ' Abrechnungsnummer DBNull, which ToString writes as an empty field.
                        Select Case dr("POOL_V_VERFAHREN")
                            Case 1
                                pStr = "V01PAK"
                                dr("Abrechnungsnummer") = "00000000000101"
                            Case 53
                                pStr = "V53WPAK"
                                dr("Abrechnungsnummer") = "00000000005301"
                            Case 54
                                pStr = "V54EPAK"
                                dr("Abrechnungsnummer") = "00000000005401"
                        End Select

                        ' The extra is appended with a dot, e.g. Verfahren 53 with extra 5311
                        ' gives "V53WPAK.V53COD"; an unmatched or empty extra leaves only the base
                        ' code.
                        Select Case NINI(dr("POOL_V_EXTRASLST"))
                            Case 113, 5306
                                pStr &= ".V00SPERR"
                            Case 114
                                pStr &= ".V01BLNN"
                            Case 119, 120
                                pStr &= ".V01TV"
                            Case 5309
                                pStr &= ".V53RS"
                            Case 5311
                                pStr &= ".V53COD"
                            Case 5313
                                pStr &= ".V53VV"
                            Case 5398, 5399
                                pStr &= ".V53TV"
                            Case 5414
                                pStr &= ".CPT"
                            Case 5498, 5499
                                pStr &= ".V54TV"
                        End Select

                        dr("PSkennzeichnung") = pStr

                        ' Each data row follows on its own line, with its fields in column order
                        ' joined by pipes.
                        vStr &= vbNewLine & String.Join("|", dr.ItemArray.Select(Function(c) c.ToString()).ToArray())
                    Next

                    ' A target named X.mdb gives X_yyyyMMdd_HHmmss.csv in the same folder; two
                    ' runs within one second write to the same name, and WriteAllText overwrites
                    ' the earlier file.
                    File.WriteAllText(Path.Combine(Path.GetDirectoryName(MDB_Path), Path.GetFileNameWithoutExtension(MDB_Path) & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".csv"), vStr)


                End If

            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
