<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Enter_reg_code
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TSerial1 = New System.Windows.Forms.TextBox()
        Me.TSerial2 = New System.Windows.Forms.TextBox()
        Me.TSerial3 = New System.Windows.Forms.TextBox()
        Me.TSerial4 = New System.Windows.Forms.TextBox()
        Me.TSerial5 = New System.Windows.Forms.TextBox()
        Me.LInfo = New System.Windows.Forms.Label()
        Me.BRegister = New System.Windows.Forms.Button()
        Me.BUnregister = New System.Windows.Forms.Button()
        Me.BClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Serial number"
        '
        'TSerial1
        '
        Me.TSerial1.Location = New System.Drawing.Point(20, 40)
        Me.TSerial1.MaxLength = 5
        Me.TSerial1.Name = "TSerial1"
        Me.TSerial1.Size = New System.Drawing.Size(70, 22)
        Me.TSerial1.TabIndex = 1
        '
        'TSerial2
        '
        Me.TSerial2.Location = New System.Drawing.Point(100, 40)
        Me.TSerial2.MaxLength = 5
        Me.TSerial2.Name = "TSerial2"
        Me.TSerial2.Size = New System.Drawing.Size(70, 22)
        Me.TSerial2.TabIndex = 2
        '
        'TSerial3
        '
        Me.TSerial3.Location = New System.Drawing.Point(180, 40)
        Me.TSerial3.MaxLength = 5
        Me.TSerial3.Name = "TSerial3"
        Me.TSerial3.Size = New System.Drawing.Size(70, 22)
        Me.TSerial3.TabIndex = 3
        '
        'TSerial4
        '
        Me.TSerial4.Location = New System.Drawing.Point(260, 40)
        Me.TSerial4.MaxLength = 5
        Me.TSerial4.Name = "TSerial4"
        Me.TSerial4.Size = New System.Drawing.Size(70, 22)
        Me.TSerial4.TabIndex = 4
        '
        'TSerial5
        '
        Me.TSerial5.Location = New System.Drawing.Point(340, 40)
        Me.TSerial5.MaxLength = 5
        Me.TSerial5.Name = "TSerial5"
        Me.TSerial5.Size = New System.Drawing.Size(70, 22)
        Me.TSerial5.TabIndex = 5
        '
        'LInfo
        '
        Me.LInfo.Location = New System.Drawing.Point(17, 78)
        Me.LInfo.Name = "LInfo"
        Me.LInfo.Size = New System.Drawing.Size(390, 34)
        Me.LInfo.TabIndex = 6
        '
        'BRegister
        '
        Me.BRegister.Location = New System.Drawing.Point(20, 120)
        Me.BRegister.Name = "BRegister"
        Me.BRegister.Size = New System.Drawing.Size(100, 30)
        Me.BRegister.TabIndex = 7
        Me.BRegister.Text = "Register"
        Me.BRegister.UseVisualStyleBackColor = True
        '
        'BUnregister
        '
        Me.BUnregister.Location = New System.Drawing.Point(150, 120)
        Me.BUnregister.Name = "BUnregister"
        Me.BUnregister.Size = New System.Drawing.Size(100, 30)
        Me.BUnregister.TabIndex = 8
        Me.BUnregister.Text = "Unregister"
        Me.BUnregister.UseVisualStyleBackColor = True
        '
        'BClose
        '
        Me.BClose.Location = New System.Drawing.Point(300, 120)
        Me.BClose.Name = "BClose"
        Me.BClose.Size = New System.Drawing.Size(100, 30)
        Me.BClose.TabIndex = 9
        Me.BClose.Text = "Close"
        Me.BClose.UseVisualStyleBackColor = True
        '
        'Enter_reg_code
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 166)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TSerial1)
        Me.Controls.Add(Me.TSerial2)
        Me.Controls.Add(Me.TSerial3)
        Me.Controls.Add(Me.TSerial4)
        Me.Controls.Add(Me.TSerial5)
        Me.Controls.Add(Me.LInfo)
        Me.Controls.Add(Me.BRegister)
        Me.Controls.Add(Me.BUnregister)
        Me.Controls.Add(Me.BClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Enter_reg_code"
        Me.ShowInTaskbar = False
        Me.Text = "Registration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TSerial1 As System.Windows.Forms.TextBox
    Friend WithEvents TSerial2 As System.Windows.Forms.TextBox
    Friend WithEvents TSerial3 As System.Windows.Forms.TextBox
    Friend WithEvents TSerial4 As System.Windows.Forms.TextBox
    Friend WithEvents TSerial5 As System.Windows.Forms.TextBox
    Friend WithEvents LInfo As System.Windows.Forms.Label
    Friend WithEvents BRegister As System.Windows.Forms.Button
    Friend WithEvents BUnregister As System.Windows.Forms.Button
    Friend WithEvents BClose As System.Windows.Forms.Button
End Class
