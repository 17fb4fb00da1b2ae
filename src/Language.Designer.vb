<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Language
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
        Me.CbBlang = New System.Windows.Forms.ComboBox
        Me.Butlangok = New System.Windows.Forms.Button
        Me.Lb3 = New System.Windows.Forms.Label
        Me.Lb4 = New System.Windows.Forms.Label
        Me.Lb2 = New System.Windows.Forms.Label
        Me.Lb1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CbBlang
        '
        Me.CbBlang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbBlang.FormattingEnabled = True
        Me.CbBlang.Location = New System.Drawing.Point(66, 12)
        Me.CbBlang.Name = "CbBlang"
        Me.CbBlang.Size = New System.Drawing.Size(200, 21)
        Me.CbBlang.TabIndex = 0
        '
        'Butlangok
        '
        Me.Butlangok.Location = New System.Drawing.Point(272, 10)
        Me.Butlangok.Name = "Butlangok"
        Me.Butlangok.Size = New System.Drawing.Size(57, 23)
        Me.Butlangok.TabIndex = 29
        Me.Butlangok.Text = "OK"
        Me.Butlangok.UseVisualStyleBackColor = True
        '
        'Lb3
        '
        Me.Lb3.AutoSize = True
        Me.Lb3.Location = New System.Drawing.Point(6, 70)
        Me.Lb3.Name = "Lb3"
        Me.Lb3.Size = New System.Drawing.Size(54, 13)
        Me.Lb3.TabIndex = 34
        Me.Lb3.Text = "Webpage"
        '
        'Lb4
        '
        Me.Lb4.AutoSize = True
        Me.Lb4.Location = New System.Drawing.Point(6, 94)
        Me.Lb4.Name = "Lb4"
        Me.Lb4.Size = New System.Drawing.Size(32, 13)
        Me.Lb4.TabIndex = 33
        Me.Lb4.Text = "Email"
        '
        'Lb2
        '
        Me.Lb2.AutoSize = True
        Me.Lb2.Location = New System.Drawing.Point(6, 46)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(71, 13)
        Me.Lb2.TabIndex = 32
        Me.Lb2.Text = "Translated by"
        '
        'Lb1
        '
        Me.Lb1.AutoSize = True
        Me.Lb1.Location = New System.Drawing.Point(6, 22)
        Me.Lb1.Name = "Lb1"
        Me.Lb1.Size = New System.Drawing.Size(55, 13)
        Me.Lb1.TabIndex = 31
        Me.Lb1.Text = "Language"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Lb1)
        Me.GroupBox1.Controls.Add(Me.Lb3)
        Me.GroupBox1.Controls.Add(Me.Lb2)
        Me.GroupBox1.Controls.Add(Me.Lb4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(370, 124)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Translation Information"
        '
        'Language
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(394, 175)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Butlangok)
        Me.Controls.Add(Me.CbBlang)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Language"
        Me.Text = "Language"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CbBlang As System.Windows.Forms.ComboBox
    Friend WithEvents Butlangok As System.Windows.Forms.Button
    Friend WithEvents Lb3 As System.Windows.Forms.Label
    Friend WithEvents Lb4 As System.Windows.Forms.Label
    Friend WithEvents Lb2 As System.Windows.Forms.Label
    Friend WithEvents Lb1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
