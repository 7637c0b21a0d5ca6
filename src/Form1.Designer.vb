<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.OpenName = New System.Windows.Forms.TextBox
        Me.SaveName = New System.Windows.Forms.TextBox
        Me.Open = New System.Windows.Forms.Button
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.JPEGBox = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.PalletteSize = New System.Windows.Forms.ComboBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Compression = New System.Windows.Forms.NumericUpDown
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        CType(Me.Compression, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenName
        '
        Me.OpenName.Location = New System.Drawing.Point(12, 12)
        Me.OpenName.Name = "OpenName"
        Me.OpenName.Size = New System.Drawing.Size(187, 20)
        Me.OpenName.TabIndex = 0
        Me.OpenName.Text = "C:/"
        '
        'SaveName
        '
        Me.SaveName.Location = New System.Drawing.Point(12, 38)
        Me.SaveName.Name = "SaveName"
        Me.SaveName.Size = New System.Drawing.Size(187, 20)
        Me.SaveName.TabIndex = 1
        Me.SaveName.Text = "Icon.blp"
        '
        'Open
        '
        Me.Open.Location = New System.Drawing.Point(12, 142)
        Me.Open.Name = "Open"
        Me.Open.Size = New System.Drawing.Size(187, 23)
        Me.Open.TabIndex = 2
        Me.Open.Text = "Open"
        Me.Open.UseVisualStyleBackColor = True
        '
        'OpenFile
        '
        Me.OpenFile.InitialDirectory = "./"
        Me.OpenFile.Title = "File to Convert"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(205, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "?"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'JPEGBox
        '
        Me.JPEGBox.AutoSize = True
        Me.JPEGBox.Location = New System.Drawing.Point(13, 65)
        Me.JPEGBox.Name = "JPEGBox"
        Me.JPEGBox.Size = New System.Drawing.Size(138, 17)
        Me.JPEGBox.TabIndex = 4
        Me.JPEGBox.Text = "Use JPEG Compression"
        Me.JPEGBox.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(205, 61)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(23, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "?"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PalletteSize
        '
        Me.PalletteSize.FormattingEnabled = True
        Me.PalletteSize.Items.AddRange(New Object() {"16", "32", "64", "128", "256"})
        Me.PalletteSize.Location = New System.Drawing.Point(12, 89)
        Me.PalletteSize.Name = "PalletteSize"
        Me.PalletteSize.Size = New System.Drawing.Size(187, 21)
        Me.PalletteSize.TabIndex = 6
        Me.PalletteSize.Text = "256"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(205, 87)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(23, 23)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "?"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Compression
        '
        Me.Compression.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Compression.Location = New System.Drawing.Point(13, 116)
        Me.Compression.Name = "Compression"
        Me.Compression.Size = New System.Drawing.Size(186, 20)
        Me.Compression.TabIndex = 8
        Me.Compression.Value = New Decimal(New Integer() {75, 0, 0, 0})
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(205, 113)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(23, 23)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "?"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(205, 10)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(23, 23)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "?"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(13, 171)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(187, 23)
        Me.SaveButton.TabIndex = 11
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(205, 142)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(23, 23)
        Me.Button6.TabIndex = 12
        Me.Button6.Text = "?"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(206, 171)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(23, 23)
        Me.Button7.TabIndex = 13
        Me.Button7.Text = "?"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(241, 206)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Compression)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.PalletteSize)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.JPEGBox)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Open)
        Me.Controls.Add(Me.SaveName)
        Me.Controls.Add(Me.OpenName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "BLP Paletter GUI"
        CType(Me.Compression, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenName As System.Windows.Forms.TextBox
    Friend WithEvents SaveName As System.Windows.Forms.TextBox
    Friend WithEvents Open As System.Windows.Forms.Button
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents JPEGBox As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PalletteSize As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Compression As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button

End Class
