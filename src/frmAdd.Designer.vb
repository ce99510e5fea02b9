<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdd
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
    Me.TextBox1 = New System.Windows.Forms.TextBox()
    Me.PictureBox4 = New System.Windows.Forms.PictureBox()
    Me.PictureBox5 = New System.Windows.Forms.PictureBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.ComboBox3 = New System.Windows.Forms.ComboBox()
    Me.ComboBox4 = New System.Windows.Forms.ComboBox()
    Me.cmdOk = New System.Windows.Forms.Button()
    Me.PictureBox3 = New System.Windows.Forms.PictureBox()
    Me.PictureBox2 = New System.Windows.Forms.PictureBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.ComboBox2 = New System.Windows.Forms.ComboBox()
    Me.ComboBox1 = New System.Windows.Forms.ComboBox()
    Me.cmdCancel = New System.Windows.Forms.Button()
    CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'TextBox1
    '
    Me.TextBox1.Location = New System.Drawing.Point(12, 12)
    Me.TextBox1.MaxLength = 14
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.Size = New System.Drawing.Size(214, 20)
    Me.TextBox1.TabIndex = 0
    '
    'PictureBox4
    '
    Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PictureBox4.Location = New System.Drawing.Point(150, 89)
    Me.PictureBox4.Name = "PictureBox4"
    Me.PictureBox4.Size = New System.Drawing.Size(76, 21)
    Me.PictureBox4.TabIndex = 36
    Me.PictureBox4.TabStop = False
    '
    'PictureBox5
    '
    Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PictureBox5.Location = New System.Drawing.Point(150, 116)
    Me.PictureBox5.Name = "PictureBox5"
    Me.PictureBox5.Size = New System.Drawing.Size(76, 21)
    Me.PictureBox5.TabIndex = 35
    Me.PictureBox5.TabStop = False
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(9, 119)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(46, 17)
    Me.Label3.TabIndex = 34
    Me.Label3.Text = "Цвет 4"
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(9, 92)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(46, 17)
    Me.Label4.TabIndex = 33
    Me.Label4.Text = "Цвет 3"
    '
    'ComboBox3
    '
    Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox3.FormattingEnabled = True
    Me.ComboBox3.Location = New System.Drawing.Point(67, 89)
    Me.ComboBox3.Name = "ComboBox3"
    Me.ComboBox3.Size = New System.Drawing.Size(66, 21)
    Me.ComboBox3.TabIndex = 32
    '
    'ComboBox4
    '
    Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox4.FormattingEnabled = True
    Me.ComboBox4.Location = New System.Drawing.Point(67, 116)
    Me.ComboBox4.Name = "ComboBox4"
    Me.ComboBox4.Size = New System.Drawing.Size(66, 21)
    Me.ComboBox4.TabIndex = 31
    '
    'cmdOk
    '
    Me.cmdOk.Location = New System.Drawing.Point(12, 143)
    Me.cmdOk.Name = "cmdOk"
    Me.cmdOk.Size = New System.Drawing.Size(87, 21)
    Me.cmdOk.TabIndex = 30
    Me.cmdOk.Text = "Добавить"
    Me.cmdOk.UseVisualStyleBackColor = True
    '
    'PictureBox3
    '
    Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PictureBox3.Location = New System.Drawing.Point(150, 62)
    Me.PictureBox3.Name = "PictureBox3"
    Me.PictureBox3.Size = New System.Drawing.Size(76, 21)
    Me.PictureBox3.TabIndex = 29
    Me.PictureBox3.TabStop = False
    '
    'PictureBox2
    '
    Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PictureBox2.Location = New System.Drawing.Point(150, 35)
    Me.PictureBox2.Name = "PictureBox2"
    Me.PictureBox2.Size = New System.Drawing.Size(76, 21)
    Me.PictureBox2.TabIndex = 28
    Me.PictureBox2.TabStop = False
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(9, 65)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(46, 17)
    Me.Label2.TabIndex = 27
    Me.Label2.Text = "Цвет 2"
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(9, 38)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(46, 17)
    Me.Label1.TabIndex = 26
    Me.Label1.Text = "Цвет 1"
    '
    'ComboBox2
    '
    Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox2.FormattingEnabled = True
    Me.ComboBox2.Location = New System.Drawing.Point(67, 62)
    Me.ComboBox2.Name = "ComboBox2"
    Me.ComboBox2.Size = New System.Drawing.Size(66, 21)
    Me.ComboBox2.TabIndex = 25
    '
    'ComboBox1
    '
    Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox1.FormattingEnabled = True
    Me.ComboBox1.Location = New System.Drawing.Point(67, 35)
    Me.ComboBox1.Name = "ComboBox1"
    Me.ComboBox1.Size = New System.Drawing.Size(66, 21)
    Me.ComboBox1.TabIndex = 24
    '
    'cmdCancel
    '
    Me.cmdCancel.Location = New System.Drawing.Point(139, 143)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(87, 21)
    Me.cmdCancel.TabIndex = 37
    Me.cmdCancel.Text = "Отмена"
    Me.cmdCancel.UseVisualStyleBackColor = True
    '
    'frmAdd
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(240, 176)
    Me.ControlBox = False
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.PictureBox4)
    Me.Controls.Add(Me.PictureBox5)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.ComboBox3)
    Me.Controls.Add(Me.ComboBox4)
    Me.Controls.Add(Me.cmdOk)
    Me.Controls.Add(Me.PictureBox3)
    Me.Controls.Add(Me.PictureBox2)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.ComboBox2)
    Me.Controls.Add(Me.ComboBox1)
    Me.Controls.Add(Me.TextBox1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Name = "frmAdd"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Добавить"
    CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
  Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
  Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
  Friend WithEvents cmdOk As System.Windows.Forms.Button
  Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
  Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
  Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
  Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
