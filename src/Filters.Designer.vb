<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Filters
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Filters))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BClear_exclude = New System.Windows.Forms.Button()
        Me.BDelete_exclude = New System.Windows.Forms.Button()
        Me.BAdd_exclude = New System.Windows.Forms.Button()
        Me.TUrl_exclude = New System.Windows.Forms.TextBox()
        Me.LBox_exclude = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BClear_only = New System.Windows.Forms.Button()
        Me.BDelete_only = New System.Windows.Forms.Button()
        Me.BAdd_only = New System.Windows.Forms.Button()
        Me.TUrl_only = New System.Windows.Forms.TextBox()
        Me.LBox_only = New System.Windows.Forms.ListBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.BCancel = New System.Windows.Forms.Button()
        Me.BOk = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 8
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 68.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 251.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 52.97619!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.02381!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox3, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.BCancel, 5, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.BOk, 6, 9)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 11
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 157.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 137.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(693, 481)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox1, 5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.BClear_exclude)
        Me.GroupBox1.Controls.Add(Me.BDelete_exclude)
        Me.GroupBox1.Controls.Add(Me.BAdd_exclude)
        Me.GroupBox1.Controls.Add(Me.TUrl_exclude)
        Me.GroupBox1.Controls.Add(Me.LBox_exclude)
        Me.GroupBox1.Location = New System.Drawing.Point(80, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox1, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(575, 179)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "DO NOT COUNT URLs with these patterns"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Pattern:"
        '
        'BClear_exclude
        '
        Me.BClear_exclude.Image = CType(resources.GetObject("BClear_exclude.Image"), System.Drawing.Image)
        Me.BClear_exclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BClear_exclude.Location = New System.Drawing.Point(437, 121)
        Me.BClear_exclude.Name = "BClear_exclude"
        Me.BClear_exclude.Size = New System.Drawing.Size(99, 50)
        Me.BClear_exclude.TabIndex = 4
        Me.BClear_exclude.Text = "Clear"
        Me.BClear_exclude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BClear_exclude.UseVisualStyleBackColor = True
        '
        'BDelete_exclude
        '
        Me.BDelete_exclude.Image = CType(resources.GetObject("BDelete_exclude.Image"), System.Drawing.Image)
        Me.BDelete_exclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BDelete_exclude.Location = New System.Drawing.Point(437, 71)
        Me.BDelete_exclude.Name = "BDelete_exclude"
        Me.BDelete_exclude.Size = New System.Drawing.Size(99, 50)
        Me.BDelete_exclude.TabIndex = 3
        Me.BDelete_exclude.Text = "Delete"
        Me.BDelete_exclude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BDelete_exclude.UseVisualStyleBackColor = True
        '
        'BAdd_exclude
        '
        Me.BAdd_exclude.Image = CType(resources.GetObject("BAdd_exclude.Image"), System.Drawing.Image)
        Me.BAdd_exclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BAdd_exclude.Location = New System.Drawing.Point(437, 21)
        Me.BAdd_exclude.Name = "BAdd_exclude"
        Me.BAdd_exclude.Size = New System.Drawing.Size(99, 50)
        Me.BAdd_exclude.TabIndex = 1
        Me.BAdd_exclude.Text = "Add"
        Me.BAdd_exclude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BAdd_exclude.UseVisualStyleBackColor = True
        '
        'TUrl_exclude
        '
        Me.TUrl_exclude.Location = New System.Drawing.Point(97, 21)
        Me.TUrl_exclude.Name = "TUrl_exclude"
        Me.TUrl_exclude.Size = New System.Drawing.Size(321, 22)
        Me.TUrl_exclude.TabIndex = 2
        '
        'LBox_exclude
        '
        Me.LBox_exclude.FormattingEnabled = True
        Me.LBox_exclude.ItemHeight = 16
        Me.LBox_exclude.Location = New System.Drawing.Point(22, 49)
        Me.LBox_exclude.Name = "LBox_exclude"
        Me.LBox_exclude.Size = New System.Drawing.Size(396, 116)
        Me.LBox_exclude.TabIndex = 0
        '
        'GroupBox2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox2, 5)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.BClear_only)
        Me.GroupBox2.Controls.Add(Me.BDelete_only)
        Me.GroupBox2.Controls.Add(Me.BAdd_only)
        Me.GroupBox2.Controls.Add(Me.TUrl_only)
        Me.GroupBox2.Controls.Add(Me.LBox_only)
        Me.GroupBox2.Location = New System.Drawing.Point(80, 233)
        Me.GroupBox2.Name = "GroupBox2"
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox2, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(575, 179)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "COUNT ONLY URLs with these patterns"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Pattern:"
        '
        'BClear_only
        '
        Me.BClear_only.Image = CType(resources.GetObject("BClear_only.Image"), System.Drawing.Image)
        Me.BClear_only.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BClear_only.Location = New System.Drawing.Point(437, 121)
        Me.BClear_only.Name = "BClear_only"
        Me.BClear_only.Size = New System.Drawing.Size(99, 50)
        Me.BClear_only.TabIndex = 4
        Me.BClear_only.Text = "Clear"
        Me.BClear_only.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BClear_only.UseVisualStyleBackColor = True
        '
        'BDelete_only
        '
        Me.BDelete_only.Image = CType(resources.GetObject("BDelete_only.Image"), System.Drawing.Image)
        Me.BDelete_only.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BDelete_only.Location = New System.Drawing.Point(437, 71)
        Me.BDelete_only.Name = "BDelete_only"
        Me.BDelete_only.Size = New System.Drawing.Size(99, 50)
        Me.BDelete_only.TabIndex = 3
        Me.BDelete_only.Text = "Delete"
        Me.BDelete_only.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BDelete_only.UseVisualStyleBackColor = True
        '
        'BAdd_only
        '
        Me.BAdd_only.Image = CType(resources.GetObject("BAdd_only.Image"), System.Drawing.Image)
        Me.BAdd_only.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BAdd_only.Location = New System.Drawing.Point(437, 21)
        Me.BAdd_only.Name = "BAdd_only"
        Me.BAdd_only.Size = New System.Drawing.Size(99, 50)
        Me.BAdd_only.TabIndex = 1
        Me.BAdd_only.Text = "Add"
        Me.BAdd_only.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BAdd_only.UseVisualStyleBackColor = True
        '
        'TUrl_only
        '
        Me.TUrl_only.Location = New System.Drawing.Point(97, 21)
        Me.TUrl_only.Name = "TUrl_only"
        Me.TUrl_only.Size = New System.Drawing.Size(321, 22)
        Me.TUrl_only.TabIndex = 2
        '
        'LBox_only
        '
        Me.LBox_only.FormattingEnabled = True
        Me.LBox_only.ItemHeight = 16
        Me.LBox_only.Location = New System.Drawing.Point(22, 49)
        Me.LBox_only.Name = "LBox_only"
        Me.LBox_only.Size = New System.Drawing.Size(396, 116)
        Me.LBox_only.TabIndex = 0
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(34, 23)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(40, 28)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(34, 233)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(40, 34)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 10
        Me.PictureBox3.TabStop = False
        '
        'BCancel
        '
        Me.BCancel.Location = New System.Drawing.Point(448, 433)
        Me.BCancel.Name = "BCancel"
        Me.BCancel.Size = New System.Drawing.Size(75, 33)
        Me.BCancel.TabIndex = 6
        Me.BCancel.Text = "Cancel"
        Me.BCancel.UseVisualStyleBackColor = True
        '
        'BOk
        '
        Me.BOk.Location = New System.Drawing.Point(574, 433)
        Me.BOk.Name = "BOk"
        Me.BOk.Size = New System.Drawing.Size(75, 33)
        Me.BOk.TabIndex = 5
        Me.BOk.Text = "Ok"
        Me.BOk.UseVisualStyleBackColor = True
        '
        'Filters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(713, 495)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Filters"
        Me.ShowInTaskbar = False
        Me.Text = "Filters"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LBox_exclude As System.Windows.Forms.ListBox
    Friend WithEvents BAdd_exclude As System.Windows.Forms.Button
    Friend WithEvents TUrl_exclude As System.Windows.Forms.TextBox
    Friend WithEvents BDelete_exclude As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BOk As System.Windows.Forms.Button
    Friend WithEvents BCancel As System.Windows.Forms.Button
    Friend WithEvents BClear_exclude As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BClear_only As System.Windows.Forms.Button
    Friend WithEvents BDelete_only As System.Windows.Forms.Button
    Friend WithEvents BAdd_only As System.Windows.Forms.Button
    Friend WithEvents TUrl_only As System.Windows.Forms.TextBox
    Friend WithEvents LBox_only As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
End Class
