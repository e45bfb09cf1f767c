''' <summary>The main window's five steps and Analyze, driven through its own controls.</summary>
Public Class Form1Tests

    <Fact>
    Public Sub StartShowsTheFiveStepsWithLogosIconAndAnalyzeDisabled()
        ' Built without Ui, so no database is loaded and no file dialog opens; Show creates the
        ' window before its text, images and buttons are read.
        Using form As New SQLitePKs.Form1()
            form.Show()
            Assert.Equal("SQLite PK Gap Finder", form.Text)
            Assert.NotNull(form.PictureBox1.Image)
            Assert.NotNull(form.PictureBox2.Image)
            ' The window's icon is the 16-pixel one.
            Assert.Equal(16, form.Icon.Width)
            Assert.Equal({"1. Load Database", "2. Select Table", "3. Select PK Column", "4. Select Date Column", "5. Select Time Format"},
                         {form.btnLoadDb.Text, form.lblTable.Text, form.Label2.Text, form.Label3.Text, form.Label4.Text})
            Assert.False(form.btnAnalyze.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LoadDatabaseListsTablesAndClearsLaterSteps()
        ' The Ui constructor has already clicked Load and answered the open dialog with sample.db,
        ' so step 2 is filled before the first assertion.
        Using app As New Ui("CREATE TABLE msgs(id INTEGER PRIMARY KEY, created_at INTEGER); CREATE TABLE users(id INTEGER PRIMARY KEY); INSERT INTO msgs VALUES (1, 1)")
            ' Only the file name is shown, not the folder.
            Assert.Equal("sample.db", app.Main.lblPath.Text)
            Assert.Equal("msgs|users", app.Items(app.Main.cmbTables))
            ' Every later step is filled and Analyze is enabled before Load is clicked a second
            ' time.
            app.Choose(0, 0, 1, 0)
            app.Main.btnLoadDb.PerformClick()
            ' The same two tables appear once each, so the list is emptied before it is refilled.
            Assert.Equal("msgs|users", app.Items(app.Main.cmbTables))
            For Each laterStep In {app.Main.cmbColumns, app.Main.cmbTimestampColumn, app.Main.cmbTimestampFormat}
                Assert.Empty(laterStep.Items)
                Assert.False(laterStep.Enabled)
            Next
            Assert.False(app.Main.btnAnalyze.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SelectTableSuggestsOnlyTheFirstColumnOfTheKey()
        Using app As New Ui("CREATE TABLE pairs(body TEXT, a INTEGER, b INTEGER, PRIMARY KEY (a, b))")
            app.Choose(0)
            ' Columns keep their declared order; of the key (a, b), only a is marked.
            Assert.Equal("body|a (suggested)|b", app.Items(app.Main.cmbColumns))
            Assert.True(app.Main.cmbColumns.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SelectKeyColumnSuggestsDateWordsAtStartEndOrAfterUnderscore()
        Using app As New Ui("CREATE TABLE msgs(id INTEGER PRIMARY KEY, body TEXT, Created_At INTEGER, msgdate INTEGER, sent_to TEXT, updates INTEGER)")
            app.Choose(0, 0)
            ' A date word counts at the start (sent_to), at the end (msgdate), or after an
            ' underscore (created_at), but not inside a word (updates), and the entry is listed in
            ' lower case.
            Assert.Equal("id|body|created_at (suggested)|msgdate (suggested)|sent_to (suggested)|updates", app.Items(app.Main.cmbTimestampColumn))
        End Using
    End Sub

    <Fact>
    Public Sub SelectDateColumnSuggestsAFormatFromTheAverageOrSaysWhyNot()
        Using app As New Ui("CREATE TABLE events(id INTEGER PRIMARY KEY, ms INTEGER, due TEXT, behind INTEGER, blob_date BLOB, empty_date REAL, secs INTEGER, mac INTEGER); " &
                            "INSERT INTO events VALUES (1, 1700000000000, '2100-01-01 00:00:00', -5, x'00', NULL, 1700000000, 721692800)")
            ' The single row makes each average equal its value; the ms column holds
            ' 1700000000000, so milliseconds is suggested.
            app.Choose(0, 0, 1)
            Assert.Equal("None|Unix - seconds|Unix - milliseconds (suggested)|Mac Absolute Time", app.Items(app.Main.cmbTimestampFormat))
            Assert.True(app.Main.cmbTimestampFormat.Enabled)
            ' The due column holds date text rather than a number, yet Unix seconds is still
            ' suggested.
            app.Choose(0, 0, 2)
            Assert.Equal("None|Unix - seconds (suggested)|Unix - milliseconds|Mac Absolute Time", app.Items(app.Main.cmbTimestampFormat))
            ' Past Unix seconds lie beyond the present in Mac Absolute Time, which counts from 2001.
            app.Choose(0, 0, 6)
            Assert.Equal("Unix - seconds (suggested)", app.Main.cmbTimestampFormat.Items(1))
            ' 721692800 is 1700000000 Unix seconds counted from 2001, so only Mac Absolute Time
            ' fits.
            app.Choose(0, 0, 7)
            Assert.Equal("Mac Absolute Time (suggested)", app.Main.cmbTimestampFormat.Items(3))
            ' A negative average gets None and no message box.
            app.Choose(0, 0, 3)
            Assert.Equal("None (suggested)", app.Main.cmbTimestampFormat.Items(0))
            Assert.Empty(app.Said)
            ' The BLOB column and the all-NULL column each add one message box and leave None
            ' suggested.
            app.Choose(0, 0, 4)
            app.Choose(0, 0, 5)
            Assert.Equal({"Unsupported timestamp data type.", "No timestamp data available."}, app.Said)
            Assert.Equal("None (suggested)", app.Main.cmbTimestampFormat.Items(0))
        End Using
    End Sub

    <Fact>
    Public Sub SelectTimeFormatEnablesAnalyze()
        Using app As New Ui("CREATE TABLE t(id INTEGER PRIMARY KEY, d INTEGER); INSERT INTO t VALUES (1, 1)")
            app.Choose(0, 0, 1)
            ' Choosing the date column alone leaves Analyze off; a format must be picked, even
            ' None.
            Assert.False(app.Main.btnAnalyze.Enabled)
            app.Choose(0, 0, 1, 0)
            Assert.True(app.Main.btnAnalyze.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AnalyzeListsEveryJumpOfMoreThanOneInKeyOrder()
        ' Without a declared key, k is read in sorted order: 1, 2, 2, 4, 5, 9. The steps 2→4 and
        ' 5→9 exceed one, while 1→2, 2→2 and 4→5 do not. Each row holds the start key, end key,
        ' and both raw timestamps.
        Using app As New Ui("CREATE TABLE log(k INTEGER, d INTEGER); INSERT INTO log VALUES (9, 109), (1, 101), (4, 104), (2, 102), (5, 105), (2, 102)")
            app.Choose(0, 0, 1, 0)
            app.Main.btnAnalyze.PerformClick()
            Assert.Equal({"2|4|102|104", "5|9|105|109"}, app.Rows)
            Assert.Empty(app.Said)
            ' The progress bar is hidden again once the analysis ends.
            Assert.False(app.Main.progressBar.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AnalyzeWarnsOfInvalidDatesAndReportsNoGapsMissingChoicesAndOtherTypes()
        Using app As New Ui("CREATE TABLE steady(id INTEGER PRIMARY KEY, d INTEGER); INSERT INTO steady VALUES (1, 0), (2, 5); " &
                            "CREATE TABLE fractions(id INTEGER PRIMARY KEY, d REAL); INSERT INTO fractions VALUES (1, 1.5), (4, 2.5); " &
                            "CREATE TABLE notes(id INTEGER PRIMARY KEY, d TEXT); INSERT INTO notes VALUES (1, '2024-01-01 10:00:00'), (3, NULL)")
            ' Keys 1 and 2 leave no gap, and the d value 0 adds the invalid-timestamp warning
            ' before the no-gaps message.
            app.Choose(0, 0, 1, 0)
            app.Main.btnAnalyze.PerformClick()
            ' Emptying step 5 runs its handler, which enables Analyze again.
            app.Main.cmbTimestampFormat.SelectedIndex = -1
            ' With no format chosen, the generic error is shown instead.
            app.Main.btnAnalyze.PerformClick()
            app.Choose(1, 0, 1, 0)
            ' A REAL date column fails with its .NET type named.
            app.Main.btnAnalyze.PerformClick()
            ' Date text and a NULL are read as they are, and neither can be shown as Unix seconds.
            app.Choose(2, 0, 1, 1)
            app.Main.btnAnalyze.PerformClick()
            Assert.Equal({"Warning: Invalid timestamp values (null, 0, etc.) were found. This might affect the accuracy of the analysis.",
                          "No primary key gaps were found.",
                          "An error occurred. Please make sure all fields are selected correctly.",
                          "An unexpected error occurred: Unexpected data type for timestamp: System.Double",
                          "Warning: Invalid timestamp values (null, 0, etc.) were found. This might affect the accuracy of the analysis."}, app.Said)
            ' Only the notes table opened a results window; the NULL end timestamp shows as an
            ' empty cell.
            Assert.Equal({"1|3|2024-01-01 10:00:00|"}, app.Rows)
        End Using
    End Sub

End Class
