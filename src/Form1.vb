' Finds holes in an SQLite table's integer key sequence through a chain of dropdowns, where each
' one unlocks the next. Loading a database file fills the table list, a table fills the key-column
' list, a key column fills the timestamp-column list, and a timestamp column fills the format
' list. Every selection change clears and disables the lists after it and the analyze button, so
' the button is switched on only when a format is picked. The connection string set at load is the
' shared state; each query opens its own short-lived connection with it and quotes names through
' QuoteIdentifier. Analysis walks the rows in key order, records every jump larger than one with
' the timestamps on both sides, and hands those gaps to Form2.
Imports System.Data.SQLite
Imports System.IO

Public Class Form1
    Private connectionString As String
    ''' <summary>
    ''' Lowercase name fragments used by SuggestTimestampColumns to tag likely timestamp columns.
    ''' </summary>
    Private timestampKeywords As New List(Of String) From {"date", "time", "timestamp", "sent", "received", "created", "updated", "modified"}


    Private Sub btnLoadDb_Click(sender As Object, e As EventArgs) Handles btnLoadDb.Click
        Dim fileDialog As New OpenFileDialog()
        fileDialog.Filter = "SQLite Database (*.db)|*.db"
        fileDialog.Title = "Load SQLite Database"
        If fileDialog.ShowDialog() = DialogResult.OK Then
            connectionString = $"Data Source={fileDialog.FileName};Version=3;"
            lblPath.Text = Path.GetFileName(fileDialog.FileName)

            ' The lists are emptied before loading so selections from a previously opened database
            ' cannot carry over into queries against the new file.
            cmbTables.Items.Clear()
            cmbTables.Text = String.Empty
            cmbTables.Enabled = False

            cmbColumns.Items.Clear()
            cmbColumns.Text = String.Empty
            cmbColumns.Enabled = False

            cmbTimestampColumn.Items.Clear()
            cmbTimestampColumn.Text = String.Empty
            cmbTimestampColumn.Enabled = False

            cmbTimestampFormat.Items.Clear()
            cmbTimestampFormat.Text = String.Empty
            cmbTimestampFormat.Enabled = False

            btnAnalyze.Enabled = False

            LoadDatabase(fileDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Fills the table list from sqlite_master and enables it even when no table is found; internal
    ''' tables such as sqlite_sequence are listed alongside user tables.
    ''' </summary>
    Private Sub LoadDatabase(filePath As String)
        connectionString = $"Data Source={filePath};Version=3;"
        Using connection As New SQLiteConnection(connectionString)
            connection.Open()
            Using command As New SQLiteCommand("SELECT name FROM sqlite_master WHERE type='table';", connection)
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    cmbTables.Items.Clear()
                    While reader.Read()
                        cmbTables.Items.Add(reader.GetString(0))
                    End While
                    cmbTables.Enabled = True
                End Using
            End Using
        End Using
    End Sub

    Private Sub cmbTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTables.SelectedIndexChanged
        ' Downstream lists depend on the chosen table, so they are cleared before the new table's
        ' columns are read.
        ResetComboBox(cmbColumns)
        ResetComboBox(cmbTimestampColumn)
        ResetComboBox(cmbTimestampFormat)
        btnAnalyze.Enabled = False

        Dim selectedTable As String = cmbTables.SelectedItem.ToString()

        Using connection As New SQLiteConnection(connectionString)
            connection.Open()
            Using command As New SQLiteCommand($"PRAGMA table_info({QuoteIdentifier(selectedTable)});", connection)
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    cmbColumns.Items.Clear()
                    While reader.Read()
                        Dim columnName As String = reader("name").ToString()
                        If reader("pk").ToString() = "1" Then
                            cmbColumns.Items.Add(columnName & " (suggested)")
                        Else
                            cmbColumns.Items.Add(columnName)
                        End If
                    End While
                    cmbColumns.Enabled = True
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The timestamp list is built from the table's columns, not from the key column, so picking a
    ''' different key column only resets and rebuilds the same list.
    ''' </summary>
    Private Sub cmbColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbColumns.SelectedIndexChanged
        ResetComboBox(cmbTimestampColumn)
        ResetComboBox(cmbTimestampFormat)
        btnAnalyze.Enabled = False
        Dim selectedTable As String = cmbTables.SelectedItem.ToString()

        Using connection As New SQLiteConnection(connectionString)
            connection.Open()
            Using command As New SQLiteCommand($"PRAGMA table_info({QuoteIdentifier(selectedTable)});", connection)
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    cmbTimestampColumn.Items.Clear()
                    While reader.Read()
                        Dim columnName As String = reader("name").ToString()
                        cmbTimestampColumn.Items.Add(columnName)
                    End While
                    cmbTimestampColumn.Enabled = True
                    ' Runs after the items are added, because it rewrites entries in place by
                    ' index.
                    SuggestTimestampColumns()
                End Using
            End Using
        End Using
    End Sub

    Private Sub cmbTimestampColumn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTimestampColumn.SelectedIndexChanged
        ResetComboBox(cmbTimestampFormat)
        btnAnalyze.Enabled = False

        ' The four format names are rebuilt each time so a tag from an earlier suggestion does not
        ' linger.
        cmbTimestampFormat.Items.Clear()
        cmbTimestampFormat.Items.Add("None")
        cmbTimestampFormat.Items.Add("Unix - seconds")
        cmbTimestampFormat.Items.Add("Unix - milliseconds")
        cmbTimestampFormat.Items.Add("Mac Absolute Time")

        Dim suggestedFormat As String = AnalyzeTimestampFormat()
        For i As Integer = 0 To cmbTimestampFormat.Items.Count - 1
            ' Matching uses Contains, so "None" tags the first entry and "Unix - seconds" cannot
            ' match "Unix - milliseconds"; only the first match is tagged.
            If cmbTimestampFormat.Items(i).ToString().Contains(suggestedFormat) Then
                cmbTimestampFormat.Items(i) = suggestedFormat & " (suggested)"
                Exit For
            End If
        Next

        cmbTimestampFormat.Enabled = True
    End Sub

    Private Sub cmbTimestampFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTimestampFormat.SelectedIndexChanged
        btnAnalyze.Enabled = True
    End Sub

    Private Sub btnAnalyze_Click(sender As Object, e As EventArgs) Handles btnAnalyze.Click
        progressBar.Value = 0
        progressBar.Visible = True

        Try
            Dim selectedTable As String = cmbTables.SelectedItem.ToString()
            ' Any " (suggested)" tag is stripped so the bare column name reaches the query; an
            ' empty selection makes ToString throw, which the first handler below reports.
            Dim selectedColumn As String = cmbColumns.SelectedItem.ToString().Replace(" (suggested)", "")
            Dim selectedTimestampColumn As String = cmbTimestampColumn.SelectedItem.ToString().Replace(" (suggested)", "")
            ' The format is passed on as shown, so a tagged entry keeps its suffix.
            Dim selectedTimestampFormat As String = cmbTimestampFormat.SelectedItem.ToString()

            Using connection As New SQLiteConnection(connectionString)
                connection.Open()
                ' Ascending key order makes each missing run appear between two adjacent rows.
                Using command As New SQLiteCommand($"SELECT {QuoteIdentifier(selectedColumn)}, {QuoteIdentifier(selectedTimestampColumn)} FROM {QuoteIdentifier(selectedTable)} ORDER BY {QuoteIdentifier(selectedColumn)} ASC", connection)
                    Using reader As SQLiteDataReader = command.ExecuteReader()
                        Dim previousId As Integer? = Nothing
                        Dim previousTimestamp As String = Nothing
                        Dim gaps As New List(Of Tuple(Of Integer, Integer, String, String))()

                        ' Counted on a separate connection and used only to scale the progress
                        ' bar.
                        Dim rowCount As Integer = GetRowCount(selectedTable)
                        Dim currentRow As Integer = 0

                        Dim foundInvalidTimestamp As Boolean = False ' Flag to track if any invalid timestamps are found

                        While reader.Read()
                            ' The key column must be readable as a 32-bit integer; otherwise the
                            ' general handler shows the error.
                            Dim currentId As Integer = reader.GetInt32(0)
                            Dim currentTimestamp As String

                            ' Integer timestamps are turned into text so every gap stores one
                            ' string type, and a NULL becomes empty text. Any other reported type
                            ' aborts the whole analysis through the general handler.
                            If reader.IsDBNull(1) Then
                                currentTimestamp = String.Empty
                            ElseIf reader.GetFieldType(1) Is GetType(String) Then
                                currentTimestamp = reader.GetString(1)
                            ElseIf reader.GetFieldType(1) Is GetType(Long) OrElse reader.GetFieldType(1) Is GetType(Integer) Then
                                currentTimestamp = reader.GetInt64(1).ToString()
                            Else
                                Throw New Exception($"Unexpected data type for timestamp: {reader.GetFieldType(1)}")
                            End If

                            If previousId.HasValue Then
                                ' Example: keys 3, 4, 8 give one gap, (4, 8, timestamp of 4,
                                ' timestamp of 8), standing for the missing 5 to 7. A duplicate
                                ' key gives a difference of 0 and is not recorded.
                                If currentId - previousId > 1 Then
                                    gaps.Add(Tuple.Create(previousId.Value, currentId, previousTimestamp, currentTimestamp))
                                End If
                            End If

                            ' Check if the timestamp is invalid (null, zero, etc.); date text is
                            ' not a number and is not checked.
                            If IsDBNull(reader(1)) OrElse (IsNumeric(reader(1)) AndAlso Convert.ToDouble(reader(1)) <= 0) Then
                                foundInvalidTimestamp = True ' Set the flag if any invalid timestamp is found
                            End If

                            previousId = currentId
                            previousTimestamp = currentTimestamp

                            currentRow += 1
                            ' Example: with 250 rows, the 50th row sets the bar to 20.
                            progressBar.Value = CInt(currentRow / rowCount * 100)
                        End While

                        ' Display a warning if any invalid timestamps were found
                        If foundInvalidTimestamp Then
                            MessageBox.Show("Warning: Invalid timestamp values (null, 0, etc.) were found. This might affect the accuracy of the analysis.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                        If gaps.Count = 0 Then
                            MessageBox.Show("No primary key gaps were found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' Only the file name of the data source is passed, not its folder.
                            Dim dbName As String = Path.GetFileName(New SQLiteConnectionStringBuilder(connectionString).DataSource)
                            Dim form2 As New Form2(gaps, selectedTimestampFormat, dbName)
                            form2.ShowDialog()
                        End If
                    End Using
                End Using
            End Using
        Catch ex As NullReferenceException
            ' Raised when a dropdown has no selection and SelectedItem is Nothing.
            MessageBox.Show("An error occurred. Please make sure all fields are selected correctly.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Both handlers swallow their exception, so the bar is hidden after success and after
        ' failure alike.
        progressBar.Visible = False
    End Sub


    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        System.Diagnostics.Process.Start("https://www.gapfinder-vendor.example")
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        System.Diagnostics.Process.Start("https://www.gapfinder-vendor.example/database-analysis/sqlite-primary-key-gap-finder/")
    End Sub

    ''' <summary>
    ''' Chooses a format by averaging the timestamp column and judging the size of that average; it
    ''' returns "None" when the column is not found, has an unsupported declared type, or averages
    ''' to NULL.
    ''' </summary>
    Private Function AnalyzeTimestampFormat() As String
        Dim selectedTable As String = cmbTables.SelectedItem.ToString()
        Dim selectedTimestampColumn As String = cmbTimestampColumn.SelectedItem.ToString().Replace(" (suggested)", "")

        Using connection As New SQLiteConnection(connectionString)
            connection.Open()

            Using command As New SQLiteCommand($"PRAGMA table_info({QuoteIdentifier(selectedTable)});", connection)
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    While reader.Read()
                        ' Case is ignored because SuggestTimestampColumns lowercases tagged names.
                        If reader("name").ToString().Equals(selectedTimestampColumn, StringComparison.OrdinalIgnoreCase) Then
                            Dim columnType As String = reader("type").ToString().ToUpper()
                            ' The declared type is matched by substring, so "INTEGER" and "REAL"
                            ' must appear in it; a type such as "DATETIME", "INT" or an empty type
                            ' falls into the unsupported branch.
                            If columnType.Contains("TEXT") Then
                                ' strftime('%s') turns date text into Unix seconds, and AVG skips
                                ' rows it cannot parse. Because the Unix epoch is 31 years before
                                ' the Mac epoch, dates from the last 31 years average above the
                                ' current Mac-epoch count and are judged Unix seconds.
                                Using subCommand As New SQLiteCommand($"SELECT AVG(strftime('%s', {QuoteIdentifier(selectedTimestampColumn)})) FROM {QuoteIdentifier(selectedTable)}", connection)
                                    Dim avgTimestamp As Object = subCommand.ExecuteScalar()
                                    ' AVG over an empty table or over only NULLs returns NULL,
                                    ' which arrives as DBNull.
                                    If IsDBNull(avgTimestamp) OrElse avgTimestamp Is Nothing Then
                                        MessageBox.Show("No timestamp data available.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Return "None"
                                    End If
                                    Return SuggestDateFormat(Convert.ToDouble(avgTimestamp))
                                End Using
                            ElseIf columnType.Contains("REAL") OrElse columnType.Contains("INTEGER") Then
                                Using subCommand As New SQLiteCommand($"SELECT AVG({QuoteIdentifier(selectedTimestampColumn)}) FROM {QuoteIdentifier(selectedTable)}", connection)
                                    Dim avgTimestamp As Object = subCommand.ExecuteScalar()
                                    If IsDBNull(avgTimestamp) OrElse avgTimestamp Is Nothing Then
                                        MessageBox.Show("No timestamp data available.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Return "None"
                                    End If
                                    Return SuggestDateFormat(Convert.ToDouble(avgTimestamp))
                                End Using
                            Else
                                MessageBox.Show("Unsupported timestamp data type.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return "None"
                            End If
                        End If
                    End While
                End Using
            End Using
        End Using

        Return "None"
    End Function



    ''' <summary>
    ''' Compares the average with the current time in both epochs; the result must equal one of the
    ''' format list's entries for the caller's match to tag it.
    ''' </summary>
    Private Function SuggestDateFormat(avgTimestamp As Double) As String
        ' Seconds since the Unix epoch, recomputed on each call, so the thresholds move with the
        ' clock.
        Dim currentTime As Double = (DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds
        ' The same moment counted from the Mac epoch. An average beyond it would be a Mac Absolute
        ' Time in the future, so it is taken as Unix seconds.
        Dim currentMacTime As Double = (DateTime.UtcNow - New DateTime(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds
        ' Example with yardsticks of 1,000 (Unix) and 700 (Mac): 20,000 gives milliseconds, 800
        ' gives seconds, and 500 or exactly 700 gives Mac Absolute Time. Zero or less gives "None".
        If avgTimestamp > currentTime * 10 Then
            Return "Unix - milliseconds"
        ElseIf avgTimestamp > currentMacTime Then
            Return "Unix - seconds"
        ElseIf avgTimestamp > 0 AndAlso avgTimestamp < currentTime Then
            Return "Mac Absolute Time"
        Else
            Return "None"
        End If
    End Function

    ''' <summary>
    ''' Tags a column when its lowercased name starts or ends with a keyword or contains it after an
    ''' underscore, e.g. "created_at" or "msg_date"; each column is tagged at most once.
    ''' </summary>
    Private Sub SuggestTimestampColumns()
        For i As Integer = 0 To cmbTimestampColumn.Items.Count - 1
            Dim columnName As String = cmbTimestampColumn.Items(i).ToString().ToLower()
            For Each keyword As String In timestampKeywords
                If columnName.Contains("_" & keyword) OrElse columnName.StartsWith(keyword) OrElse columnName.EndsWith(keyword) Then
                    ' The entry is replaced with the lowercased name plus the tag, so the name's
                    ' original case is not kept.
                    cmbTimestampColumn.Items(i) = columnName & " (suggested)"
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Counts every row, matching the unfiltered SELECT that the progress bar follows.
    ''' </summary>
    Private Function GetRowCount(tableName As String) As Integer
        Using connection As New SQLiteConnection(connectionString)
            connection.Open()
            Using command As New SQLiteCommand($"SELECT COUNT(*) FROM {QuoteIdentifier(tableName)}", connection)
                Return Convert.ToInt32(command.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Leaves a list empty, blank and disabled until its predecessor is chosen again.
    ''' </summary>
    Private Sub ResetComboBox(comboBox As ComboBox)
        comboBox.Items.Clear()
        comboBox.Text = String.Empty
        comboBox.Enabled = False
    End Sub

    Private Function QuoteIdentifier(name As String) As String
        ' Wraps a name in double quotes and doubles any embedded quote, e.g. my"tbl becomes
        ' "my""tbl", so table and column names can be placed in SQL text as identifiers.
        Return """" & name.Replace("""", """""") & """"
    End Function

End Class
