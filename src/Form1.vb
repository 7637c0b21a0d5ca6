''' <summary>
''' A form that collects a source image path, an output file name and either a JPEG compression
''' value or a palette size, and builds them into a command line for BLPaletter.exe. The focus
''' handlers tidy the output name and palette size as the user leaves those boxes, and the help
''' buttons only show message boxes. Clicking Save puts the output file in the source file's folder,
''' runs the command and waits for it to finish.
''' </summary>
Public Class Form1
    Private Sub Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Open.Click
        If OpenFile.ShowDialog() = DialogResult.OK Then
            ' The path is only filled in when the dialog returns OK, so cancelling keeps whatever
            ' was typed before.
            OpenName.Text = OpenFile.FileName
        End If
    End Sub

    Private Sub SaveName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveName.GotFocus
        ' Selecting all text on focus lets the user type a new name that replaces the old one.
        SaveName.SelectAll()
    End Sub

    Private Sub SaveName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveName.LostFocus
        ' EndsWith ignores case here, so "a.BLP" stays as typed, and an empty box becomes ".blp".
        If Not SaveName.Text.EndsWith(".blp", StringComparison.OrdinalIgnoreCase) Then
            SaveName.Text = SaveName.Text + ".blp"
        End If
    End Sub

    Private Sub SaveNameHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveNameHelp.Click
        MessageBox.Show("Type the name the new blp will have. .blp will automatically be appended to your filename if you do not place it there. The file will be placed in the same directory as the original file.")
    End Sub

    Private Sub JPEGBoxHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JPEGBoxHelp.Click
        MessageBox.Show("This program will automatically use a palette rather than jpeg compression. Check this box to use jpeg compression instead of indexed colors.")
    End Sub

    Private Sub PalletteSize_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PalletteSize.LostFocus
        Dim paletteColours As Integer
        ' TryParse runs first so that the Integer.Parse calls below never see text that cannot be
        ' parsed. For example, "abc" becomes 256, "300" is clamped to 256, "8" is raised to 16 and
        ' "64" stays as typed.
        If Not Integer.TryParse(PalletteSize.Text, paletteColours) Then
            PalletteSize.Text = "256"
        End If
        If Integer.Parse(PalletteSize.Text) > 256 Then
            PalletteSize.Text = "256"
        End If
        If Integer.Parse(PalletteSize.Text) < 16 Then
            PalletteSize.Text = "16"
        End If
    End Sub

    Private Sub PalletteSizeHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PalletteSizeHelp.Click
        MessageBox.Show("This value is only used if not using JPEG compression. It determines the number of colours in the palette used. It must be an integer between 16 and 256. A lower number will decrease the size of the file at the expense of quality, the inverse is true for larger numbers.")
    End Sub

    Private Sub CompressionHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompressionHelp.Click
        MessageBox.Show("This value is only used when JPEG compression is selected. It determines the compression ratio. It must be an integer between 1 and 100. Lower numbers will decrease file size at the expense of quality, the inverse is true for higher numbers.")
    End Sub

    Private Sub OpenNameHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenNameHelp.Click
        MessageBox.Show("This field should contain the path of the file you wish to convert. Use the open button to fill in the path automatically from a fil opening dialog. The file must be in blp, jpg, or tga format and must have dimensions that are a power of 2.")
    End Sub

    Private Sub OpenHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenHelp.Click
        MessageBox.Show("Creates a file opening dialog that can be used to automatically fill in the path of the file you wish to convert for the first text field. The file must be in blp, jpg, or tga format and must have dimensions that are a power of 2.")
    End Sub

    Private Sub SaveButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButtonHelp.Click
        MessageBox.Show("Sends the command to your system to convert the file based on the options you selected. Ensure all fields are filled in completely and correctly or this will cause an error and not convert the file.")
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' Each path is wrapped in quotation marks in the command, so a quote inside a name would
        ' end that argument early.
        If OpenName.Text.Contains(ControlChars.Quote) OrElse SaveName.Text.Contains(ControlChars.Quote) Then
            MessageBox.Show("File names may not contain quotation marks.")
            Exit Sub
        End If
        Dim shellCommand As String = "BLPaletter.exe " + ControlChars.Quote
        ' This is everything up to and including the last backslash or slash, e.g. "C:\img\a.tga"
        ' gives "C:\img\" and "/img/a.tga" gives "/img/". With neither, LastIndexOfAny returns -1,
        ' so this is empty and the output name is used as typed.
        Dim directory As String = OpenName.Text.Substring(0, OpenName.Text.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
        ' Arguments go in the order source, destination, number, flag. For example, "C:\img\a.tga"
        ' with "b.blp" and palette 64 gives: BLPaletter.exe "C:\img\a.tga" "C:\img\b.blp" 64 -p
        shellCommand += OpenName.Text + ControlChars.Quote + " " + ControlChars.Quote
        shellCommand += directory + SaveName.Text + ControlChars.Quote + " "
        If JPEGBox.Checked Then
            ' The compression control's value is passed as the number before the -j flag.
            shellCommand += Compression.Value.ToString + " "
            shellCommand += "-j"
        Else
            ' The palette text is used as it stands. It is only checked and clamped when that box
            ' loses focus.
            shellCommand += PalletteSize.Text + " "
            shellCommand += "-p"
        End If
        ' Passing True for Wait blocks this handler until the launched process exits, and
        ' NormalNoFocus keeps its window from taking focus. The exit code is not checked, so the
        ' message below appears whether or not the conversion worked.
        Shell(shellCommand, AppWinStyle.NormalNoFocus, True)
        MessageBox.Show("The following shell command has been executed: " + ControlChars.CrLf + shellCommand + ControlChars.CrLf + ControlChars.CrLf _
                        + "If your picture was not converted, ensure that all fields were filled in correctly and that the picture is a jpg, tga, or bmp with dimensions that are powers of 2")
    End Sub
End Class
