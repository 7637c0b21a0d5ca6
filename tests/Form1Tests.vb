Imports System.IO
Imports System.Reflection
Imports SixLabors.ImageSharp
Imports SixLabors.ImageSharp.PixelFormats
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Closes the modal window that a click opens, from a timer on the form's own thread.
Friend Module Modal
    ''' <summary>
    ''' Starts a 100 ms timer before running click, because the modal window the click opens runs
    ''' its own message loop on this thread and still dispatches the timer's ticks. The first tick
    ''' that finds a visible open form other than owner hands it to answerWith, which must close it
    ''' so that click can return. The function returns whether any window was answered, so False
    ''' means click opened none.
    ''' </summary>
    Function Answer(owner As Form, click As Action, answerWith As Action(Of Form)) As Boolean
        Dim answered As Boolean = False
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    If open IsNot owner AndAlso open.Visible Then
                        ' Stopping the timer before answerWith keeps a later tick, fired while
                        ' answerWith pumps messages, from answering the same window again.
                        timer.Stop()
                        answered = True
                        answerWith(open)
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        Try
            click()
        Finally
            ' Disposing in Finally means a click that throws leaves no timer ticking into the next
            ' test.
            timer.Dispose()
        End Try
        Return answered
    End Function

    ' The text of the message box that click shows, or Nothing where it shows none.
    Function MessageOf(owner As Form, click As Action) As String
        Dim text As String = Nothing
        Answer(owner, click,
               Sub(box)
                   ' The text is read by reflection from the box's private field msgbox_text, and
                   ' closing the box then lets click return.
                   text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                   box.Close()
               End Sub)
        ' The text stays Nothing when no window appeared while click ran.
        Return text
    End Function
End Module

''' <summary>
''' xUnit builds a new instance for each test and calls Dispose after it, so every test gets a fresh
''' Form1 and an empty folder of its own.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1()
    ''' <summary>
    ''' Each instance gets a randomly named folder under the temp path, and Dispose deletes it
    ''' recursively along with whatever Save wrote there.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    ''' <summary>
    ''' Runs once before the first test. Putting the test output folder first on PATH means a
    ''' BLPaletter.exe placed there is found ahead of any other.
    ''' </summary>
    Shared Sub New()
        ' Save runs BLPaletter.exe by name, as the README's start command finds it: on PATH.
        Environment.SetEnvironmentVariable("PATH", AppDomain.CurrentDomain.BaseDirectory & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Public Sub New()
        ' The form is shown and its events pumped so its handle exists and its controls can take
        ' focus, because focus does not move to a hidden control.
        form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    Private Sub MoveFocus(toControl As Control)
        toControl.Focus()
        ' DoEvents lets the events raised by the focus change run before the test reads what they
        ' changed.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub StartOpensForm1AsMainWindowAndStaysUp()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BLPPaletterGUI.exe")
        ' Starts the program under mono and polls xwininfo every 500 ms, up to 60 times (30 s),
        ' for a window with this title. It stops early if the process exits, then checks that the
        ' process is still running a second later.
        Using program As Process = Process.Start(New ProcessStartInfo("mono", Chr(34) & exe & Chr(34)) With {.UseShellExecute = False})
            Try
                Dim shown As Boolean = False
                For attempt As Integer = 1 To 60
                    Threading.Thread.Sleep(500)
                    Dim windows As Process = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    ' The quotes match the whole window name as the tree listing prints it, not a
                    ' longer title that only contains it.
                    shown = windows.StandardOutput.ReadToEnd().Contains("""BLP Paletter GUI""")
                    windows.WaitForExit()
                    If shown OrElse program.HasExited Then Exit For
                Next
                Assert.True(shown, "the window BLP Paletter GUI did not come up")
                Threading.Thread.Sleep(1000)
                Assert.False(program.HasExited, "the program did not stay up")
            Finally
                ' Kill runs in Finally so a failed assertion leaves no GUI process behind.
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub OpenPutsTheChosenPathInTheFirstFieldAndCancelKeepsIt()
        ' GetTempFileName creates the file, so the chosen path exists when the open dialog checks
        ' it.
        Dim chosen As String = Path.GetTempFileName()
        Try
            ' Reads the private fields of the FileDialog behind form.OpenFile by reflection. The
            ' lookups run inside the tick, while the dialog is open.
            Dim dialogField = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form.OpenFile)
            Assert.True(Answer(form, AddressOf form.Open.PerformClick,
                               Sub(dialog)
                                   ' Typing the path and pressing the open button accepts the
                                   ' dialog as a user would, so OpenName must then hold exactly
                                   ' that path.
                                   CType(dialogField("fileNameComboBox"), ComboBox).Text = chosen
                                   CType(dialogField("openSaveButton"), Button).PerformClick()
                               End Sub))
            Assert.Equal(chosen, form.OpenName.Text)

            ' Cancelling the dialog must leave whatever the field already held.
            form.OpenName.Text = "kept"
            Assert.True(Answer(form, AddressOf form.Open.PerformClick,
                               Sub(dialog) CType(dialogField("cancelButton"), Button).PerformClick()))
            Assert.Equal("kept", form.OpenName.Text)
        Finally
            File.Delete(chosen)
        End Try
    End Sub

    <Theory>
    <InlineData("Icon", "Icon.blp")>
    <InlineData("Icon.BLP", "Icon.BLP")>
    Public Sub OutputNameIsSelectedOnEntryAndGetsBlpOnLeaving(typed As String, expected As String)
        form.SaveName.Text = typed
        ' Clearing the selection first makes the SelectionLength check prove that entering the
        ' field selected all of it. For "Icon" the selection must be 4 characters, and leaving
        ' must give "Icon.blp". "Icon.BLP" stays as it is, so the extension check ignores case.
        form.SaveName.Select(0, 0)
        MoveFocus(form.SaveName)
        Assert.Equal(typed.Length, form.SaveName.SelectionLength)
        MoveFocus(form.OpenName)
        Assert.Equal(expected, form.SaveName.Text)
    End Sub

    <Theory>
    <InlineData("many", "256")>
    <InlineData("300", "256")>
    <InlineData("5", "16")>
    <InlineData("100", "100")>
    Public Sub PaletteSizeIsBroughtBetween16And256OnLeaving(typed As String, expected As String)
        ' The field is focused first so that moving to OpenName raises its leave handling. The
        ' cases expect text that is not a number to become 256, 300 to be clamped to 256, 5 to be
        ' raised to 16, and 100 to be kept.
        MoveFocus(form.PalletteSize)
        form.PalletteSize.Text = typed
        MoveFocus(form.OpenName)
        Assert.Equal(expected, form.PalletteSize.Text)
    End Sub

    <Fact>
    Public Sub EachHelpButtonShowsItsOwnExplanation()
        Dim explanations As New Dictionary(Of Button, String) From {
            {form.OpenNameHelp, "path of the file you wish to convert"},
            {form.SaveNameHelp, "name the new blp will have"},
            {form.JPEGBoxHelp, "jpeg compression instead of indexed colors"},
            {form.PalletteSizeHelp, "number of colours in the palette"},
            {form.CompressionHelp, "compression ratio"},
            {form.OpenHelp, "Creates a file opening dialog"},
            {form.SaveButtonHelp, "Sends the command to your system"}}
        For Each help In explanations
            ' Contains only requires the phrase to appear, so the box may carry more text than the
            ' phrase.
            Assert.Contains(help.Value, MessageOf(form, AddressOf help.Key.PerformClick))
        Next
    End Sub

    ' Makes a picture with many colours in the folder, and fills in Form1 to convert it to Icon.blp.
    Private Function MakePicture(name As String, width As Integer, height As Integer) As String
        Dim picturePath As String = Path.Combine(folder, name)
        Using picture As New Image(Of Rgba32)(width, height)
            For y As Integer = 0 To height - 1
                For x As Integer = 0 To width - 1
                    ' With sides of at most 64, every channel stays within a byte; for example,
                    ' pixel (3,5) is (12,20,15). The many distinct colours mean quantizing cannot
                    ' collapse the picture to one colour. Save picks the file format from the
                    ' extension.
                    picture(x, y) = New Rgba32(CByte(4 * x), CByte(4 * y), CByte((x * y) Mod 256))
                Next
            Next
            picture.Save(picturePath)
        End Using
        form.OpenName.Text = picturePath
        form.SaveName.Text = "Icon.blp"
        Return Path.Combine(folder, "Icon.blp")
    End Function

    ' The 38 numbers that follow "BLP1" in a BLP1 file's header.
    Private Function HeaderOf(blp As Byte()) As Integer()
        Assert.Equal("BLP1", Text.Encoding.ASCII.GetString(blp, 0, 4))
        ' Counting from 0, numbers 6 to 21 are the level offsets and 22 to 37 the level lengths,
        ' so header(6) and header(22) locate the first level. 4 + 38*4 = 156 bytes, which is where
        ' the palette or JPEG header starts.
        Return Enumerable.Range(0, 38).Select(Function(i) BitConverter.ToInt32(blp, 4 + 4 * i)).ToArray()
    End Function

    <Fact>
    Public Sub SaveInPaletteModeWritesAPalettedBlpBesideTheTga()
        Dim blpPath As String = MakePicture("picture.tga", 64, 32)
        form.PalletteSize.Text = "32"
        ' The message shown after Save must contain the palette flag. The size 32 is inside the
        ' accepted 16 to 256 range, so it is not changed on leaving.
        Assert.Contains("-p", MessageOf(form, AddressOf form.SaveButton.PerformClick))
        Dim blp As Byte() = File.ReadAllBytes(blpPath)
        Dim header As Integer() = HeaderOf(blp)
        ' Compression 1 and 0 alpha bits are expected, because every pixel of the picture is
        ' opaque.
        Assert.Equal({1, 0, 64, 32, 5, 1}, header.Take(6))
        ' Halving 64x32 down to 1x1 gives 64x32, 32x16, 16x8, 8x4, 4x2, 2x1 and 1x1, which is
        ' seven levels with a non-zero length.
        Assert.Equal(7, header.Skip(22).Count(Function(size) size > 0))
        Dim level As Byte() = blp.Skip(header(6)).Take(header(22)).ToArray()
        ' One index byte per pixel and no alpha bytes gives 64*32 = 2048 bytes.
        Assert.Equal(64 * 32, level.Length)
        ' With 32 colours the indices run from 0 to 31, and a maximum of at least 1 shows that
        ' more than one colour was used.
        Assert.InRange(level.Max(), CByte(1), CByte(31))
    End Sub

    <Fact>
    Public Sub SaveInJpegModeWritesABlpWhoseFirstLevelDecodesToTheJpegsSize()
        Dim blpPath As String = MakePicture("picture.jpg", 64, 64)
        form.JPEGBox.Checked = True
        Assert.Contains("-j", MessageOf(form, AddressOf form.SaveButton.PerformClick))
        Dim blp As Byte() = File.ReadAllBytes(blpPath)
        Dim header As Integer() = HeaderOf(blp)
        Assert.Equal({0, 0, 64, 64, 5, 1}, header.Take(6))
        ' In JPEG mode the Int32 at 156 is the length of the shared header, whose bytes start at
        ' 160. Joining that header with the first level must give a JPEG that decodes to 64x64.
        Dim sharedHeader As Integer = BitConverter.ToInt32(blp, 156)
        Dim jpeg As Byte() = blp.Skip(160).Take(sharedHeader).Concat(blp.Skip(header(6)).Take(header(22))).ToArray()
        Using level As Image = Image.Load(jpeg)
            Assert.Equal(New Size(64, 64), level.Size())
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesNothingForSidesThatAreNoPowersOf2()
        ' A side of 48 is not a power of 2, so Save must show some message and must not create the
        ' file.
        Dim blpPath As String = MakePicture("picture.tga", 48, 64)
        Assert.NotNull(MessageOf(form, AddressOf form.SaveButton.PerformClick))
        Assert.False(File.Exists(blpPath))
    End Sub

    <Fact>
    Public Sub SaveRefusesANameWithAQuotationMarkAndRunsNothing()
        MakePicture("picture.tga", 64, 64)
        form.SaveName.Text = "Ic" & Chr(34) & "on.blp"
        ' The message must match exactly, and the folder must hold no .blp file afterwards.
        Assert.Equal("File names may not contain quotation marks.", MessageOf(form, AddressOf form.SaveButton.PerformClick))
        Assert.Empty(Directory.GetFiles(folder, "*.blp"))
    End Sub
End Class
