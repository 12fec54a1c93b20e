' Provides shared GDI+ helpers for images. They cover colour-matrix adjustment, stream resizing
' with JPEG encoding, loading and fitting files from disk, tiled or stretched drawing, outlined
' text, a shaded "gel drop" shape, overlays, rotation, thumbnails and colour lightening or
' darkening. LoadImage and CreateThumbnailToDisk both get their output rectangle from ScaleToFit,
' and CreateThumbnailToDisk loads its source through LoadImage. Resize works out a size and passes
' it to RenderAndEncode, which draws and writes the JPEG. DrawImage first routes the picture
' through SetOpacitySaturationBrightness to apply alpha, and DrawGelDrop gets its shades from
' LightenColor and DarkenColor. No mutable state is shared; the methods read only the three
' channel-weight constants, and most return new bitmaps that the caller must dispose.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.IO
Imports Newtonsoft.Json
Namespace Utility
    ''' <summary>
    ''' Class to image coordx
    ''' </summary>
    <System.Xml.Serialization.XmlType("VellaZa.Suite.Core.Utility.Image")>
    Public NotInheritable Class Image

#Region "Enumerators"

        ''' <summary>
        ''' Various drawing modes
        ''' </summary>
        ''' <remarks>DrawMode - [Clamp|TopRight|TileX|TileY|TileXY|StretchX|StretchY|StretchXY]</remarks>
        Public Enum DrawModes As Integer
            ''' <summary>
            ''' In DrawImage, Clamp draws the image at its own size at (x, y) and ignores the
            ''' display size. TopRight keeps y but puts the right edge at displayWidth. The Tile
            ''' modes repeat the image up to the display coordinates, and the Stretch modes scale it
            ''' to the display size on one or both axes.
            ''' </summary>
            Clamp
            TopRight
            TileX
            TileY
            TileXY
            StretchX
            StretchY
            StretchXY
        End Enum

        ''' <summary>
        ''' Quality Mode
        ''' </summary>
        ''' <remarks>QualityModes - [Default|Performance|HighQuality]</remarks>
        Public Enum QualityModes As Integer
            ''' <summary>
            ''' LoadImage has no branch for Default, so the Graphics object keeps its own
            ''' compositing, interpolation and smoothing settings.
            ''' </summary>
            [Default]
            Performance
            HighQuality
        End Enum

        ''' <summary>
        ''' Thumbnail Format
        ''' </summary>
        ''' <remarks>ImageFormat(JPG|PNG|GIF)</remarks>
        Public Enum ThumbnailFormat As Integer
            ''' <summary>
            ''' CreateThumbnailToDisk also uses these names as the file extension through ToString,
            ''' so PNG produces a ".PNG" file.
            ''' </summary>
            JPG
            PNG
            GIF
        End Enum

#End Region

#Region "Constants"

        ''' <summary>
        ''' RGB weights
        ''' </summary>
        ''' <remarks>ImageFormat(00.3086F|00.6094F|00.0820F)</remarks>
        Const WGT_RED As Single = 0.3086F
        ''' <summary>
        ''' The three weights sum to exactly 1.0. At saturation 0, each output channel becomes
        ''' 0.3086R + 0.6094G + 0.082B, so a pixel that is already gray stays the same gray.
        ''' </summary>
        Const WGT_GREEN As Single = 0.6094F
        Const BLUE_WGT As Single = 0.082F

#End Region

#Region "Methods"


        ''' <summary>
        ''' Adjust the brightness of the provided image or photo.
        ''' </summary>
        ''' <param name="image">The photo or image for adjustment.</param>
        ''' <param name="contrast">The contrast.</param>
        ''' <param name="brightness">The brightness.</param>
        ''' <returns>A <see cref="Image" /> instnace.</returns>
        Public Shared Function SetBrightness(ByVal image As Drawing.Image, ByVal contrast As Single, ByVal brightness As Single) As Drawing.Image
            ' A Nothing image gives Nothing back rather than an exception. Any other input
            ' produces a new bitmap, and the source is not modified.
            If image Is Nothing Then
                Return Nothing
            End If

            ' Set attributes
            Dim ia As ImageAttributes = New ImageAttributes()

            ' Set color matrix
            Dim cm As ColorMatrix = New ColorMatrix(
                {
                    New Single() {contrast, 0, 0, 0, 0},
                    New Single() {0, contrast, 0, 0, 0},
                    New Single() {0, 0, contrast, 0, 0},
                    New Single() {0, 0, 0, 1, 0},
                    New Single() {brightness, brightness, brightness, 0, 1}
                })

            ' Draw
            Dim r As Rectangle = Rectangle.Round(image.GetBounds(GraphicsUnit.Pixel))
            ' The matrix scales red, green and blue by contrast around black, leaves alpha
            ' unchanged, and adds brightness as an offset in the 0 to 1 colour range. With
            ' contrast 1 and brightness 0.1, a channel of 100 becomes about 125.5 (100 + 0.1 ×
            ' 255).
            Dim returnImage As Bitmap = New Bitmap(image.Width, image.Height)
            Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(returnImage)
            ' The matrix must be attached before DrawImage, because the attributes are read only
            ' during the draw call.
            ia.SetColorMatrix(cm)
            g.DrawImage(image, r, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, ia)
            g.Dispose()
            ia.Dispose()

            ' The caller owns the returned bitmap and must dispose it. The Graphics and attributes
            ' were released above.
            Return returnImage
        End Function

        ''' <summary>
        ''' Set image opacity saturation brightness
        ''' </summary>
        ''' <param name="image">image</param>
        ''' <param name="opacity">opacity - defaults to 1</param>
        ''' <param name="saturation">saturation - defaults to 1</param>
        ''' <param name="brightness">brightness - defaults to 1</param>
        ''' <returns>Image(Setoacitysaturationbrightness)</returns>
        ''' <remarks>You should check that theImage(CanOfImage - Setoacitysaturationbrightness)</remarks>
        Public Shared Function SetOpacitySaturationBrightness(ByVal image As Drawing.Image, Optional ByVal opacity As Single = 1,
                                   Optional ByVal saturation As Single = 1, Optional ByVal brightness As Single = 1) As Drawing.Image
            'Define defualt return image
            Dim returnImage As Bitmap = New Bitmap(image.Width, image.Height, PixelFormat.Format32bppPArgb)

            'Set Image attributes
            Dim attributes As ImageAttributes = New ImageAttributes()

            ' No Nothing check is made here, so a Nothing image fails at its first Width access
            ' above. ColorMatrix starts as the identity, and only the entries set below change it.
            Dim c As ColorMatrix = New ColorMatrix()

            ' sr is how far saturation falls short of 1. At saturation 1 every weighted term is
            ' zero and colours pass through unchanged. At 0.5, Matrix00 = 0.5 × 0.3086 + 0.5 =
            ' 0.6543 and Matrix01 = 0.1543, which moves each channel halfway toward gray. Values
            ' above 1 make sr negative and push colours further from gray.
            Dim sr As Single = 1 - saturation
            c.Matrix00 = sr * WGT_RED + saturation
            c.Matrix01 = sr * WGT_RED
            c.Matrix02 = sr * WGT_RED
            c.Matrix10 = sr * WGT_GREEN
            c.Matrix11 = sr * WGT_GREEN + saturation
            c.Matrix12 = sr * WGT_GREEN
            c.Matrix20 = sr * BLUE_WGT
            c.Matrix21 = sr * BLUE_WGT
            c.Matrix22 = sr * BLUE_WGT + saturation
            ' Opacity multiplies the alpha channel, so 0.5 halves every pixel's alpha. DrawImage
            ' relies on this to apply its alpha argument.
            c.Matrix33 = opacity
            ' Brightness is stored as an offset from 1, so the default of 1 adds nothing. A value
            ' of 1.2 adds 0.2 of full range, about 51 levels, to each colour channel.
            c.Matrix40 = brightness - 1
            c.Matrix41 = brightness - 1
            c.Matrix42 = brightness - 1

            ' ColorAdjustType.Bitmap limits the matrix to bitmap drawing, which is the category
            ' the DrawImage call below uses.
            attributes.SetColorMatrix(c, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)

            ' The output is premultiplied 32-bit ARGB, so a reduced opacity is kept as real
            ' transparency in the returned bitmap.
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(returnImage)
                g.DrawImage(image, New Rectangle(0, 0, image.Width, image.Height), 0, 0, image.Width, image.Height,
                            GraphicsUnit.Pixel,
                            attributes)
            End Using
            ' The caller owns the returned bitmap. The source image is not changed.
            attributes.Dispose()

            Return returnImage
        End Function

        ''' <summary>
        ''' Resize
        ''' </summary>
        ''' <param name="s">[s]</param>
        ''' <param name="[target]">[target]</param>
        ''' <param name="maxwidth">[maxwidth]</param>
        ''' <param name="maxheight">[maxheight]</param>
        ''' <param name="jpegQuality">[jpegQuality=90]</param>
        ''' <remarks>Resize</remarks>
        Public Shared Sub Resize(ByVal s As Stream, ByVal [target] As Stream, ByVal maxwidth As Integer?, ByVal maxheight As Integer?, Optional jpegQuality As Integer = 90)
            ' Both streams are wrapped in Using blocks, so the method takes ownership and closes
            ' source and target before it returns, including on the early return.
            Using [target]
                Using s
                    ' The True argument makes GDI+ apply any colour-management data embedded in
                    ' the source.
                    Using b As New Drawing.Bitmap(s, True)
                        Dim bsz = b.Size
                        ' ar is the source aspect ratio, width over height. It is used to derive
                        ' whichever dimension is missing or too large.
                        Dim ar As Double = CDbl(bsz.Width) / CDbl(bsz.Height)

                        ' A missing limit becomes -1, and any value below 1 counts as
                        ' unconstrained on that axis.
                        Dim w = If(maxwidth, -1R)
                        Dim h = If(maxheight, -1R)
                        ' With neither limit set, the image is re-encoded at its original size
                        ' without scaling.
                        If w < 1 AndAlso h < 1 Then
                            w = bsz.Width
                            h = bsz.Height
                            RenderAndEncode(b, bsz, [target], jpegQuality)
                            Return
                        ElseIf w < 1 Then
                            ' Only height is bounded here, so width follows the aspect ratio.
                            ' Example: a 1000×500 source (ar 2) with maxheight 200 gives w = 400.
                            w = CType(h * ar, Double)
                        ElseIf h < 1 Then
                            ' Only width is bounded here. For the same 1000×500 source, maxwidth
                            ' 400 gives h = 200.
                            h = w / ar
                        End If
                        Dim finalSize As Drawing.Size
                        ' If the box is wider than the source's aspect ratio, height is the
                        ' limiting side. Example: 1000×500 into 1000×200 has box ratio 5 > 2, so
                        ' the size is ceil(2 × 200) × 200 = 400×200. Into 400×400 the ratio is 1 ≤
                        ' 2, so width limits and the size is 400 × ceil(400 / 2) = 400×200.
                        If (w / CType(h, Double)) > ar Then
                            finalSize = New Drawing.Size(CInt(Math.Ceiling(CDbl(ar) * CDbl(h))), CInt(Math.Ceiling(h)))
                        Else
                            finalSize = New Drawing.Size(CInt(Math.Ceiling(w)), CInt(Math.Ceiling(CDbl(w) / CDbl(ar))))
                        End If
                        ' Never enlarges: if the source already fits inside the computed size, its
                        ' own size is kept. A 300×150 source asked for 400×400 computes 400×200
                        ' and is written at 300×150.
                        If bsz.Width <= finalSize.Width AndAlso bsz.Height <= finalSize.Height Then
                            finalSize = bsz
                        End If
                        RenderAndEncode(b, finalSize, [target], jpegQuality)
                    End Using
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' RenderAndEncode
        ''' </summary>
        ''' <param name="b">[b]</param>
        ''' <param name="targetSize">[targetSize]</param>
        ''' <param name="[target]">[target]</param>
        ''' <param name="jpegQuality">[jpegQuality]</param>
        ''' <remarks>RenderAndEncode</remarks>
        Private Shared Sub RenderAndEncode(ByVal b As Drawing.Bitmap, ByVal targetSize As Drawing.Size, ByVal [target] As Stream, ByVal jpegQuality As Integer)
            ' Out-of-range quality is corrected: a negative value falls back to 90 rather than 0,
            ' and anything above 100 is capped at 100.
            If jpegQuality < 0 Then jpegQuality = 90
            If jpegQuality > 100 Then jpegQuality = 100

            ' The canvas is cleared to white before drawing, so transparent source areas come out
            ' white in the JPEG, which has no alpha channel.
            Using b2 As New Drawing.Bitmap(targetSize.Width, targetSize.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)
                Using g As Drawing.Graphics = Drawing.Graphics.FromImage(b2)
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                    g.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
                    g.PixelOffsetMode = Drawing.Drawing2D.PixelOffsetMode.HighQuality
                    g.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
                    g.CompositingMode = Drawing.Drawing2D.CompositingMode.SourceOver
                    g.Clear(Drawing.Color.White)

                    Using wr As New Drawing.Imaging.ImageAttributes()
                        ' TileFlipXY makes bicubic sampling at the borders read mirrored source
                        ' pixels rather than blank surroundings, which keeps a faint halo off the
                        ' edges of the result.
                        wr.SetWrapMode(Drawing.Drawing2D.WrapMode.TileFlipXY)
                        g.DrawImage(b, New Drawing.Rectangle(0, 0, targetSize.Width, targetSize.Height), 0, 0, b.Width, b.Height, Drawing.GraphicsUnit.Pixel, wr)
                    End Using
                    ' Pending drawing is flushed before the bitmap is encoded below.
                    g.Flush(Drawing.Drawing2D.FlushIntention.Flush)
                End Using

                ' The encoder is chosen by its "image/jpeg" MIME type. The first match saves and
                ' returns. If no installed encoder reports that type, the loop ends and nothing is
                ' written to the target.
                Dim encoders As Drawing.Imaging.ImageCodecInfo() = Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
                For Each encoder As Drawing.Imaging.ImageCodecInfo In encoders
                    If encoder.MimeType.Equals("image/jpeg", StringComparison.OrdinalIgnoreCase) Then
                        Using ps As New Drawing.Imaging.EncoderParameters(1)
                            ' The quality value is passed as a Long because that is the value type
                            ' the Quality parameter uses.
                            Using p As New Drawing.Imaging.EncoderParameter(Drawing.Imaging.Encoder.Quality, CType(jpegQuality, Long))
                                ps.Param(0) = p
                                b2.Save([target], encoder, ps)
                                Return
                            End Using
                        End Using
                    End If
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Measure Outlined string width
        ''' </summary>
        ''' <param name="graphics">[graphics]</param>
        ''' <param name="text">[text]</param>
        ''' <param name="fontFamily">[fontFamily]</param>
        ''' <param name="font">[font]</param>
        ''' <param name="emSize">[emSize]</param>
        ''' <returns>Integer. Actual value depends on the value of the parameters.</returns>
        Public Shared Function MeasureStringOutlinedWidth(ByVal graphics As Drawing.Graphics, ByVal text As String, ByVal fontFamily As Drawing.FontFamily, ByVal font As Drawing.Font, ByVal emSize As Integer) As Integer
            ' Only graphics and font are checked. fontFamily and emSize do not take part in the
            ' measurement.
            If graphics Is Nothing Then Throw New ArgumentNullException("graphics", String.Format("{0} is null (Nothing in Visual Basic).", "graphics"))
            If font Is Nothing Then Throw New ArgumentNullException("font", String.Format("{0} is null (Nothing in Visual Basic).", "font"))

            Dim drawFormat As New Drawing.StringFormat(Drawing.StringFormat.GenericTypographic)
            Dim aPoint As New Drawing.Point(0, 0)

            Dim mSize As Drawing.SizeF
            Dim width As Integer = 0

            ' Each character is measured on its own and the widths are added, so the total matches
            ' the per-character advance that DrawStringOutlined uses. CInt rounds after every
            ' addition: three characters of width 7.4 give 7, then 14, then 21, and 22 is
            ' returned.
            For Each c As Char In text

                ' GenericTypographic normally leaves trailing spaces out of a measurement. This
                ' flag makes a lone space measure its real width instead of close to zero.
                drawFormat.FormatFlags = Drawing.StringFormatFlags.MeasureTrailingSpaces
                drawFormat.Alignment = Drawing.StringAlignment.Center

                mSize = graphics.MeasureString(c, font, -1, drawFormat)

                width = CInt(width + mSize.Width)
            Next

            ' One extra pixel is added, so an empty string returns 1.
            Return width + 1

        End Function

        ''' <summary>
        ''' Measure Outlined String Height
        ''' </summary>
        ''' <param name="graphics">[graphics]</param>
        ''' <param name="text">[text]</param>
        ''' <param name="fontFamily">[fontFamily]</param>
        ''' <param name="font">[font]</param>
        ''' <param name="emSize">[emSize]</param>
        ''' <returns>Integer. Actual value depends on the value of the parameters.</returns>
        Public Shared Function MeasureStringOutlinedHeight(ByVal graphics As Drawing.Graphics, ByVal text As String, ByVal fontFamily As Drawing.FontFamily, ByVal font As Drawing.Font, ByVal emSize As Integer) As Integer
            If graphics Is Nothing Then Throw New ArgumentNullException("graphics", String.Format("{0} is null (Nothing in Visual Basic).", "graphics"))
            If font Is Nothing Then Throw New ArgumentNullException("font", String.Format("{0} is null (Nothing in Visual Basic).", "font"))

            Dim drawFormat As New Drawing.StringFormat(Drawing.StringFormat.GenericTypographic)
            Dim pathOut As New Drawing.Drawing2D.GraphicsPath
            Dim aPoint As New Drawing.Point(0, 0)
            Dim mSize As Drawing.SizeF
            Dim height As Integer = 0
            ' The heights of all characters are added as if they were stacked one per line. Three
            ' characters 15 pixels high return 15 + 15 + 15 + 1 = 46.
            For Each c As Char In text
                drawFormat.FormatFlags = Drawing.StringFormatFlags.MeasureTrailingSpaces
                drawFormat.Alignment = Drawing.StringAlignment.Center
                mSize = graphics.MeasureString(c, font, -1, drawFormat)
                height = CInt(height + mSize.Height)
            Next
            ' The same one-pixel padding as the width measurement is added here; an empty string
            ' gives 1.
            Return height + 1
        End Function

        ''' <summary>
        ''' Measure Outlined Character Height
        ''' </summary>
        ''' <param name="graphics">[graphics]</param>
        ''' <param name="text">[text]</param>
        ''' <param name="fontFamily">[fontFamily]</param>
        ''' <param name="font">[font]</param>
        ''' <param name="emSize">[emSize]</param>
        ''' <returns>Integer. Actual value depends on the value of the parameters.</returns>
        Public Shared Function MeasureCharacterOutlinedHeight(ByVal graphics As Drawing.Graphics, ByVal text As String, ByVal fontFamily As Drawing.FontFamily, ByVal font As Drawing.Font, ByVal emSize As Integer) As Integer

            If graphics Is Nothing Then Throw New ArgumentNullException("graphics", String.Format("{0} is null (Nothing in Visual Basic).", "graphics"))
            If font Is Nothing Then Throw New ArgumentNullException("font", String.Format("{0} is null (Nothing in Visual Basic).", "font"))

            Dim drawFormat As New Drawing.StringFormat(Drawing.StringFormat.GenericTypographic)
            Dim pathOut As New Drawing.Drawing2D.GraphicsPath
            Dim aPoint As New Drawing.Point(0, 0)

            Dim mSize As Drawing.SizeF

            drawFormat.FormatFlags = Drawing.StringFormatFlags.MeasureTrailingSpaces
            drawFormat.Alignment = Drawing.StringAlignment.Center

            ' Unlike the two methods above, the whole string is measured in one call. The result
            ' is rounded by CInt and has no extra pixel added.
            mSize = graphics.MeasureString(text, font, -1, drawFormat)

            Return CInt(mSize.Height)

        End Function

        ''' <summary>
        ''' Load an image from disk.
        ''' </summary>
        ''' <param name="fileName">[fileName]</param>
        ''' <param name="width">[width=Nothing]</param>
        ''' <param name="height">[height=Nothing]</param>
        ''' <param name="backColor">[backColor=Nothing]</param>
        ''' <param name="quality">[quality=Defualt]</param>
        ''' <returns>Drawing.Image</returns>
        ''' <remarks>LoadImage()</remarks>
        Public Shared Function LoadImage(ByVal fileName As String, Optional ByVal width As Integer = Nothing, Optional ByVal height As Integer = Nothing, Optional backColor As Drawing.Color = Nothing, Optional ByVal quality As QualityModes = QualityModes.Default) _
            As Drawing.Image
            ' A Nothing or empty file name returns Nothing before any file access.
            If fileName Is Nothing Then Return Nothing
            If fileName.Length = 0 Then Return Nothing
            Try
                ' The bytes are read up front so the file handle closes after the read. The
                ' decoded image then keeps reading from the in-memory stream for as long as it
                ' lives.
                Dim image As Drawing.Image = Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(fileName)))
                ' Both width and height must be positive for scaling. Otherwise, including when
                ' they are left at their defaults, the decoded image is returned as it is.
                If width > 0 AndAlso height > 0 Then
                    ' Passing forceScale True means the rectangle always matches the box's aspect
                    ' ratio fit, enlarging small images too. Only its Width and Height are used
                    ' here; its X and Y are ignored.
                    Dim targetSize As RectangleF = ScaleToFit(image, New RectangleF(0, 0, width, height), True)
                    ' The copy keeps the source pixel format, except that an indexed format,
                    ' which Graphics.FromImage cannot draw into, is copied as 32-bit ARGB.
                    Dim scaledImage As New Bitmap(CInt(targetSize.Width), CInt(targetSize.Height), If((image.PixelFormat And PixelFormat.Indexed) = PixelFormat.Indexed, PixelFormat.Format32bppArgb, image.PixelFormat))
                    Using gfx As Drawing.Graphics = Drawing.Graphics.FromImage(scaledImage)
                        ' Performance trades quality for speed with nearest-neighbour sampling,
                        ' and HighQuality uses bicubic sampling.
                        Select Case quality
                            Case QualityModes.Performance
                                gfx.CompositingQuality = Drawing.Drawing2D.CompositingQuality.AssumeLinear
                                gfx.InterpolationMode = Drawing.Drawing2D.InterpolationMode.NearestNeighbor
                                gfx.SmoothingMode = Drawing.Drawing2D.SmoothingMode.None
                            Case QualityModes.HighQuality
                                gfx.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
                                gfx.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                                gfx.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
                        End Select

                        ' The colours are compared by ARGB value, so the background is filled only
                        ' when a colour other than the default was passed. Without a fill,
                        ' uncovered areas keep the new bitmap's initial pixels.
                        If backColor.ToArgb.Equals(Drawing.Color.Empty.ToArgb) = False Then
                            gfx.Clear(backColor)
                        End If

                        ' If the source is larger than the box on either axis, it is stretched
                        ' over the whole bitmap. The -1 offset and +1 size stop a blank line
                        ' appearing along the top and left edges.
                        If image.Width > width OrElse image.Height > height Then
                            gfx.DrawImage(image, -1, -1, targetSize.Width + 1, targetSize.Height + 1)
                        Else
                            ' A source that fits the box is drawn at its own size, centred on the
                            ' fitted bitmap. A 100×50 image with a 400×400 box gives a 400×200
                            ' bitmap with the image at (150, 75).
                            gfx.DrawImage(image, (CInt(targetSize.Width) - image.Width) \ 2, (CInt(targetSize.Height) - image.Height) \ 2, image.Width, image.Height)
                        End If

                        ' The decoded source is released only on the scaled path. On the unscaled
                        ' path it is returned to the caller, who then owns it.
                        image.Dispose()
                        Return scaledImage
                    End Using
                Else
                    Return image
                End If
            Catch ex As OutOfMemoryException
            Catch ex As Exception
            End Try
            ' Any failure reaches this line and returns Nothing, including a missing file or data
            ' that is not an image (which GDI+ can report as OutOfMemoryException).
            Return Nothing
        End Function

        ''' <summary>
        ''' Draw The Image
        ''' </summary>
        ''' <param name="gfx">[gfx]</param>
        ''' <param name="image">[image]</param>
        ''' <param name="x">[x]</param>
        ''' <param name="y">[y]</param>
        ''' <param name="displayWidth">[displayWidth]</param>
        ''' <param name="displayHeight">[displayHeight]</param>
        ''' <param name="drawMode">[drawMode]</param>
        ''' <param name="alpha">[alpha=1]</param>
        ''' <remarks>DrawImage()</remarks>
        Public Shared Sub DrawImage(ByVal gfx As Graphics, ByVal image As Drawing.Image, ByVal x As Integer, ByVal y As Integer, ByVal displayWidth As Integer, ByVal displayHeight As Integer, ByVal drawMode As DrawModes, Optional alpha As Single = 1)
            ' Both the target Graphics and the image are required and are checked before any
            ' drawing.
            If gfx Is Nothing Then Throw New ArgumentNullException("gfx", String.Format("The {0} parameter cannot be null (Nothing in Visual Basic).", "gfx"))
            If image Is Nothing Then Throw New ArgumentNullException("image", String.Format("The {0} parameter cannot be null (Nothing in Visual Basic).", "image"))

            ' From here on, image refers to a new copy with the alpha applied, not the caller's
            ' image. That copy is what gets disposed at the end, so the caller's image stays
            ' usable.
            image = (SetOpacitySaturationBrightness(image, alpha))

            Select Case drawMode
                Case DrawModes.Clamp
                    ' The display sizes play no part here; only x and y position the image.
                    gfx.DrawImage(image, x, y, image.Width, image.Height)
                    Exit Select
                Case DrawModes.TopRight
                    ' x is ignored: the image is aligned so its right edge meets displayWidth.
                    gfx.DrawImage(image, displayWidth - image.Width, y, image.Width, image.Height)
                    Exit Select
                Case DrawModes.TileX
                    ' displayWidth is an end coordinate, not a width from x. Tiles step by width
                    ' minus one, so they overlap by a pixel, and the last tile may overhang the
                    ' end. Example: x 10 with a 50-pixel image and displayWidth 200 places tiles
                    ' at 10, 59, 108 and 157. An image 1 pixel wide steps by 1.
                    For i As Integer = x To displayWidth Step Math.Max(image.Width - 1, 1)
                        gfx.DrawImage(image, i, y, image.Width, image.Height)
                    Next

                    Exit Select
                Case DrawModes.TileY
                    ' The same rules as TileX apply vertically.
                    For i As Integer = y To displayHeight Step Math.Max(image.Height - 1, 1)
                        gfx.DrawImage(image, x, i, image.Width, image.Height)
                    Next

                    Exit Select
                Case DrawModes.TileXY
                    ' Columns are filled one at a time, each walked top to bottom with the same
                    ' overlapping steps as the single-axis tile modes.
                    For i As Integer = x To displayWidth Step Math.Max(image.Width - 1, 1)

                        'DrawImage background tiles
                        For j As Integer = y To displayHeight Step Math.Max(image.Height - 1, 1)
                            gfx.DrawImage(image, i, j, image.Width, image.Height)
                        Next
                    Next
                    Exit Select
                Case DrawModes.StretchX
                    ' Only the width is stretched, to displayWidth, and the image keeps its own
                    ' height.
                    gfx.DrawImage(image, x, y, displayWidth, image.Height)
                    Exit Select
                Case DrawModes.StretchY
                    gfx.DrawImage(image, x, y, image.Width, displayHeight)
                    Exit Select
                Case DrawModes.StretchXY
                    gfx.DrawImage(image, x, y, displayWidth, displayHeight)
                    Exit Select
                Case Else
                    ' Any value outside the enum, such as one produced by a cast integer, ends
                    ' here.
                    Throw New InvalidOperationException(String.Format("The {0} parameter is not of a valid value.", "drawMode"))
            End Select
            ' This disposes the alpha-adjusted copy created above, not the image the caller passed
            ' in.
            image.Dispose()
        End Sub

        ''' <summary>
        ''' Draw String Outlined
        ''' </summary>
        ''' <param name="graphics">[graphics]</param>
        ''' <param name="rtb">[rtb]</param>
        ''' <param name="textRenderingHint">[textRenderingHint]</param>
        ''' <param name="fontFamily">[fontFamily]</param>
        ''' <param name="font">[font]</param>
        ''' <param name="emSize">[emSize]</param>
        ''' <param name="x">[x]</param>
        ''' <param name="y">[y]</param>
        ''' <remarks>DrawStringOutlined()</remarks>
        Public Shared Sub DrawStringOutlined(ByRef graphics As Drawing.Graphics,
                                             ByVal rtb As RichTextBox,
                                             ByVal textRenderingHint As Drawing.Text.TextRenderingHint,
                                             ByVal fontFamily As Drawing.FontFamily,
                                             ByVal font As Drawing.Font, ByVal emSize As Integer, ByVal x As Integer,
                                             ByVal y As Integer)

            ' A Nothing font returns silently without drawing. The graphics parameter is ByRef but
            ' is never reassigned.
            If font Is Nothing Then Return
            Dim drawFormat As StringFormat = New StringFormat(StringFormat.GenericTypographic)
            Dim pathOut As GraphicsPath = New GraphicsPath()
            Dim aPoint As Point = New Point(0, 0)
            ' The caller's text rendering hint is saved here and put back after the loop.
            Dim backTextRenderingHintdef = graphics.TextRenderingHint
            Dim TextBrush As SolidBrush = New SolidBrush(Drawing.Color.White)
            Dim TextPen As Pen = New Pen(Drawing.Color.Black)
            Dim cnt = 0
            Dim b As SizeF
            ' SingleBitPerPixel turns off anti-aliasing while drawing, so the outline and the fill
            ' meet with hard pixel edges.
            graphics.TextRenderingHint = TextRenderingHint.SingleBitPerPixel
            ' Each character is drawn in two layers. First its glyph path is added four times at
            ' offsets (0,0), (0,-1), (+1,0) and (+1,-1) and traced with the pen to form an
            ' outline. Then the character is drawn over it with DrawString, one pixel to the left.
            For Each c As Char In rtb.Text
                aPoint.X = x
                aPoint.Y = y
                ' The style argument 0 is the regular font style. emSize sets the glyph size of
                ' the path, separately from the font used for the fill.
                pathOut.AddString(c, fontFamily, 0, emSize, aPoint, StringFormat.GenericTypographic)
                aPoint.X = x
                aPoint.Y = y - 1
                pathOut.AddString(c, fontFamily, 0, emSize, aPoint, StringFormat.GenericTypographic)
                aPoint.X = x + 1
                aPoint.Y = y
                pathOut.AddString(c, fontFamily, 0, emSize, aPoint, StringFormat.GenericTypographic)
                aPoint.X = x + 1
                aPoint.Y = y - 1
                pathOut.AddString(c, fontFamily, 0, emSize, aPoint, StringFormat.GenericTypographic)
                ' Selecting one character in the RichTextBox is how its colours are read. This
                ' changes the box's selection as a side effect, and it stays on the last
                ' character.
                rtb.SelectionStart = cnt
                rtb.SelectionLength = 1
                TextBrush.Color = rtb.SelectionColor
                ' The outline pen takes the character's selection background colour, and the fill
                ' brush takes its foreground colour.
                TextPen.Color = rtb.SelectionBackColor
                graphics.DrawPath(TextPen, pathOut)
                graphics.DrawString(CStr(c), font, TextBrush, x - 1, y)
                ' The path is cleared so the next character's outline does not include earlier
                ' glyphs.
                pathOut.Reset()
                drawFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
                drawFormat.Alignment = StringAlignment.Center
                ' The advance uses the same measurement and rounding as
                ' MeasureStringOutlinedWidth, so that method predicts this width minus its one
                ' padding pixel.
                b = graphics.MeasureString(c, font, -1, drawFormat)
                x = CInt(x + b.Width)
                cnt = cnt + 1
            Next
            graphics.TextRenderingHint = backTextRenderingHintdef
            TextBrush.Dispose()
            TextPen.Dispose()
            pathOut.Dispose()
            drawFormat.Dispose()
        End Sub

        ''' <summary>
        ''' Draws a nice Gel Drop.
        ''' </summary>
        ''' <param name="graphics">The graphics to draw to.</param>
        ''' <param name="bounds">The bounds of the Gel drop.</param>
        ''' <param name="colorIn">The color to base the drop on.</param>
        ''' <param name="shadow">Weather to draw a shadow.</param>
        ''' <remarks>DrawGelDrop(Gel)</remarks>
        Public Shared Sub DrawGelDrop(ByVal graphics As Drawing.Graphics, ByVal bounds As RectangleF,
                                      ByVal colorIn As Drawing.Color,
                                      ByVal shadow As Boolean)
            ' fact is one percent of the bounds, so the offsets below scale with the drop. For a
            ' 100×100 drop, 3 × fact.Width is 3 pixels.
            Dim fact As SizeF = New SizeF(bounds.Width / 100, bounds.Height / 100)

            If graphics Is Nothing Then
                Throw New ArgumentNullException("graphics", "graphics is null (Nothing in Visual Basic).")
            End If

            ' The anti-alias smoothing mode stays set on the caller's Graphics after the method
            ' returns.
            graphics.SmoothingMode = SmoothingMode.AntiAlias
            Dim path As GraphicsPath = New GraphicsPath()
            ' Shadow?
            If shadow Then
                ' Draw Ring
                path.AddEllipse(bounds)
                ' The second ellipse shares the first one's top-left corner but is 3% smaller, so
                ' it sits toward the top-left. Filling both with the path's default alternate rule
                ' paints only the crescent between them, which shows as a shadow on the
                ' bottom-right. The drop itself is then drawn inside the reduced bounds.
                bounds.Width = bounds.Width - 3 * fact.Width
                bounds.Height = bounds.Height - 3 * fact.Height
                path.AddEllipse(bounds)
                ' Draw Shadow
                Dim palette As SolidBrush = New SolidBrush(Drawing.Color.FromArgb(64, Drawing.Color.Black))
                graphics.FillPath(palette, path)
                palette.Dispose()
            Else
                ' Draw nice bevel
                path.AddEllipse(bounds)
            End If

            ' The gradient brush is built from the same path, so in the shadow case it covers both
            ' ellipses.
            Dim pathBrush As PathGradientBrush = New PathGradientBrush(path)
            ' The brush centre lies below the drop, 33% of its height past the bottom edge. For a
            ' 100-pixel drop at top 0 that is y = 133, so the lightened centre colour rises from
            ' the bottom like light passing through gel.
            pathBrush.CenterPoint = New PointF((bounds.Left + bounds.Width / 2), (bounds.Bottom + 33 * fact.Height))
            pathBrush.CenterColor = LightenColor(colorIn, 60)
            ' A sigma bell shape of 0.96 keeps most of the change between centre and edge near the
            ' far end of the gradient.
            pathBrush.SetSigmaBellShape(0.96F)
            Dim surround As Drawing.Color = colorIn
            ' GetBrightness is HSL lightness. A colour at 0.8 or above is darkened by 16% so the
            ' rim still stands out against a light drop.
            If surround.GetBrightness >= 0.8 Then
                surround = DarkenColor(surround, 16)
            End If
            pathBrush.SurroundColors = New Drawing.Color() {surround}
            graphics.FillEllipse(pathBrush, bounds)
            pathBrush.Dispose()
            path.Dispose()
            ' The highlight uses the top half of the drop, inset by 16% on each side and 3% at top
            ' and bottom. For 100×100 bounds at (0,0) that gives x 16, y 3, width 68, height 44.
            Dim highlight As RectangleF = bounds
            highlight.Height = highlight.Height - (bounds.Height / 2)
            highlight.Inflate(-16 * fact.Width, -3 * fact.Height)
            ' Draw Highlight
            Dim highlightBrush As LinearGradientBrush = New LinearGradientBrush(highlight, LightenColor(surround, 80),
                                                                                Drawing.Color.Empty,
                                                                                LinearGradientMode.Vertical)
            ' The brush was created for the full highlight height, so after this further 1%
            ' reduction (44 to 43 in the example) the gradient spans slightly more than the filled
            ' ellipse.
            highlight.Height = highlight.Height - (1 * fact.Height)
            Dim blend As Blend = New Blend(2)
            ' At position 0 the factor is 0, which gives the full light starting colour. By 90% of
            ' the height the factor reaches 1, which gives the Empty end colour. The highlight
            ' therefore fades out before its lower edge.
            blend.Positions = New Single() {0.0F, 0.9F, 1.0F}
            blend.Factors = New Single() {0.0F, 1.0F, 1.0F}
            highlightBrush.Blend = blend
            graphics.FillEllipse(highlightBrush, highlight)
            highlightBrush.Dispose()
            ' Draw Edge
            Dim edge As Pen = New Pen(DarkenColor(colorIn, 8))
            graphics.DrawEllipse(edge, bounds)
            edge.Dispose()
        End Sub

        ''' <summary>
        ''' Color Overlay
        ''' </summary>
        ''' <param name="image">[image]</param>
        ''' <param name="overlayColour">[overlayColour]</param>
        ''' <param name="alpha">[alpha]</param>
        ''' <returns>Image</returns>
        ''' <remarks>ColourOverlay(Image)</remarks>
        Public Shared Function ColourOverlay(ByVal image As Drawing.Image, ByVal overlayColour As Drawing.Color,
                                              ByVal alpha As Integer) As Drawing.Image
            ' A Nothing image returns Nothing. Otherwise the caller's image itself is drawn on and
            ' returned, not a copy.
            If image Is Nothing Then
                Return Nothing
            End If

            Dim overlayImage As Bitmap = New Bitmap(image.Width, image.Height)
            ' The drawing target is the input image, so any other reference to that image sees the
            ' overlay too. Graphics.FromImage cannot draw into an indexed pixel format.
            Dim gr As Drawing.Graphics = Drawing.Graphics.FromImage(image)

            Dim newgr As Drawing.Graphics = Drawing.Graphics.FromImage(overlayImage)
            ' The whole temporary bitmap is filled with the colour at the given alpha, which
            ' Color.FromArgb accepts only in the range 0 to 255. Drawing it over the image then
            ' blends that colour evenly across every pixel.
            newgr.Clear(Drawing.Color.FromArgb(alpha, overlayColour))

            gr.DrawImage(overlayImage, 0, 0)
            gr.Dispose()
            newgr.Dispose()
            overlayImage.Dispose()

            Return image
        End Function

        ''' <summary>
        ''' Rotate Bitmap
        ''' </summary>
        ''' <param name="bitmap">[bitmap]</param>
        ''' <param name="degrees">[degrees]</param>
        ''' <returns>Bitmap()</returns>
        ''' <remarks>RotateBitmap</remarks>
        Public Shared Function RotateBitmap(ByVal bitmap As Bitmap, ByVal degrees As Single) As Bitmap
            ' A Nothing bitmap throws instead of returning Nothing.
            If bitmap Is Nothing Then Throw New ArgumentNullException("bitmap", String.Format("{0} is null (Nothing in Visual Basic).", "bitmap"))

            ' The output keeps the input's size, so corners rotated outside the frame are cut off
            ' and uncovered areas keep the new bitmap's initial transparent pixels.
            Dim targetBitmap = New Bitmap(bitmap.Width, bitmap.Height)
            Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(targetBitmap)
            g.CompositingQuality =
                Drawing.Drawing2D.CompositingQuality.HighQuality
            g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            g.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
            Dim x As Drawing.Drawing2D.Matrix = New Drawing.Drawing2D.Matrix()
            ' The rotation pivots on the bitmap's centre. With GDI+'s downward y axis, positive
            ' degrees turn the image clockwise on screen.
            x.RotateAt(degrees, New PointF(bitmap.Width / 2.0F, bitmap.Height / 2.0F))
            ' The transform has to be in place before DrawImage, because only drawing done after
            ' this line is rotated.
            g.Transform = x
            g.DrawImage(bitmap, 0, 0, bitmap.Width, bitmap.Height)
            g.Dispose()
            x.Dispose()
            Return targetBitmap
        End Function

        ''' <summary>
        ''' Creates a thumbnail for the file(s) in Thumbnails()
        ''' </summary>
        ''' <param name="imageFilename">The original image filename.</param>
        ''' <param name="destinationFilename">The destination where the thumbnail should be created.</param>
        ''' <param name="width">The max width of the thumbnail.</param>
        ''' <param name="height">The max height of the thumbnail.</param>
        ''' <param name="format">The compression format of the thumbnail.</param>
        ''' <param name="jpegQuality">The JPG quality.</param>
        ''' <param name="forceResize">Force scaling on small images too.</param>
        ''' <param name="discardAlphaInformation">Whether to discard the transparency information if present.</param>
        ''' <returns>
        ''' <c>True</c> when the thumbnail was created successfully, <c>False</c> otherwise.
        ''' </returns>
        Public Shared Function CreateThumbnailToDisk(ByVal imageFilename As String,
                                                     ByVal destinationFilename As String,
                                                     ByVal width As Integer,
                                                     ByVal height As Integer,
                                                     ByVal format As Utility.Image.ThumbnailFormat,
                                                     ByVal jpegQuality As Integer,
                                                     ByVal forceResize As Boolean, ByVal discardAlphaInformation As Boolean) _
            As Boolean
            ' The file at the path as given is deleted before the extension is changed below. A
            ' missing file is not an error for File.Delete.
            File.Delete(destinationFilename)
            ' The source is loaded at full size. If loading fails, LoadImage returns Nothing, and
            ' ScaleToFit then returns an empty rectangle, so the check below returns False.
            Dim image As Drawing.Image = LoadImage(imageFilename)
            Dim targetSize As RectangleF =
                    ScaleToFit(image, New RectangleF(0, 0, width, height), forceResize)
            ' A 0×0 box also produces an empty rectangle: the else branch of ScaleToFit computes
            ' width 0 and offset 0. No thumbnail is written in that case.
            If targetSize.Equals(RectangleF.Empty) Then
                Return False
            End If

            ' The extension comes from the enum name, so "photo.bmp" with PNG becomes "photo.PNG".
            destinationFilename = Path.ChangeExtension(destinationFilename, format.ToString())
            ' Discarding alpha gives a 24-bit bitmap without an alpha channel. Otherwise a
            ' premultiplied 32-bit bitmap is used and cleared to transparent below.
            Dim thumbnail As Bitmap = New Bitmap(CInt(targetSize.Width), CInt(targetSize.Height),
                                                 CType(If(discardAlphaInformation, PixelFormat.Format24bppRgb, PixelFormat.Format32bppPArgb),
                                                            Drawing.Imaging.PixelFormat))
            Dim gfx As Drawing.Graphics = Drawing.Graphics.FromImage(thumbnail)
            gfx.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
            gfx.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            gfx.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
            gfx.CompositingMode = Drawing.Drawing2D.CompositingMode.SourceOver

            If discardAlphaInformation = False Then
                gfx.Clear(Drawing.Color.Transparent)
            End If
            Using wr As ImageAttributes = New ImageAttributes()
                wr.SetWrapMode(WrapMode.TileFlipXY)
                ' This is the same size test and drawing as in LoadImage, compared against the
                ' requested box rather than the fitted size. Without forceResize, a small image's
                ' fitted size equals its own, so it is drawn at offset (0, 0).
                If image.Width > width OrElse image.Height > height Then
                    gfx.DrawImage(image, -1, -1, targetSize.Width + 1, targetSize.Height + 1)
                Else
                    gfx.DrawImage(image, (CInt(targetSize.Width) - image.Width) \ 2, (CInt(targetSize.Height) - image.Height) \ 2, image.Width, image.Height)
                End If
            End Using

            ' A failed save still releases the images below and then reports False.
            Dim saved As Boolean = True
            Select Case format
                Case ThumbnailFormat.PNG
                    Try
                        ' Saving without an explicit format writes PNG, because a bitmap created
                        ' in memory has no file format of its own to reuse.
                        thumbnail.Save(destinationFilename)
                    Catch ex As Exception
                        saved = False
                    End Try

                    Exit Select
                Case ThumbnailFormat.GIF
                    Try
                        thumbnail.Save(destinationFilename, Drawing.Imaging.ImageFormat.Gif)
                    Catch ex As Exception
                        saved = False
                    End Try

                    Exit Select

                Case ThumbnailFormat.JPG
                    ' Here the encoder is taken by its position in the installed list rather than
                    ' by MIME type as in RenderAndEncode. jpegQuality is passed through without
                    ' the clamping RenderAndEncode applies.
                    Dim jgpEncoders As Drawing.Imaging.ImageCodecInfo() = Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
                    Dim myEncoderParameters As Drawing.Imaging.EncoderParameters =
                            New Drawing.Imaging.EncoderParameters(1)
                    ' Save the bmp as a JPEG file with quality level.
                    Dim myEncoderParameter As Drawing.Imaging.EncoderParameter =
                            New Drawing.Imaging.EncoderParameter(Drawing.Imaging.Encoder.Quality, CLng(jpegQuality))
                    myEncoderParameters.Param(0) = myEncoderParameter
                    Try
                        thumbnail.Save(destinationFilename, jgpEncoders(1), myEncoderParameters)
                    Catch ex As Exception
                        saved = False
                    End Try

                    Exit Select
            End Select
            ' All three GDI+ objects are released before the result is returned, whichever format
            ' was chosen.
            gfx.Dispose()
            image.Dispose()
            thumbnail.Dispose()
            Return saved
        End Function

        ''' <summary>
        ''' Calculate the best fit for a given area.
        ''' </summary>
        ''' <param name="sourceImage">The source image to be resized.</param>
        ''' <param name="targetArea">The area to fit the image in.</param>
        ''' <param name="forceScale">Scale up small images?</param>
        ''' <returns>The new area for the (probably) resized image.</returns>
        Friend Shared Function ScaleToFit(ByVal sourceImage As Drawing.Image, ByVal targetArea As RectangleF,
                                          ByVal forceScale As Boolean) _
            As RectangleF
            ' Returning Nothing for a structure gives RectangleF.Empty, which
            ' CreateThumbnailToDisk checks to detect a failed load.
            If sourceImage Is Nothing Then
                Return Nothing
            End If
            Dim retval As RectangleF = New RectangleF(targetArea.Location, targetArea.Size)
            ' Without forced scaling, a source that fits is kept at its own size and centred using
            ' only the target's width and height. The target's location is ignored. A 100×50 image
            ' in 400×400 gives (150, 175, 100, 50).
            If Not forceScale AndAlso (sourceImage.Width <= retval.Width AndAlso sourceImage.Height <= retval.Height) Then
                retval.X = Convert.ToSingle((targetArea.Width / 2) - (sourceImage.Width / 2))
                retval.Y = Convert.ToSingle((targetArea.Height / 2) - (sourceImage.Height / 2))
                retval.Width = sourceImage.Width
                retval.Height = sourceImage.Height
                Return retval
            End If

            ' Cross-multiplying compares the aspect ratios without division. If the target is
            ' relatively taller than the source, the full width is used and the height shrinks. A
            ' 1000×500 source in 400×400 gives 400 × 1000 > 400 × 500, so height = 200, Y = 100,
            ' and the result is (0, 100, 400, 200).
            If (retval.Height * sourceImage.Width) > (retval.Width * sourceImage.Height) Then
                retval.Height = CInt(retval.Width * sourceImage.Height / sourceImage.Width)
                retval.Y = retval.Y + CInt((targetArea.Height - retval.Height) / 2)
            Else
                ' If the source is relatively taller, or the ratios are equal, the full height is
                ' used and the width shrinks and is centred. CInt rounds both the size and the
                ' offset to whole pixels.
                retval.Width = CInt(retval.Height * sourceImage.Width / sourceImage.Height)
                retval.X = retval.X + CInt((targetArea.Width - retval.Width) / 2)
            End If
            Return retval
        End Function


        ''' <summary>
        ''' Lightens a color by the specified percentage.
        ''' </summary>
        ''' <param name="colorIn">The color to lighten.</param>
        ''' <param name="percent">The percentage to lighten.</param>
        ''' <returns>The lighted color.</returns>
        Public Shared Function LightenColor(ByVal colorIn As Drawing.Color, ByVal percent As Integer) As Drawing.Color
            ' percent must be between 0 and 100. Anything else throws before a colour is built.
            If (percent < 0) OrElse (percent > 100) Then
                Throw New ArgumentOutOfRangeException("percent", String.Format("{0} range is 0 - 100", "percent"))
            End If

            Dim alpha As Byte = colorIn.A
            ' Each channel moves toward 255 by that share of its remaining distance, so the result
            ' never passes 255. At 50%, a red of 100 becomes 100 + CInt(77.5) = 178, with CInt
            ' rounding to even. Alpha is copied unchanged.
            Dim red As Integer = colorIn.R + CInt(((255 - colorIn.R) / 100) * percent)
            Dim green As Integer = colorIn.G + CInt(((255 - colorIn.G) / 100) * percent)
            Dim blue As Integer = colorIn.B + CInt(((255 - colorIn.B) / 100) * percent)
            Return Drawing.Color.FromArgb(alpha, red, green, blue)
        End Function

        ''' <summary>
        ''' Darkens a color by the specified percentage
        ''' </summary>
        ''' <param name="colorIn">The color to darken.</param>
        ''' <param name="percent">The percentage to darken.</param>
        ''' <returns>The darkened color.</returns>
        Public Shared Function DarkenColor(ByVal colorIn As Drawing.Color, ByVal percent As Integer) As Drawing.Color
            If (percent < 0) OrElse (percent > 100) Then
                Throw New ArgumentOutOfRangeException("percent", String.Format("{0} range is 0 - 100", "percent"))
            End If

            Dim alpha As Byte = colorIn.A
            ' Each channel moves toward 0 by that share of its own value, so the result never goes
            ' below 0. At 8%, 200 becomes 200 − 16 = 184. Alpha is kept unchanged.
            Dim red As Integer = colorIn.R - CInt((colorIn.R / 100) * percent)
            Dim green As Integer = colorIn.G - CInt((colorIn.G / 100) * percent)
            Dim blue As Integer = colorIn.B - CInt((colorIn.B / 100) * percent)
            Return Drawing.Color.FromArgb(alpha, red, green, blue)
        End Function

#End Region
    End Class
End Namespace
