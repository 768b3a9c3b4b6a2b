<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Settings))
        Me.BCancel = New System.Windows.Forms.Button()
        Me.BOk = New System.Windows.Forms.Button()
        Me.C0words = New System.Windows.Forms.CheckBox()
        Me.CPageErrors = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Crtf = New System.Windows.Forms.CheckBox()
        Me.Ctxt = New System.Windows.Forms.CheckBox()
        Me.Cpdf = New System.Windows.Forms.CheckBox()
        Me.CNumStr = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BCancel
        '
        Me.BCancel.Location = New System.Drawing.Point(276, 328)
        Me.BCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.BCancel.Name = "BCancel"
        Me.BCancel.Size = New System.Drawing.Size(91, 36)
        Me.BCancel.TabIndex = 10
        Me.BCancel.Text = "Cancel"
        Me.BCancel.UseVisualStyleBackColor = True
        '
        'BOk
        '
        Me.BOk.Location = New System.Drawing.Point(383, 328)
        Me.BOk.Margin = New System.Windows.Forms.Padding(4)
        Me.BOk.Name = "BOk"
        Me.BOk.Size = New System.Drawing.Size(91, 36)
        Me.BOk.TabIndex = 11
        Me.BOk.Text = "Ok"
        Me.BOk.UseVisualStyleBackColor = True
        '
        'C0words
        '
        Me.C0words.AutoSize = True
        Me.C0words.Location = New System.Drawing.Point(37, 26)
        Me.C0words.Margin = New System.Windows.Forms.Padding(4)
        Me.C0words.Name = "C0words"
        Me.C0words.Size = New System.Drawing.Size(232, 21)
        Me.C0words.TabIndex = 20
        Me.C0words.Text = "Do not show pages with 0 words"
        Me.C0words.UseVisualStyleBackColor = True
        '
        'CPageErrors
        '
        Me.CPageErrors.AutoSize = True
        Me.CPageErrors.Location = New System.Drawing.Point(37, 70)
        Me.CPageErrors.Margin = New System.Windows.Forms.Padding(4)
        Me.CPageErrors.Name = "CPageErrors"
        Me.CPageErrors.Size = New System.Drawing.Size(221, 21)
        Me.CPageErrors.TabIndex = 21
        Me.CPageErrors.Text = "Do not show pages with errors"
        Me.CPageErrors.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Crtf)
        Me.GroupBox1.Controls.Add(Me.Ctxt)
        Me.GroupBox1.Controls.Add(Me.Cpdf)
        Me.GroupBox1.Location = New System.Drawing.Point(43, 160)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(431, 91)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Count the following file types"
        '
        'Crtf
        '
        Me.Crtf.AutoSize = True
        Me.Crtf.Location = New System.Drawing.Point(324, 46)
        Me.Crtf.Margin = New System.Windows.Forms.Padding(4)
        Me.Crtf.Name = "Crtf"
        Me.Crtf.Size = New System.Drawing.Size(43, 21)
        Me.Crtf.TabIndex = 2
        Me.Crtf.Text = "rtf"
        Me.Crtf.UseVisualStyleBackColor = True
        '
        'Ctxt
        '
        Me.Ctxt.AutoSize = True
        Me.Ctxt.Location = New System.Drawing.Point(187, 46)
        Me.Ctxt.Margin = New System.Windows.Forms.Padding(4)
        Me.Ctxt.Name = "Ctxt"
        Me.Ctxt.Size = New System.Drawing.Size(44, 21)
        Me.Ctxt.TabIndex = 1
        Me.Ctxt.Text = "txt"
        Me.Ctxt.UseVisualStyleBackColor = True
        '
        'Cpdf
        '
        Me.Cpdf.AutoSize = True
        Me.Cpdf.Location = New System.Drawing.Point(44, 46)
        Me.Cpdf.Margin = New System.Windows.Forms.Padding(4)
        Me.Cpdf.Name = "Cpdf"
        Me.Cpdf.Size = New System.Drawing.Size(50, 21)
        Me.Cpdf.TabIndex = 0
        Me.Cpdf.Text = "pdf"
        Me.Cpdf.UseVisualStyleBackColor = True
        '
        'CNumStr
        '
        Me.CNumStr.AutoSize = True
        Me.CNumStr.Location = New System.Drawing.Point(37, 114)
        Me.CNumStr.Margin = New System.Windows.Forms.Padding(4)
        Me.CNumStr.Name = "CNumStr"
        Me.CNumStr.Size = New System.Drawing.Size(211, 21)
        Me.CNumStr.TabIndex = 23
        Me.CNumStr.Text = "Do not count numeric strings"
        Me.CNumStr.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"POST", "GET"})
        Me.ComboBox1.Location = New System.Drawing.Point(201, 274)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox1.TabIndex = 24
        Me.ComboBox1.Text = "POST"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 277)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 17)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Registration method"
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 388)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.CNumStr)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CPageErrors)
        Me.Controls.Add(Me.C0words)
        Me.Controls.Add(Me.BOk)
        Me.Controls.Add(Me.BCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "Settings"
        Me.ShowInTaskbar = False
        Me.Tag = "ºº"
        Me.Text = "Advanced Settings"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BCancel As System.Windows.Forms.Button
    Friend WithEvents BOk As System.Windows.Forms.Button
    Friend WithEvents C0words As System.Windows.Forms.CheckBox
    Friend WithEvents CPageErrors As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Crtf As System.Windows.Forms.CheckBox
    Friend WithEvents Ctxt As System.Windows.Forms.CheckBox
    Friend WithEvents Cpdf As System.Windows.Forms.CheckBox
    Friend WithEvents CNumStr As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
