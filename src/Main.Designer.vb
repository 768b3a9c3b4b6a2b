<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Me.LUrl = New System.Windows.Forms.Label()
        Me.TUrl = New System.Windows.Forms.TextBox()
        Me.BStart = New System.Windows.Forms.Button()
        Me.BStop = New System.Windows.Forms.Button()
        Me.CRaw = New System.Windows.Forms.CheckBox()
        Me.BSave = New System.Windows.Forms.Button()
        Me.BSettings = New System.Windows.Forms.Button()
        Me.BFilters = New System.Windows.Forms.Button()
        Me.BLog = New System.Windows.Forms.Button()
        Me.BRegistration = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.ColNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUrl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColKeywords = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColAlt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBody = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LStatus = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LUrl
        '
        Me.LUrl.AutoSize = True
        Me.LUrl.Location = New System.Drawing.Point(12, 17)
        Me.LUrl.Name = "LUrl"
        Me.LUrl.Size = New System.Drawing.Size(63, 17)
        Me.LUrl.TabIndex = 0
        Me.LUrl.Text = "Start URL"
        '
        'TUrl
        '
        Me.TUrl.Location = New System.Drawing.Point(90, 14)
        Me.TUrl.Name = "TUrl"
        Me.TUrl.Size = New System.Drawing.Size(420, 22)
        Me.TUrl.TabIndex = 1
        '
        'BStart
        '
        Me.BStart.Location = New System.Drawing.Point(520, 10)
        Me.BStart.Name = "BStart"
        Me.BStart.Size = New System.Drawing.Size(80, 30)
        Me.BStart.TabIndex = 2
        Me.BStart.Text = "Start"
        Me.BStart.UseVisualStyleBackColor = True
        '
        'BStop
        '
        Me.BStop.Location = New System.Drawing.Point(606, 10)
        Me.BStop.Name = "BStop"
        Me.BStop.Size = New System.Drawing.Size(80, 30)
        Me.BStop.TabIndex = 3
        Me.BStop.Text = "Stop"
        Me.BStop.UseVisualStyleBackColor = True
        '
        'CRaw
        '
        Me.CRaw.AutoSize = True
        Me.CRaw.Location = New System.Drawing.Point(700, 15)
        Me.CRaw.Name = "CRaw"
        Me.CRaw.Size = New System.Drawing.Size(90, 21)
        Me.CRaw.TabIndex = 4
        Me.CRaw.Text = "Raw count"
        Me.CRaw.UseVisualStyleBackColor = True
        '
        'BSave
        '
        Me.BSave.Location = New System.Drawing.Point(12, 48)
        Me.BSave.Name = "BSave"
        Me.BSave.Size = New System.Drawing.Size(100, 30)
        Me.BSave.TabIndex = 5
        Me.BSave.Text = "Save..."
        Me.BSave.UseVisualStyleBackColor = True
        '
        'BSettings
        '
        Me.BSettings.Location = New System.Drawing.Point(118, 48)
        Me.BSettings.Name = "BSettings"
        Me.BSettings.Size = New System.Drawing.Size(100, 30)
        Me.BSettings.TabIndex = 6
        Me.BSettings.Text = "Settings..."
        Me.BSettings.UseVisualStyleBackColor = True
        '
        'BFilters
        '
        Me.BFilters.Location = New System.Drawing.Point(224, 48)
        Me.BFilters.Name = "BFilters"
        Me.BFilters.Size = New System.Drawing.Size(100, 30)
        Me.BFilters.TabIndex = 7
        Me.BFilters.Text = "Filters..."
        Me.BFilters.UseVisualStyleBackColor = True
        '
        'BLog
        '
        Me.BLog.Location = New System.Drawing.Point(330, 48)
        Me.BLog.Name = "BLog"
        Me.BLog.Size = New System.Drawing.Size(100, 30)
        Me.BLog.TabIndex = 8
        Me.BLog.Text = "Log..."
        Me.BLog.UseVisualStyleBackColor = True
        '
        'BRegistration
        '
        Me.BRegistration.Location = New System.Drawing.Point(436, 48)
        Me.BRegistration.Name = "BRegistration"
        Me.BRegistration.Size = New System.Drawing.Size(110, 30)
        Me.BRegistration.TabIndex = 9
        Me.BRegistration.Text = "Registration..."
        Me.BRegistration.UseVisualStyleBackColor = True
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColNumber, Me.ColUrl, Me.ColTitle, Me.ColDescription, Me.ColKeywords, Me.ColAlt, Me.ColBody, Me.ColTotal})
        Me.Grid.Location = New System.Drawing.Point(12, 86)
        Me.Grid.Name = "Grid"
        Me.Grid.ReadOnly = True
        Me.Grid.RowHeadersVisible = False
        Me.Grid.Size = New System.Drawing.Size(960, 440)
        Me.Grid.TabIndex = 10
        '
        'ColNumber
        '
        Me.ColNumber.HeaderText = "#"
        Me.ColNumber.Name = "ColNumber"
        Me.ColNumber.Width = 50
        '
        'ColUrl
        '
        Me.ColUrl.HeaderText = "URL"
        Me.ColUrl.Name = "ColUrl"
        Me.ColUrl.Width = 340
        '
        'ColTitle
        '
        Me.ColTitle.HeaderText = "Title"
        Me.ColTitle.Name = "ColTitle"
        Me.ColTitle.Width = 80
        '
        'ColDescription
        '
        Me.ColDescription.HeaderText = "Description"
        Me.ColDescription.Name = "ColDescription"
        Me.ColDescription.Width = 90
        '
        'ColKeywords
        '
        Me.ColKeywords.HeaderText = "Keywords"
        Me.ColKeywords.Name = "ColKeywords"
        Me.ColKeywords.Width = 80
        '
        'ColAlt
        '
        Me.ColAlt.HeaderText = "Alt Text"
        Me.ColAlt.Name = "ColAlt"
        Me.ColAlt.Width = 80
        '
        'ColBody
        '
        Me.ColBody.HeaderText = "Body"
        Me.ColBody.Name = "ColBody"
        Me.ColBody.Width = 80
        '
        'ColTotal
        '
        Me.ColTotal.HeaderText = "Total"
        Me.ColTotal.Name = "ColTotal"
        Me.ColTotal.Width = 80
        '
        'LStatus
        '
        Me.LStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LStatus.Location = New System.Drawing.Point(12, 534)
        Me.LStatus.Name = "LStatus"
        Me.LStatus.Size = New System.Drawing.Size(960, 20)
        Me.LStatus.TabIndex = 11
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Tab-separated text (*.txt)|*.txt|CSV (*.csv)|*.csv"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.LUrl)
        Me.Controls.Add(Me.TUrl)
        Me.Controls.Add(Me.BStart)
        Me.Controls.Add(Me.BStop)
        Me.Controls.Add(Me.CRaw)
        Me.Controls.Add(Me.BSave)
        Me.Controls.Add(Me.BSettings)
        Me.Controls.Add(Me.BFilters)
        Me.Controls.Add(Me.BLog)
        Me.Controls.Add(Me.BRegistration)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.LStatus)
        Me.Name = "Main"
        Me.Text = "Word count"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LUrl As System.Windows.Forms.Label
    Friend WithEvents TUrl As System.Windows.Forms.TextBox
    Friend WithEvents BStart As System.Windows.Forms.Button
    Friend WithEvents BStop As System.Windows.Forms.Button
    Friend WithEvents CRaw As System.Windows.Forms.CheckBox
    Friend WithEvents BSave As System.Windows.Forms.Button
    Friend WithEvents BSettings As System.Windows.Forms.Button
    Friend WithEvents BFilters As System.Windows.Forms.Button
    Friend WithEvents BLog As System.Windows.Forms.Button
    Friend WithEvents BRegistration As System.Windows.Forms.Button
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents ColNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColUrl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColKeywords As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColAlt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColBody As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LStatus As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
