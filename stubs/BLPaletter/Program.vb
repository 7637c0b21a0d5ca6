' A stand-in for BLPaletter.exe, the outside converter that BLPPaletterGUI's Save runs, which can't
' be had here. It takes the same arguments, BLPaletter.exe <input> <output.blp> <number> -p|-j, and
' writes a BLP1 file with SixLabors.ImageSharp doing the image work.
Imports System.IO
Imports SixLabors.ImageSharp
Imports SixLabors.ImageSharp.Formats.Jpeg
Imports SixLabors.ImageSharp.PixelFormats
Imports SixLabors.ImageSharp.Processing
Imports SixLabors.ImageSharp.Processing.Processors.Quantization

Module Program
    Private Const HeaderSize As Integer = 156

    Function Main(args As String()) As Integer
        Dim number As Integer
        If args.Length <> 4 OrElse (args(3) <> "-p" AndAlso args(3) <> "-j") OrElse Not Integer.TryParse(args(2), number) Then
            Return Fail("usage: BLPaletter.exe <input> <output.blp> <number> -p|-j")
        End If
        Dim jpeg As Boolean = args(3) = "-j"
        If jpeg AndAlso (number < 1 OrElse number > 100) Then Return Fail("the JPEG quality must be between 1 and 100")
        If Not jpeg AndAlso (number < 16 OrElse number > 256) Then Return Fail("the palette size must be between 16 and 256")
        Dim picture As Image(Of Rgba32)
        Try
            picture = If(args(0).EndsWith(".blp", StringComparison.OrdinalIgnoreCase), ReadBlp(args(0)), Image.Load(Of Rgba32)(args(0)))
        Catch ex As Exception
            Return Fail("cannot read " & args(0) & ": " & ex.Message)
        End Try
        Using picture
            If Not IsPowerOf2(picture.Width) OrElse Not IsPowerOf2(picture.Height) Then
                Return Fail(String.Format("the sides must be powers of 2, not {0}x{1}", picture.Width, picture.Height))
            End If
            File.WriteAllBytes(args(1), If(jpeg, JpegBlp(picture, number), PaletteBlp(picture, number)))
        End Using
        Return 0
    End Function

    Private Function Fail(message As String) As Integer
        Console.Error.WriteLine("BLPaletter: " & message)
        Return 1
    End Function

    Private Function IsPowerOf2(side As Integer) As Boolean
        Return side > 0 AndAlso (side And (side - 1)) = 0
    End Function

    ' The sides of each mip level: each halves both sides of the one before, down to 1.
    Private Function LevelSizes(picture As Image(Of Rgba32)) As List(Of Size)
        Dim sizes As New List(Of Size) From {picture.Size()}
        While sizes.Count < 16 AndAlso (sizes.Last().Width > 1 OrElse sizes.Last().Height > 1)
            sizes.Add(New Size(Math.Max(1, sizes.Last().Width \ 2), Math.Max(1, sizes.Last().Height \ 2)))
        End While
        Return sizes
    End Function

    Private Function JpegBlp(picture As Image(Of Rgba32), quality As Integer) As Byte()
        Dim levels As New List(Of Byte())
        For Each level In LevelSizes(picture)
            Using scaled = picture.Clone(Sub(c) c.Resize(level)), encoded As New MemoryStream()
                scaled.SaveAsJpeg(encoded, New JpegEncoder With {.Quality = quality})
                levels.Add(encoded.ToArray())
            End Using
        Next
        ' No JPEG header is shared: each level is a whole JPEG.
        Return Blp(0, False, picture.Size(), BitConverter.GetBytes(0), levels)
    End Function

    Private Function PaletteBlp(picture As Image(Of Rgba32), colours As Integer) As Byte()
        Dim hasAlpha As Boolean = False
        For y As Integer = 0 To picture.Height - 1
            For x As Integer = 0 To picture.Width - 1
                If picture(x, y).A < 255 Then hasAlpha = True
            Next
        Next
        Using quantized = picture.Clone(Sub(c) c.Quantize(New WuQuantizer(New QuantizerOptions With {.MaxColors = colours})))
            Dim palette As New Dictionary(Of Rgba32, Integer)
            Dim levels As New List(Of Byte())
            For Each level In LevelSizes(picture)
                ' Nearest-neighbour scaling keeps every pixel one of the quantized colours.
                Using scaled = quantized.Clone(Sub(c) c.Resize(level.Width, level.Height, KnownResamplers.NearestNeighbor))
                    Dim count As Integer = level.Width * level.Height
                    Dim data(If(hasAlpha, 2 * count, count) - 1) As Byte
                    For y As Integer = 0 To level.Height - 1
                        For x As Integer = 0 To level.Width - 1
                            Dim pixel As Rgba32 = scaled(x, y)
                            Dim index As Integer
                            If Not palette.TryGetValue(pixel, index) Then
                                index = palette.Count
                                palette.Add(pixel, index)
                            End If
                            data(y * level.Width + x) = CByte(index)
                            If hasAlpha Then data(count + y * level.Width + x) = pixel.A
                        Next
                    Next
                    levels.Add(data)
                End Using
            Next
            Dim entries(1023) As Byte
            For Each entry In palette
                entries(4 * entry.Value) = entry.Key.B
                entries(4 * entry.Value + 1) = entry.Key.G
                entries(4 * entry.Value + 2) = entry.Key.R
                entries(4 * entry.Value + 3) = entry.Key.A
            Next
            Return Blp(1, hasAlpha, picture.Size(), entries, levels)
        End Using
    End Function

    ' The BLP1 header, then what comes before the levels (the palette or the JPEG header), then the levels.
    Private Function Blp(compression As Integer, hasAlpha As Boolean, size As Size, beforeLevels As Byte(), levels As List(Of Byte())) As Byte()
        Using output As New MemoryStream(), writer As New BinaryWriter(output)
            writer.Write(Text.Encoding.ASCII.GetBytes("BLP1"))
            For Each value As Integer In {compression, If(hasAlpha, 8, 0), size.Width, size.Height, If(hasAlpha, 4, 5), 1}
                writer.Write(value)
            Next
            Dim offset As Integer = HeaderSize + beforeLevels.Length
            For i As Integer = 0 To 15
                writer.Write(If(i < levels.Count, offset, 0))
                If i < levels.Count Then offset += levels(i).Length
            Next
            For i As Integer = 0 To 15
                writer.Write(If(i < levels.Count, levels(i).Length, 0))
            Next
            writer.Write(beforeLevels)
            levels.ForEach(AddressOf writer.Write)
            writer.Flush()
            Return output.ToArray()
        End Using
    End Function

    ' The first level of a BLP1 file as Blp writes it.
    Private Function ReadBlp(path As String) As Image(Of Rgba32)
        Using reader As New BinaryReader(File.OpenRead(path))
            If Text.Encoding.ASCII.GetString(reader.ReadBytes(4)) <> "BLP1" Then Throw New InvalidDataException("not a BLP1 file")
            Dim compression As Integer = reader.ReadInt32()
            Dim hasAlpha As Boolean = reader.ReadInt32() = 8
            Dim width As Integer = reader.ReadInt32()
            Dim height As Integer = reader.ReadInt32()
            reader.ReadBytes(8)
            Dim offset As Integer = reader.ReadInt32()
            reader.ReadBytes(60)
            Dim length As Integer = reader.ReadInt32()
            reader.ReadBytes(60)
            If compression = 0 Then
                Dim header As Byte() = reader.ReadBytes(reader.ReadInt32())
                reader.BaseStream.Position = offset
                Return Image.Load(Of Rgba32)(New MemoryStream(header.Concat(reader.ReadBytes(length)).ToArray()))
            End If
            Dim palette As Byte() = reader.ReadBytes(1024)
            reader.BaseStream.Position = offset
            Dim data As Byte() = reader.ReadBytes(length)
            Dim picture As New Image(Of Rgba32)(width, height)
            For y As Integer = 0 To height - 1
                For x As Integer = 0 To width - 1
                    Dim index As Integer = 4 * data(y * width + x)
                    picture(x, y) = New Rgba32(palette(index + 2), palette(index + 1), palette(index), If(hasAlpha, data(width * height + y * width + x), CByte(255)))
                Next
            Next
            Return picture
        End Using
    End Function
End Module
