<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        dgvResults = New DataGridView()
        StartGap = New DataGridViewTextBoxColumn()
        EndGap = New DataGridViewTextBoxColumn()
        StartTime = New DataGridViewTextBoxColumn()
        EndTime = New DataGridViewTextBoxColumn()
        btnExport = New Button()
        CType(dgvResults, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' dgvResults
        ' 
        dgvResults.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvResults.Columns.AddRange(New DataGridViewColumn() {StartGap, EndGap, StartTime, EndTime})
        dgvResults.Location = New Point(12, 12)
        dgvResults.Name = "dgvResults"
        dgvResults.RowHeadersWidth = 51
        dgvResults.RowTemplate.Height = 24
        dgvResults.Size = New Size(671, 383)
        dgvResults.TabIndex = 0
        ' 
        ' StartGap
        ' 
        StartGap.HeaderText = "Start of Gap"
        StartGap.MinimumWidth = 6
        StartGap.Name = "StartGap"
        StartGap.Width = 125
        ' 
        ' EndGap
        ' 
        EndGap.HeaderText = "End of Gap"
        EndGap.MinimumWidth = 6
        EndGap.Name = "EndGap"
        EndGap.Width = 125
        ' 
        ' StartTime
        ' 
        StartTime.HeaderText = "Start Timestamp"
        StartTime.MinimumWidth = 6
        StartTime.Name = "StartTime"
        StartTime.Width = 125
        ' 
        ' EndTime
        ' 
        EndTime.HeaderText = "End Timestamp"
        EndTime.MinimumWidth = 6
        EndTime.Name = "EndTime"
        EndTime.Width = 125
        ' 
        ' btnExport
        ' 
        btnExport.Location = New Point(561, 401)
        btnExport.Name = "btnExport"
        btnExport.Size = New Size(122, 37)
        btnExport.TabIndex = 1
        btnExport.Text = "Export"
        btnExport.UseVisualStyleBackColor = True
        ' 
        ' Form2
        ' 
        AutoScaleDimensions = New SizeF(8F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(695, 450)
        Controls.Add(btnExport)
        Controls.Add(dgvResults)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "Form2"
        Text = "Results"
        CType(dgvResults, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents dgvResults As DataGridView
    Friend WithEvents StartGap As DataGridViewTextBoxColumn
    Friend WithEvents EndGap As DataGridViewTextBoxColumn
    Friend WithEvents StartTime As DataGridViewTextBoxColumn
    Friend WithEvents EndTime As DataGridViewTextBoxColumn
    Friend WithEvents btnExport As Button
End Class
