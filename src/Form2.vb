Imports System.IO

Public Class Form2
    Private sqliteFileName As String

    Public Sub New(gaps As List(Of Tuple(Of Integer, Integer, String, String)), timestampFormat As String, sqliteFile As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        sqliteFileName = sqliteFile

        ' Clear existing columns
        dgvResults.Columns.Clear()

        ' Add columns
        dgvResults.Columns.Add("StartOfGap", "Start of Gap")
        dgvResults.Columns.Add("EndOfGap", "End of Gap")
        dgvResults.Columns.Add("StartTimestamp", "Start Timestamp")
        dgvResults.Columns.Add("EndTimestamp", "End Timestamp")

        ' Populate DataGridView with gap data
        For Each gap In gaps
            Dim startTimestamp As String = ConvertTimestamp(gap.Item3, timestampFormat)
            Dim endTimestamp As String = ConvertTimestamp(gap.Item4, timestampFormat)
            ' Values go in column order: start key, end key, start timestamp, end timestamp.
            dgvResults.Rows.Add(gap.Item1, gap.Item2, startTimestamp, endTimestamp)
        Next
    End Sub

    ''' <summary>
    ''' Unknown formats return the raw text unchanged. Every conversion is treated as UTC, and a
    ''' blank or non-numeric timestamp, such as date text, is returned unchanged too.
    ''' </summary>
    Private Function ConvertTimestamp(rawTimestamp As String, format As String) As String
        If Not IsNumeric(rawTimestamp) Then Return rawTimestamp
        ' Drop the " (suggested)" label so a suggested choice matches the same case as its plain
        ' name.
        format = format.Replace(" (suggested)", "")
        Select Case format
            Case "None"
                Return rawTimestamp
            Case "Unix - seconds"
                Dim unixEpoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
                Return unixEpoch.AddSeconds(Double.Parse(rawTimestamp)).ToString()
            Case "Unix - milliseconds"
                Dim unixEpoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
                Return unixEpoch.AddMilliseconds(Double.Parse(rawTimestamp)).ToString()
            Case "Mac Absolute Time"
                Dim macEpoch As New DateTime(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)
                Return macEpoch.AddSeconds(Double.Parse(rawTimestamp)).ToString()
            Case Else
                Return rawTimestamp
        End Select
    End Function

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        ' Export DataGridView to CSV
        Dim sfd As New SaveFileDialog()
        sfd.Filter = "CSV (*.csv)|*.csv"
        sfd.Title = "Export to CSV"
        ' For example, "data.sqlite" gives "data_PK Gaps.csv".
        sfd.FileName = Path.GetFileNameWithoutExtension(sqliteFileName) & "_PK Gaps.csv"

        If sfd.ShowDialog() = DialogResult.OK Then
            Using sw As New StreamWriter(sfd.FileName)
                ' Write headers
                Dim headers As New List(Of String)
                For Each column As DataGridViewColumn In dgvResults.Columns
                    headers.Add(column.HeaderText)
                Next
                sw.WriteLine(String.Join(",", headers))

                ' Write rows
                For Each row As DataGridViewRow In dgvResults.Rows
                    Dim rowData As New List(Of String)
                    For Each cell As DataGridViewCell In row.Cells
                        ' Empty cells are written as empty fields, so each line keeps the same
                        ' number of commas.
                        Dim field As String = If(cell.Value IsNot Nothing, cell.Value.ToString(), "")
                        ' A field holding a comma, quote or line break is quoted, its quotes doubled.
                        If field.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                            field = """" & field.Replace("""", """""") & """"
                        End If
                        rowData.Add(field)
                    Next
                    sw.WriteLine(String.Join(",", rowData))
                Next
            End Using
            MessageBox.Show("Data exported successfully!", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
