Imports System.Data.SQLite

' The windows share one message loop, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own windows as a user does: makes a small SQLite file in a folder of its
''' own, loads it through step 1's file dialog, and answers every modal window from a timer. It
''' notes what each message box said and the rows of each results window.
''' </summary>
Friend Class Ui
    Implements IDisposable

    Public ReadOnly Main As New SQLitePKs.Form1()
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Public ReadOnly DatabasePath As String = Path.Combine(Folder, "sample.db")
    Public ReadOnly Said As New List(Of String)()
    Public ReadOnly Rows As New List(Of String)()
    ''' <summary>When set, Export is clicked in each results window before it is closed.</summary>
    Public Export As Boolean
    Private ReadOnly handled As New HashSet(Of Form)()
    Private WithEvents timer As New Timer() With {.Interval = 50}

    Public Sub New(sql As String)
        Directory.CreateDirectory(Folder)
        Using connection As New SQLiteConnection("Data Source=" & DatabasePath)
            connection.Open()
            Using command As New SQLiteCommand(sql, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
        Main.Show()
        timer.Start()
        Main.btnLoadDb.PerformClick()
    End Sub

    ''' <summary>Picks the item at each index in steps 2 to 5, in that order.</summary>
    Public Sub Choose(ParamArray indexes As Integer())
        Dim steps = {Main.cmbTables, Main.cmbColumns, Main.cmbTimestampColumn, Main.cmbTimestampFormat}
        For i = 0 To indexes.Length - 1
            steps(i).SelectedIndex = indexes(i)
        Next
    End Sub

    Public Function Items(comboBox As ComboBox) As String
        Return String.Join("|", comboBox.Items.Cast(Of Object)())
    End Function

    Private Sub Answer(sender As Object, e As EventArgs) Handles timer.Tick
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If window Is Main OrElse Not handled.Add(window) Then Continue For
            Dim results = TryCast(window, SQLitePKs.Form2)
            Dim fileButton = window.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
            If results IsNot Nothing Then
                For Each row As DataGridViewRow In results.dgvResults.Rows
                    If Not row.IsNewRow Then Rows.Add(String.Join("|", row.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value)))
                Next
                ' Run after this tick, since the timer does not tick again inside its own handler
                ' and must answer Export's dialogs.
                results.BeginInvoke(New MethodInvoker(Sub()
                                                          If Export Then results.btnExport.PerformClick()
                                                          results.Close()
                                                      End Sub))
            ElseIf fileButton IsNot Nothing Then
                ' The file name box is the one editable plain combo box; a save keeps the name
                ' the program proposed.
                Dim fileName = window.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                fileName.Text = If(fileButton.Text = "Open", DatabasePath, Path.Combine(Folder, fileName.Text))
                fileButton.PerformClick()
            Else
                Said.Add(CStr(window.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(window)))
                window.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        Main.Close()
        Directory.Delete(Folder, True)
    End Sub
End Class
