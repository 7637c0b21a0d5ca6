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
        Me.SaveNameHelp = New System.Windows.Forms.Button
        Me.JPEGBox = New System.Windows.Forms.CheckBox
        Me.JPEGBoxHelp = New System.Windows.Forms.Button
        Me.PalletteSize = New System.Windows.Forms.ComboBox
        Me.PalletteSizeHelp = New System.Windows.Forms.Button
        Me.Compression = New System.Windows.Forms.NumericUpDown
        Me.CompressionHelp = New System.Windows.Forms.Button
        Me.OpenNameHelp = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.OpenHelp = New System.Windows.Forms.Button
        Me.SaveButtonHelp = New System.Windows.Forms.Button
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
        'SaveNameHelp
        '
        Me.SaveNameHelp.Location = New System.Drawing.Point(205, 36)
        Me.SaveNameHelp.Name = "SaveNameHelp"
        Me.SaveNameHelp.Size = New System.Drawing.Size(23, 23)
        Me.SaveNameHelp.TabIndex = 3
        Me.SaveNameHelp.Text = "?"
        Me.SaveNameHelp.UseVisualStyleBackColor = True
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
        'JPEGBoxHelp
        '
        Me.JPEGBoxHelp.Location = New System.Drawing.Point(205, 61)
        Me.JPEGBoxHelp.Name = "JPEGBoxHelp"
        Me.JPEGBoxHelp.Size = New System.Drawing.Size(23, 23)
        Me.JPEGBoxHelp.TabIndex = 5
        Me.JPEGBoxHelp.Text = "?"
        Me.JPEGBoxHelp.UseVisualStyleBackColor = True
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
        'PalletteSizeHelp
        '
        Me.PalletteSizeHelp.Location = New System.Drawing.Point(205, 87)
        Me.PalletteSizeHelp.Name = "PalletteSizeHelp"
        Me.PalletteSizeHelp.Size = New System.Drawing.Size(23, 23)
        Me.PalletteSizeHelp.TabIndex = 7
        Me.PalletteSizeHelp.Text = "?"
        Me.PalletteSizeHelp.UseVisualStyleBackColor = True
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
        'CompressionHelp
        '
        Me.CompressionHelp.Location = New System.Drawing.Point(205, 113)
        Me.CompressionHelp.Name = "CompressionHelp"
        Me.CompressionHelp.Size = New System.Drawing.Size(23, 23)
        Me.CompressionHelp.TabIndex = 9
        Me.CompressionHelp.Text = "?"
        Me.CompressionHelp.UseVisualStyleBackColor = True
        '
        'OpenNameHelp
        '
        Me.OpenNameHelp.Location = New System.Drawing.Point(205, 10)
        Me.OpenNameHelp.Name = "OpenNameHelp"
        Me.OpenNameHelp.Size = New System.Drawing.Size(23, 23)
        Me.OpenNameHelp.TabIndex = 10
        Me.OpenNameHelp.Text = "?"
        Me.OpenNameHelp.UseVisualStyleBackColor = True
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
        'OpenHelp
        '
        Me.OpenHelp.Location = New System.Drawing.Point(205, 142)
        Me.OpenHelp.Name = "OpenHelp"
        Me.OpenHelp.Size = New System.Drawing.Size(23, 23)
        Me.OpenHelp.TabIndex = 12
        Me.OpenHelp.Text = "?"
        Me.OpenHelp.UseVisualStyleBackColor = True
        '
        'SaveButtonHelp
        '
        Me.SaveButtonHelp.Location = New System.Drawing.Point(206, 171)
        Me.SaveButtonHelp.Name = "SaveButtonHelp"
        Me.SaveButtonHelp.Size = New System.Drawing.Size(23, 23)
        Me.SaveButtonHelp.TabIndex = 13
        Me.SaveButtonHelp.Text = "?"
        Me.SaveButtonHelp.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(241, 206)
        Me.Controls.Add(Me.SaveButtonHelp)
        Me.Controls.Add(Me.OpenHelp)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.OpenNameHelp)
        Me.Controls.Add(Me.CompressionHelp)
        Me.Controls.Add(Me.Compression)
        Me.Controls.Add(Me.PalletteSizeHelp)
        Me.Controls.Add(Me.PalletteSize)
        Me.Controls.Add(Me.JPEGBoxHelp)
        Me.Controls.Add(Me.JPEGBox)
        Me.Controls.Add(Me.SaveNameHelp)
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
    Friend WithEvents SaveNameHelp As System.Windows.Forms.Button
    Friend WithEvents JPEGBox As System.Windows.Forms.CheckBox
    Friend WithEvents JPEGBoxHelp As System.Windows.Forms.Button
    Friend WithEvents PalletteSize As System.Windows.Forms.ComboBox
    Friend WithEvents PalletteSizeHelp As System.Windows.Forms.Button
    Friend WithEvents Compression As System.Windows.Forms.NumericUpDown
    Friend WithEvents CompressionHelp As System.Windows.Forms.Button
    Friend WithEvents OpenNameHelp As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents OpenHelp As System.Windows.Forms.Button
    Friend WithEvents SaveButtonHelp As System.Windows.Forms.Button

End Class
