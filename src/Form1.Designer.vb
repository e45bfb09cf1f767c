<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.btnLoadDb = New System.Windows.Forms.Button()
        Me.cmbTables = New System.Windows.Forms.ComboBox()
        Me.cmbColumns = New System.Windows.Forms.ComboBox()
        Me.btnAnalyze = New System.Windows.Forms.Button()
        Me.cmbTimestampColumn = New System.Windows.Forms.ComboBox()
        Me.cmbTimestampFormat = New System.Windows.Forms.ComboBox()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.progressBar = New System.Windows.Forms.ProgressBar()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'btnLoadDb
        '
        Me.btnLoadDb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadDb.Location = New System.Drawing.Point(12, 119)
        Me.btnLoadDb.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnLoadDb.Name = "btnLoadDb"
        Me.btnLoadDb.Size = New System.Drawing.Size(171, 30)
        Me.btnLoadDb.TabIndex = 0
        Me.btnLoadDb.Text = "1. Load Database"
        Me.btnLoadDb.UseVisualStyleBackColor = True
        '
        'cmbTables
        '
        Me.cmbTables.Enabled = False
        Me.cmbTables.FormattingEnabled = True
        Me.cmbTables.Location = New System.Drawing.Point(196, 154)
        Me.cmbTables.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbTables.Name = "cmbTables"
        Me.cmbTables.Size = New System.Drawing.Size(324, 24)
        Me.cmbTables.TabIndex = 1
        '
        'cmbColumns
        '
        Me.cmbColumns.Enabled = False
        Me.cmbColumns.FormattingEnabled = True
        Me.cmbColumns.Location = New System.Drawing.Point(196, 185)
        Me.cmbColumns.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbColumns.Name = "cmbColumns"
        Me.cmbColumns.Size = New System.Drawing.Size(324, 24)
        Me.cmbColumns.TabIndex = 2
        '
        'btnAnalyze
        '
        Me.btnAnalyze.Enabled = False
        Me.btnAnalyze.Location = New System.Drawing.Point(415, 292)
        Me.btnAnalyze.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAnalyze.Name = "btnAnalyze"
        Me.btnAnalyze.Size = New System.Drawing.Size(105, 54)
        Me.btnAnalyze.TabIndex = 3
        Me.btnAnalyze.Text = "Analyze"
        Me.btnAnalyze.UseVisualStyleBackColor = True
        '
        'cmbTimestampColumn
        '
        Me.cmbTimestampColumn.Enabled = False
        Me.cmbTimestampColumn.FormattingEnabled = True
        Me.cmbTimestampColumn.Location = New System.Drawing.Point(196, 214)
        Me.cmbTimestampColumn.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbTimestampColumn.Name = "cmbTimestampColumn"
        Me.cmbTimestampColumn.Size = New System.Drawing.Size(324, 24)
        Me.cmbTimestampColumn.TabIndex = 5
        '
        'cmbTimestampFormat
        '
        Me.cmbTimestampFormat.Enabled = False
        Me.cmbTimestampFormat.FormattingEnabled = True
        Me.cmbTimestampFormat.Location = New System.Drawing.Point(196, 244)
        Me.cmbTimestampFormat.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbTimestampFormat.Name = "cmbTimestampFormat"
        Me.cmbTimestampFormat.Size = New System.Drawing.Size(324, 24)
        Me.cmbTimestampFormat.TabIndex = 6
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.Location = New System.Drawing.Point(28, 162)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(97, 16)
        Me.lblTable.TabIndex = 7
        Me.lblTable.Text = "2. Select Table"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "3. Select PK Column"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 222)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "4. Select Date Column"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 252)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "5. Select Time Format"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(31, 18)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(288, 73)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(415, 18)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(105, 73)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 12
        Me.PictureBox2.TabStop = False
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPath.Location = New System.Drawing.Point(200, 119)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(205, 29)
        Me.lblPath.TabIndex = 13
        Me.lblPath.Text = "                                "
        '
        'progressBar
        '
        Me.progressBar.BackColor = System.Drawing.SystemColors.HotTrack
        Me.progressBar.Location = New System.Drawing.Point(31, 292)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(378, 54)
        Me.progressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.progressBar.TabIndex = 14
        Me.progressBar.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 368)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.cmbTimestampFormat)
        Me.Controls.Add(Me.cmbTimestampColumn)
        Me.Controls.Add(Me.btnAnalyze)
        Me.Controls.Add(Me.cmbColumns)
        Me.Controls.Add(Me.cmbTables)
        Me.Controls.Add(Me.btnLoadDb)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "Form1"
        Me.Text = "SQLite PK Gap Finder"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OpenFileDialog As OpenFileDialog
    Friend WithEvents btnLoadDb As Button
    Friend WithEvents cmbTables As ComboBox
    Friend WithEvents cmbColumns As ComboBox
    Friend WithEvents btnAnalyze As Button
    Friend WithEvents cmbTimestampColumn As ComboBox
    Friend WithEvents cmbTimestampFormat As ComboBox
    Friend WithEvents lblTable As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents lblPath As Label
    Friend WithEvents progressBar As ProgressBar
End Class
