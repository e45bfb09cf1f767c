''' <summary>The results window, opened by Analyze as the program opens it.</summary>
Public Class Form2Tests

    <Fact>
    Public Sub ResultsShowTimestampsRawOrAsUtcDatesPerFormat()
        ' Each column holds the same two instants one minute apart, as seconds, as milliseconds,
        ' and as Mac Absolute Time.
        Using app As New Ui("CREATE TABLE t(id INTEGER PRIMARY KEY, secs INTEGER, ms INTEGER, mac INTEGER); " &
                            "INSERT INTO t VALUES (1, 1700000000, 1700000000000, 721692800), (3, 1700000060, 1700000060000, 721692860)")
            ' (column, format): None, Unix - seconds, Unix - milliseconds, Mac Absolute Time.
            For Each choice In {(1, 0), (1, 1), (2, 2), (3, 3)}
                app.Choose(0, 0, choice.Item1, choice.Item2)
                app.Main.btnAnalyze.PerformClick()
            Next
            ' The expected dates are formatted with the current culture, as the grid cells are.
            Dim dates = $"1|3|{New DateTime(2023, 11, 14, 22, 13, 20, DateTimeKind.Utc)}|{New DateTime(2023, 11, 14, 22, 14, 20, DateTimeKind.Utc)}"
            ' None shows the raw seconds; the three other formats give identical UTC dates.
            Assert.Equal({"1|3|1700000000|1700000060", dates, dates, dates}, app.Rows)
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheGridToACsvNamedAfterTheDatabase()
        Using app As New Ui("CREATE TABLE t(id INTEGER PRIMARY KEY, d INTEGER); INSERT INTO t VALUES (2, 20), (5, 50)")
            ' Ui clicks Export in the results window and keeps the proposed file name in the save
            ' dialog.
            app.Export = True
            app.Choose(0, 0, 1, 0)
            app.Main.btnAnalyze.PerformClick()
            Assert.Equal({"Data exported successfully!"}, app.Said)
            ' The file has a header, then one row for the jump from key 2 to key 5.
            Assert.Equal({"Start of Gap,End of Gap,Start Timestamp,End Timestamp", "2,5,20,50"},
                         File.ReadLines(Path.Combine(app.Folder, "sample_PK Gaps.csv")).Take(2))
        End Using
    End Sub

End Class
