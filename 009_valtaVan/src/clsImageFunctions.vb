Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing.Drawing2D

''' <summary>
''' Turns metafiles into cropped and resized bitmaps and rescaled metafiles. Most methods report
''' errors by message box and return False or Nothing instead of throwing.
''' </summary>
Public Class clsImageFunctions
    Private Structure ImageDimensions
        Public Width As Integer
        Public Height As Integer
    End Structure

    ''' <summary>
    ''' Returned by ConvertPixelFormat: the 32bpp bitmap plus the resolutions read from the
    ''' metafile.
    ''' </summary>
    Friend Structure PixelConversionReturnValue
        Dim objBMP As Drawing.Bitmap 'return array of the new pixels
        Dim objVert As Single 'Vertical resolution
        Dim objHoriz As Single 'Horizontal resolution
    End Structure

    ' Declare a function to use the GDI+ Enhanced Metafile copy function.
    <System.Runtime.InteropServices.DllImport("gdi32.dll")>
    Private Shared Function CopyEnhMetaFile(ByVal hemfSrc As IntPtr, ByVal lpszFile As String) As IntPtr
    End Function

    ' Declare a function to use the GDI+ Enhanced Metafile delete function.
    <System.Runtime.InteropServices.DllImport("gdi32.dll")>
    Private Shared Function DeleteEnhMetaFile(ByVal hemf As IntPtr) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("gdi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
    Public Shared Function CopyMetaFile(ByVal hemfSrc As IntPtr, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)>
ByRef lpszFile As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("gdi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
    Public Shared Function DeleteMetaFile(ByVal hemfSrc As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' A call with cbBuffer 0 and no buffer returns the byte count needed, which the callers
    ''' use to size the array before the second call.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("gdi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
    Public Shared Function GetMetaFileBitsEx(ByVal hemfSrc As IntPtr, ByVal cbBuffer As UInt32, ByVal lpbBuffer() As Byte) As Integer
    End Function

    ''' <summary>
    ''' Draws the metafile at psFileNameIn, shrunk by WMFBorderBufferPercent and centred on
    ''' white, into a new metafile file. Returns False after a message box on any error.
    ''' </summary>
    Public Function CropTrimWMF(psFileNameIn As String, psWidth As Integer, psHeight As Integer) As Boolean

        Dim objClsSettings As New clsSettings
        Dim blnReturn As Boolean = True
        Dim resultBitmap As System.Drawing.Bitmap

        Try
            ' Pixel formats are tried in this order and each failure falls through to the
            ' next; a failure of the last one, Format32bppRgb, reaches the outer Catch.
            Try
                resultBitmap = New Bitmap(psWidth, psHeight, PixelFormat.Max)
            Catch ex As Exception
                Try
                    resultBitmap = New Bitmap(psWidth, psHeight, PixelFormat.Format64bppPArgb)
                Catch x As Exception
                    Try
                        resultBitmap = New Bitmap(psWidth, psHeight, PixelFormat.Format64bppArgb)
                    Catch xx As Exception
                        Try
                            resultBitmap = New Bitmap(psWidth, psHeight, PixelFormat.Gdi)
                        Catch xxx As Exception
                            Try
                                resultBitmap = New Bitmap(psWidth, psHeight, PixelFormat.PAlpha)
                            Catch xxxxx As Exception
                                resultBitmap = New Bitmap(psWidth, psHeight, PixelFormat.Format32bppRgb)
                            End Try
                        End Try
                    End Try
                End Try
            End Try

            'reset the name if has -rc-
            Dim sWMFFileNameOut As String = ""
            ' The match runs only after upper-casing, so "-rc-" in any case is removed and the
            ' output path is all upper case; a name without it maps to the input path itself.
            sWMFFileNameOut = psFileNameIn.ToUpper.Replace("-RC-", "")

            'set the graphic handle
            Dim graph As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(resultBitmap)
            ' This device context is the reference DC for the output metafile created below,
            ' so the bitmap size and the pixel format chosen above decide its reference
            ' surface.
            Dim hdc As IntPtr = graph.GetHdc()

            Dim mf As New Imaging.Metafile(psFileNameIn)
            ' GetHenhmetafile leaves mf unusable for drawing, so its bits are copied into a
            ' stream and rebuilt as objMeta, which is what gets drawn below.
            Dim henh As IntPtr = mf.GetHenhmetafile
            'get the size of the metafile bits
            Dim nBitsSize As Integer = GetMetaFileBitsEx(henh, 0, Nothing)
            'initialize the byte array and set to size
            Dim buffer(nBitsSize) As Byte
            'reload the info to the buffer
            GetMetaFileBitsEx(henh, nBitsSize, buffer)
            'Create memory stream and write metafile bits to stream
            Dim stream As New MemoryStream
            ' VB sizes buffer by its upper bound, so it holds nBitsSize + 1 bytes; only the first nBitsSize
            ' bytes reach the stream.
            stream.Write(buffer, 0, nBitsSize)
            stream.Seek(0, 0)

            'Create new metafile from stream
            Dim objMeta As New Imaging.Metafile(stream)

            'Clean up
            DeleteMetaFile(henh)

            'This is a hack we use to get the wall size return correctly potentially
            graph = graph.FromImage(New Imaging.Metafile(sWMFFileNameOut, hdc))

            ' Integer / gives Double here, so a zero height gives Infinity or NaN rather than
            ' an exception.
            Dim srcaspect As Single = CSng(objMeta.Size.Width / objMeta.Size.Height) 'set the aspect of the metafile

            'can't have alpha info in these, sets to transparent
            graph.FillRectangle(Brushes.White, 0, 0, psWidth, psHeight) 'blank out the surface object and use a full size brush for background

            'set factor for resizing
            Dim nScale As Single = CSng((100 - objClsSettings.WMFBorderBufferPercent) / 100) 'set the scale to the width of the wall being bigger than the sign

            ' Landscape branch: the width takes nScale of psWidth and psHeight plays no part.
            ' With WMFBorderBufferPercent 10, psWidth 1000 and srcaspect 2: nNewWidth 900,
            ' drawn height 450, nHalfMarginWidth 50, nHalfMarginHeight (500 - 405) / 2 = 47.5.
            If objMeta.Size.Width > objMeta.Size.Height Then
                Dim nNewWidth As Single = psWidth * nScale

                Dim nHalfMarginWidth As Single = ((psWidth) - nNewWidth) / 2.0 'sum of 2 imargins
                Dim nHalfMarginHeight As Single = ((psWidth / srcaspect) - ((nNewWidth / srcaspect) * nScale)) / 2.0

                'render the metafile 
                graph.DrawImage(objMeta, nHalfMarginWidth, nHalfMarginHeight, nNewWidth, (nNewWidth / srcaspect))
            Else
                ' Portrait and square images land here. With psHeight 800, nScale 0.9 and
                ' srcaspect 0.5: nNewHeight 720, drawn width 360, nHalfMarginHeight 40,
                ' nHalfMarginWidth (400 - 324) / 2 = 38.
                Dim nNewHeight As Single = psHeight * nScale

                Dim nHalfMarginWidth As Single = (((psHeight * srcaspect) - ((nNewHeight * srcaspect) * nScale)) / 2.0)
                Dim nHalfMarginHeight As Single = (psHeight - nNewHeight) / 2.0

                'render the metafile 
                graph.DrawImage(objMeta, nHalfMarginWidth, nHalfMarginHeight, (nNewHeight * srcaspect), nNewHeight)
            End If

            'clean up
            graph.Dispose()
            stream.Close()
            objMeta.Dispose()
            mf.Dispose()

        Catch ex As Exception
            ' Errors are reported only by message box and the False return; nothing is
            ' rethrown.
            MsgBox("An error occured in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ". The exception was " & ex.Message)
            blnReturn = False
        End Try
        Return blnReturn

    End Function

    ''' <summary>
    ''' Draws into the caller's objBitmap, which is not disposed here. No margin is applied: the
    ''' longer side spans psWidth or psHeight from the top-left corner.
    ''' </summary>
    Public Function CropTrimWMF(psFileNameIn As String, psWidth As Integer, psHeight As Integer, objBitmap As System.Drawing.Bitmap) As Boolean

        Dim objClsSettings As New clsSettings
        Dim blnReturn As Boolean = True

        Try
            'reset the name if has -rc-
            Dim sWMFFileNameOut As String = ""
            sWMFFileNameOut = psFileNameIn.ToUpper.Replace("-RC-", "")

            'set the graphic handle
            Dim graph As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(objBitmap)
            Dim hdc As IntPtr = graph.GetHdc()

            Dim mf As New Imaging.Metafile(psFileNameIn)
            Dim henh As IntPtr = mf.GetHenhmetafile
            'get the size of the metafile bits
            Dim nBitsSize As Integer = GetMetaFileBitsEx(henh, 0, Nothing)
            'initialize the byte array and set to size
            Dim buffer(nBitsSize) As Byte
            'reload the info to the buffer
            GetMetaFileBitsEx(henh, nBitsSize, buffer)
            'Create memory stream and write metafile bits to stream
            Dim stream As New MemoryStream
            stream.Write(buffer, 0, nBitsSize)
            stream.Seek(0, 0)

            'Create new metafile from stream
            Dim objMeta As New Imaging.Metafile(stream)

            'Clean up
            DeleteMetaFile(henh)

            'This is a hack we use to get the wall size return correctly potentially
            graph = Graphics.FromImage(New Imaging.Metafile(sWMFFileNameOut, hdc))

            Dim srcaspect As Single = CSng(objMeta.Size.Width / objMeta.Size.Height) 'set the aspect of the metafile

            'can't have alpha info in these, sets to transparent
            graph.FillRectangle(Brushes.White, 0, 0, psWidth, psHeight) 'blank out the surface object and use a full size brush for background

            'set factor for resizing
            Dim nScale As Single = CSng((100 - objClsSettings.WMFBorderBufferPercent) / 100) 'set the scale to the width of the wall being bigger than the sign

            ' Example: psWidth 1000 and srcaspect 2 draw at 1000 x 500 from (0, 0).
            If objMeta.Size.Width > objMeta.Size.Height Then

                'render the metafile 
                graph.DrawImage(objMeta, 0, 0, psWidth, psWidth / srcaspect)

            Else
                'render the metafile 
                graph.DrawImage(objMeta, 0, 0, psHeight * srcaspect, psHeight)
            End If

            'clean up
            graph.Dispose()
            stream.Close()
            objMeta.Dispose()
            mf.Dispose()

        Catch ex As Exception
            MsgBox("An error occured in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ". The exception was " & ex.Message)
            blnReturn = False
        End Try
        Return blnReturn
    End Function

    Public Function OptiCrop(b As Bitmap, bg As Color) As Bitmap
        Dim croppedBitmap As Bitmap = Nothing
        Try
            If Not (b.PixelFormat = PixelFormat.Format16bppRgb565) And Not (b.PixelFormat = PixelFormat.Format32bppRgb) Then
                Return Nothing
            End If

            ' Minimums start at the far edge and maximums at 0. An image with no pixel unlike
            ' bg leaves cropWidth at Width after the sign flip but cropHeight at -Height, so
            ' New Bitmap throws and Nothing is returned after the message box.
            Dim minX As Integer = b.Width
            Dim minY As Integer = b.Height
            Dim maxX As Integer = 0
            Dim maxY As Integer = 0
            Dim x, y As Integer

            Dim bd As BitmapData = b.LockBits(New Rectangle(New Point(), b.Size), ImageLockMode.ReadOnly, b.PixelFormat)

            'use the most common corner color as the background
            Dim corners As Color() = {GetPixel(bd, b.PixelFormat, 0, 0), GetPixel(bd, b.PixelFormat, 0, b.Height - 1), GetPixel(bd, b.PixelFormat, b.Width - 1, 0), GetPixel(bd, b.PixelFormat, b.Width - 1, b.Height - 1)}
            ' The bg argument is always overwritten here, so the value passed in has no
            ' effect.
            bg = MostCommonColor(corners)

            Dim cropWidth, cropHeight, margin As Integer
            Dim gr As Graphics

            For y = 0 To bd.Height - 1
                For x = 0 To bd.Width - 1
                    If GetPixel(bd, b.PixelFormat, x, y) <> bg Then
                        If x < minX Then
                            minX = x
                        End If
                        If y < minY Then
                            minY = y
                        End If
                        If x > maxX Then
                            maxX = x
                        End If
                        If y > maxY Then
                            maxY = y
                        End If
                    End If
                Next
            Next
            b.UnlockBits(bd)

            cropWidth = maxX - minX
            If cropWidth < 0 Then
                cropWidth = cropWidth * -1
            End If
            cropHeight = maxY - minY
            ' The margin is 5% of the longer content side on each side, rounded by CInt:
            ' content 200 x 100 gives margin 10 and a 220 x 120 result.
            margin = CInt(Math.Max(cropWidth, cropHeight) * 0.05)
            cropWidth = cropWidth + 2 * margin
            cropHeight = cropHeight + 2 * margin

            croppedBitmap = New Bitmap(cropWidth, cropHeight)
            gr = Graphics.FromImage(croppedBitmap)
            Using gr
                gr.Clear(bg)
                ' Both rectangles share the padded size, so the content is copied at 1:1 scale
                ' and offset by the margin.
                gr.DrawImage(b, New Rectangle(margin, margin, cropWidth, cropHeight), New Rectangle(minX, minY, cropWidth, cropHeight), GraphicsUnit.Pixel)
            End Using

        Catch ex As Exception
            MsgBox("Conversion from metafile to bitmap failed: Error was " & ex.Message)
        End Try
        Return croppedBitmap
    End Function

    ''' <summary>
    ''' bd must still be locked and x, y must lie inside it, because bytes are read straight
    ''' from Scan0 at Stride * y plus the pixel offset.
    ''' </summary>
    Public Function GetPixel(bd As BitmapData, pf As PixelFormat, x As Integer, y As Integer) As Color
        Dim offset As Integer
        Dim red, green, blue As Integer

        ' 565 packs 5, 6 and 5 bits across two bytes; each channel is stretched to 0-255 by
        ' 255/31 or 255/63, so a full 5-bit value 31 gives 255.
        If pf = PixelFormat.Format16bppRgb565 Then
            offset = bd.Stride * y + 2 * x
            Dim firstByte As Byte = System.Runtime.InteropServices.Marshal.ReadByte(bd.Scan0, offset)
            Dim secondByte As Byte = System.Runtime.InteropServices.Marshal.ReadByte(bd.Scan0, offset + 1)
            red = CInt(((firstByte And 245) >> 3) * 255 / 31)
            green = CInt((((firstByte And 7) << 3) + ((secondByte And 224) >> 5)) * 255 / 63)
            blue = CInt((secondByte And 31) * 255 / 31)
        ElseIf pf = PixelFormat.Format32bppRgb Then
            ' Only the first two bytes of each pixel are read here and blue stays 0, so pixels
            ' differing only in the other bytes compare as equal.
            offset = bd.Stride * y + 4 * x
            red = System.Runtime.InteropServices.Marshal.ReadByte(bd.Scan0, offset)
            green = System.Runtime.InteropServices.Marshal.ReadByte(bd.Scan0, offset + 1)
        End If

        Return Color.FromArgb(red, green, blue)
    End Function

    ''' <summary>
    ''' Alpha is ignored; only red, green and blue are compared.
    ''' </summary>
    Public Function SameColor(a As Color, b As Color) As Boolean
        Return a.R = b.R And a.G = b.G And a.B = b.B
    End Function

    ''' <summary>
    ''' An empty array returns White. On a tie the first entry enumerated with the top count
    ''' wins, since only a strictly greater count replaces it.
    ''' </summary>
    Public Function MostCommonColor(cols As Color()) As Color
        Dim counts As New Dictionary(Of Color, Integer)
        Dim maxCount As Integer
        Dim mostCommon As Color

        For Each col As Color In cols
            If counts.ContainsKey(col) Then
                counts(col) += 1
            Else
                counts.Add(col, 1)
            End If
        Next

        maxCount = 0
        mostCommon = Color.White
        For Each pair As KeyValuePair(Of Color, Integer) In counts
            If pair.Value > maxCount Then
                maxCount = pair.Value
                mostCommon = pair.Key
            End If
        Next

        Return mostCommon
    End Function

    ''' <summary>
    ''' Provided facility to scale image and create thumbnail.
    ''' </summary>
    ''' <param name="psImage"></param>
    ''' <param name="psScaleFactor"></param>
    ''' <returns></returns>
    Private Function GetScaledImageSize(psImage As Image, psScaleFactor As Integer) As ImageDimensions
        'Ratio = Image dimenion/ choosen sacling factor.  

        Dim nHeight As Integer = psImage.Height
        Dim nWidth As Integer = psImage.Width
        Dim nRatio As Decimal

        ' The longer side becomes psScaleFactor and the other keeps the aspect: 600 x 400 with
        ' factor 150 gives ratio 4 and 150 x 100. A zero factor throws OverflowException when
        ' the Infinity quotient is stored as Decimal.
        If nHeight >= nWidth Then
            'Image is in portrait mode
            nRatio = nHeight / psScaleFactor
        Else
            'Image is in the landscape mode
            nRatio = nWidth / psScaleFactor
        End If
        Dim objDimensions As New ImageDimensions
        objDimensions.Height = nHeight / nRatio
        objDimensions.Width = nWidth / nRatio

        Return objDimensions
    End Function

    ''' <summary>
    ''' This method should be used for WMF enhanced metafiles ONLY!
    ''' </summary>
    ''' <param name="psFileNameIn"></param>
    ''' <param name="psFileNameOut"></param>
    ''' <remarks></remarks>
    Public Sub Convert(psFileNameIn As String,
                       psFileNameOut As String,
                       psWidth As Integer,
                       psHeight As Integer)

        'This section of code converts the WMF vector image into an image which 
        'can be used accross all platforms (I hope).
        Dim objBitmap As Bitmap = New Bitmap(psFileNameIn)
        Dim objTempImage As Imaging.Metafile

        Using stream As New MemoryStream()
            Dim graph As Graphics = Graphics.FromHwndInternal(IntPtr.Zero)
            Dim hdc As IntPtr = graph.GetHdc()

            ' The recording is referenced to the screen DC and framed to psWidth x psHeight
            ' pixels, with EMF+ records only.
            objTempImage = New Imaging.Metafile(stream, hdc, New RectangleF(0, 0, psWidth, psHeight), MetafileFrameUnit.Pixel, EmfType.EmfPlusOnly)
            graph.ReleaseHdc()
        End Using
        Using gr = Graphics.FromImage(objBitmap)
            gr.SmoothingMode = SmoothingMode.HighQuality
            gr.InterpolationMode = InterpolationMode.HighQualityBicubic
            gr.PixelOffsetMode = PixelOffsetMode.HighQuality
            gr.CompositingQuality = CompositingQuality.HighQuality

            Dim metaHeader As MetafileHeader = objTempImage.GetMetafileHeader()
            ' This maps metafile units to the target's DPI; with both at 96 the scale is 1.
            gr.ScaleTransform(metaHeader.DpiX / gr.DpiX, metaHeader.DpiY / gr.DpiY)

            gr.PageUnit = GraphicsUnit.Pixel
            gr.SetClip(New RectangleF(0, 0, psWidth, psHeight))
            gr.Clear(System.Drawing.Color.White)
            gr.DrawImage(objTempImage, 0, 0)
        End Using

        ' The file written holds objTempImage's records; after GetHenhmetafile that object
        ' cannot be drawn, and DeleteEnhMetaFile frees the handle once copied.
        Dim hEMF As IntPtr = objTempImage.GetHenhmetafile
        ' Copy the scaled image to the WMF file.
        CopyEnhMetaFile(hEMF, psFileNameOut)

        ' Dump the metafile from memory.
        DeleteEnhMetaFile(hEMF)
    End Sub

    ''' <summary>
    ''' Resolutions are read through Metafile because that class opens the older WMF files; that
    ''' object is disposed before the file is opened again as a Bitmap.
    ''' </summary>
    Friend Function ConvertPixelFormat(psFileName As String) As PixelConversionReturnValue

        'This section of code converts the WMF 8 bit PNG vector image into a 32 bit RGB bitmap which 
        'can be used accross all platforms (I hope).

        'We use the Metafile stuff here because it's the only way we can open the older wmf's
        'and there's no way to tell between the 2 formats without actually opening the file, which
        'is what we need to do. Ugh... sigh. 

        'Get the Vertical and Horizontal Resolutions
        Dim ResolutionReturn As PixelConversionReturnValue
        Dim objImage = New System.Drawing.Imaging.Metafile(psFileName)
        Dim objVertRes As Single = objImage.VerticalResolution
        Dim objHorizRes As Single = objImage.HorizontalResolution
        ResolutionReturn.objVert = objVertRes
        ResolutionReturn.objHoriz = objHorizRes
        objImage.Dispose()

        'grab the new file
        Dim objBitmap As Bitmap = New Bitmap(psFileName)

        'Create a new RGB bitmap.
        Dim objnewBitmap As Bitmap = New Bitmap(objBitmap.Width, objBitmap.Height, PixelFormat.Format32bppRgb)
        objnewBitmap.SetResolution(objBitmap.HorizontalResolution, objBitmap.VerticalResolution)

        'draw the image to a new object
        Dim graph As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(objBitmap)
        graph.DrawImage(objnewBitmap, 800, 800)
        graph.Dispose()
        ResolutionReturn.objBMP = objnewBitmap

        Return ResolutionReturn
    End Function

    ''' <summary>
    ''' The Using block disposes the bitmap passed in, so callers must use only the returned
    ''' clone. Pixels equal to backgroundColor or to transparent black count as background.
    ''' </summary>
    Public Function CropImage(psBitmap As System.Drawing.Bitmap, backgroundColor As Color, Optional margin As Integer = 0) As System.Drawing.Bitmap

        Try

            Dim croppedRect As Rectangle
            Dim croppedImage As Bitmap

            Dim maxX As Integer = 0, minX As Integer
            Dim maxY As Integer = 0, minY As Integer
            Using inputBitmap As Bitmap = psBitmap

                ' Finding the boundary of the picture that aren't the same of the 'backgroundcolor'
                ' The background is compared by ARGB value: Color's = also compares the name, so Color.White never equals a read pixel
                minX = psBitmap.Width : minY = psBitmap.Height ' start the 'minimum search' with the highest values
                For y As Integer = 0 To psBitmap.Height - 1    ' Line by line, scan the pixels
                    For x As Integer = 0 To psBitmap.Width - 1
                        Dim pixelColor As Color = psBitmap.GetPixel(x, y)
                        If (pixelColor.ToArgb() <> backgroundColor.ToArgb() And pixelColor <> Color.FromArgb(0)) Then ' is it not background/transparent ?

                            If (x < minX) Then ' then adjust the result, a pixel with another color
                                minX = x
                            ElseIf (x > maxX) Then
                                maxX = x
                            End If
                            If (y < minY) Then
                                minY = y
                            ElseIf (y > maxY) Then
                                maxY = y
                            End If

                        End If
                    Next
                Next

                ' Example: content x 10..50, y 5..20, margin 2 gives Rectangle(8, 3, 45, 20);
                ' the +1 keeps the last row and column. A margin reaching past the bitmap
                ' makes Clone throw, and Nothing is returned after the message box.
                croppedRect = New Rectangle(minX - margin, minY - margin, maxX - minX + 2 * margin + 1, maxY - minY + 2 * margin + 1)
                croppedImage = psBitmap.Clone(croppedRect, psBitmap.PixelFormat)

            End Using

            Return croppedImage

        Catch ex As Exception
            MsgBox("error in cropimage. Error was: " & ex.Message)
        End Try


    End Function

    ''' <summary>
    ''' The metafile at psFileName is framed to the resized bitmap in pixels, referenced to a
    ''' bitmap enlarged by nMargin: 500 x 300 with nMargin 1.2 gives 600 x 360. AutosizeImage
    ''' disposes psBitmap.
    ''' </summary>
    Public Sub DrawWMF(ByVal psFileName As String, ByVal psBitmap As Bitmap, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nMargin As Decimal)

        Dim filePath As String = psFileName 'Path to metafile.

        Dim newW As Integer = nWidth * nMargin
        Dim newH As Integer = nHeight * nMargin
        Dim resultBitmap As System.Drawing.Bitmap
        resultBitmap = AutosizeImage(psBitmap, nWidth, nHeight)

        Dim graph As Graphics = Graphics.FromImage(New Bitmap(newW, newH))

        graph.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        graph.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        graph.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
        graph.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality

        Dim hdc As IntPtr = graph.GetHdc()
        Dim rect As New RectangleF(0.0F, 0.0F, resultBitmap.Size.Width, resultBitmap.Size.Height)
        Dim mf As New Imaging.Metafile(filePath, hdc, rect, MetafileFrameUnit.Pixel)
        ' The HDC is released before drawing, since a Graphics cannot be used while its HDC is
        ' held.
        graph.ReleaseHdc(hdc)

        Dim mfHeader As MetafileHeader = mf.GetMetafileHeader()
        Dim g2 As Graphics = Graphics.FromImage(mf)
        g2.PageUnit = GraphicsUnit.Pixel

        ' Draw on the picture.
        g2.Clear(System.Drawing.Color.White)
        g2.DrawImage(resultBitmap, 0, 0)
        ' g2 is disposed before mf so recording ends before the metafile file is closed.
        g2.Dispose()

        mf.Dispose()
    End Sub

    ''' <summary>
    ''' All steps use Append order, so they apply in sequence: centre to origin, scale, then
    ''' move to the target centre.
    ''' </summary>
    Private Sub MapDrawing(gr As Graphics, drawing_rect As RectangleF, target_rect As RectangleF, Optional stretch As Boolean = False)
        ' Reset the transformation matrix.
        gr.ResetTransform()

        ' Translate so drawing_rect's center is at the origin.
        Dim cx As Single = (drawing_rect.Left + drawing_rect.Right) / 2.0!
        Dim cy As Single = (drawing_rect.Top + drawing_rect.Bottom) / 2.0!
        gr.TranslateTransform(-cx, -cy)

        ' Scale to fit target_rect's width and height.
        Dim sx As Single = target_rect.Width / drawing_rect.Width
        Dim sy As Single = target_rect.Height / drawing_rect.Height

        ' Without stretch the smaller scale is used for both axes so the whole drawing fits:
        ' 200 x 100 into 100 x 100 gives 0.5 and a centred 100 x 50.
        If stretch = False Then
            ' Enforce the same X and Y scales.
            sx = System.Math.Min(sx, sy)
            sy = sx
        End If

        gr.ScaleTransform(sx, sy, MatrixOrder.Append)

        ' Translate so the center is at the center of target_rect.
        cx = (target_rect.Left + target_rect.Right) / 2.0!
        cy = (target_rect.Top + target_rect.Bottom) / 2.0!
        gr.TranslateTransform(cx, cy, MatrixOrder.Append)
    End Sub

    ''' <summary>
    ''' This function resizes the incoming bitmap into thumbnail dimensions. This is
    ''' called automatically when working with photos but must be called here for 
    ''' metafiles which aren't "true" bitmaps, so that dimensions are calculated correctly.
    ''' </summary>
    ''' <param name="imgOrg">Incoming bitmap to be used in calculating the aspect</param>
    ''' <param name="psWidth">Incoming sdk object with width</param>
    ''' <param name="psHeight">Incoming sdk object with height</param>
    ''' <returns>New dimensions bitmap</returns>
    ''' <remarks>Assumes that an unproportional image type should be unproportional in its thumbnail view</remarks>
    Public Function AutosizeImage(ByVal imgOrg As Bitmap, psWidth As Single, psHeight As Single) As Bitmap
        Try
            Dim bitm As Drawing.Bitmap
            Dim iRatio As Double
            Dim iRatioWd As Double = imgOrg.Width / psWidth
            Dim iRatioHt As Double = imgOrg.Height / psHeight
            ' The image is only ever shrunk, keeping its aspect by the larger ratio: 1600 x
            ' 1200 into 800 x 800 gives ratios 2 and 1.5 and a result of 800 x 600. If neither
            ' ratio exceeds 1, the copy keeps its size.
            If (iRatioWd > 1) Or (iRatioHt > 1) Then
                If iRatioWd > iRatioHt Then
                    iRatio = iRatioWd
                Else
                    iRatio = iRatioHt
                End If
                bitm = New Bitmap(CInt(imgOrg.Width / iRatio), CInt(imgOrg.Height / iRatio))
                bitm.SetResolution(imgOrg.HorizontalResolution, imgOrg.VerticalResolution)
                Dim grphs As Graphics = Graphics.FromImage(bitm) '### image to be converted
                grphs.SmoothingMode = SmoothingMode.HighQuality
                grphs.InterpolationMode = InterpolationMode.HighQualityBicubic
                grphs.PixelOffsetMode = PixelOffsetMode.HighQuality
                grphs.CompositingQuality = CompositingQuality.HighQuality
                grphs.DrawImage(imgOrg, New Rectangle(0, 0, imgOrg.Width / iRatio, imgOrg.Height / iRatio), 0, 0, imgOrg.Width, imgOrg.Height, GraphicsUnit.Pixel)
                grphs.Dispose()
            Else
                bitm = New Bitmap(imgOrg.Width, imgOrg.Height)
                bitm.SetResolution(imgOrg.HorizontalResolution, imgOrg.VerticalResolution)
                Dim grphs As Graphics = Graphics.FromImage(bitm) '### image to be converted
                grphs.SmoothingMode = SmoothingMode.HighQuality
                grphs.InterpolationMode = InterpolationMode.HighQualityBicubic
                grphs.PixelOffsetMode = PixelOffsetMode.HighQuality
                grphs.CompositingQuality = CompositingQuality.HighQuality
                grphs.DrawImage(imgOrg, New Rectangle(0, 0, imgOrg.Width, imgOrg.Height), 0, 0, imgOrg.Width, imgOrg.Height, GraphicsUnit.Pixel)
                grphs.Dispose()
            End If
            ' The caller's bitmap is disposed on success, so it must not be used after this
            ' call; on an exception the message box shows and Nothing is returned.
            imgOrg.Dispose()
            Return bitm
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    Public Function newManipulateWMF(psFileName As String, psWidth As Integer, psHeight As Integer) As String

        ' Create the bitmap, bmp.
        Dim bmp As New Bitmap(psFileName)

        ' Create a bitmap with a blank white background the size 
        ' of the drawing.
        Dim bm2 As New Bitmap(bmp.Width, bmp.Height,
            System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        bm2.SetResolution(bmp.HorizontalResolution, bmp.VerticalResolution)

        ' Draw the drawing on the blank surface.
        Graphics.FromImage(bmp).DrawImage(bm2, 0, 0)

        ' CropImage disposes the bitmap it receives, so bm2 has to be replaced by its result
        ' before any further use.
        bm2 = CropImage(bm2, Color.White)

        Dim m As Imaging.Metafile = New Imaging.Metafile(psFileName)

        ' Draw the image to fit the rectangle.
        ' This maps the Metafile image into the rectangle.
        Using gr2 As Graphics = Graphics.FromImage(bm2)
            ' Optionally set better quality resampling.
            gr2.SmoothingMode = SmoothingMode.HighQuality
            gr2.InterpolationMode = InterpolationMode.HighQualityBicubic
            gr2.PixelOffsetMode = PixelOffsetMode.HighQuality
            gr2.CompositingQuality = CompositingQuality.HighQuality

            Dim mfHeader As MetafileHeader = m.GetMetafileHeader()

            gr2.ScaleTransform(bm2.HorizontalResolution / bm2.VerticalResolution, bmp.VerticalResolution / gr2.DpiY)

            gr2.PageUnit = GraphicsUnit.Pixel
            gr2.SetClip(New RectangleF(0, 0, psWidth, psHeight))
            gr2.Clear(System.Drawing.Color.White)
            gr2.DrawImage(m, 0, 0, psWidth, psHeight)
        End Using

        ' The handle copy writes m to psFileName, the same path it was read from.
        Dim hEMF As IntPtr = m.GetHenhmetafile
        ' Copy the scaled image to the WMF file.
        CopyEnhMetaFile(hEMF, psFileName)

        ' Dump the metafile from memory.
        DeleteEnhMetaFile(hEMF)

        Return psFileName

    End Function

    Private Shared Sub ManipulateWMF(psFileName As String)

        Dim w As Integer = 300
        Dim h As Integer = 100

        ' Open a Graphics object.
        Dim m As System.Drawing.Imaging.Metafile
        Using stream As New MemoryStream()
            Dim graph As Graphics = Graphics.FromHwndInternal(IntPtr.Zero)
            Dim hdc As IntPtr = graph.GetHdc()

            m = New Imaging.Metafile(stream, hdc,
            New RectangleF(0, 0, w, h),
            MetafileFrameUnit.Pixel,
            EmfType.EmfPlusOnly)
            graph.ReleaseHdc()
        End Using

        ' Draw a bar code.
        Dim i As Integer = 0
        Dim Code As String = "10010110110101010011011010110110010101011010010110101010011011" _
            & "01010100110110101010011011010110110010101011010011010101011001101010" _
            & "101100101011011010010101101011001101010100101101101" 'This is the code for a zip code
        ' Integer division: a 300-pixel width and a 120-character code give bars 2 wide and x0
        ' = 30, centring the leftover pixels.
        Dim wid As Integer = w \ Code.Length
        Dim x0 As Integer = ((w Mod Code.Length) \ 2)
        Dim pen_wid As Integer = 1 '### this is the resolution of the reader
        Using gr As Graphics = Graphics.FromImage(m)
            ' Optionally set better quality resampling.
            gr.SmoothingMode = SmoothingMode.HighQuality
            gr.InterpolationMode = InterpolationMode.HighQualityBicubic
            gr.PixelOffsetMode = PixelOffsetMode.HighQuality
            gr.CompositingQuality = CompositingQuality.HighQuality

            ' Map m into a [0, width) x [0, height) rectangle.
            Dim mf_header As MetafileHeader = m.GetMetafileHeader()
            gr.ScaleTransform(mf_header.DpiX / gr.DpiX, mf_header.DpiY / gr.DpiY)
            ' Use pixel coordinates.
            gr.PageUnit = GraphicsUnit.Pixel

            ' Set the clip region to avoid QuietZone (optional)
            gr.SetClip(New RectangleF(0, 0, w, h))

            ' Draw a white background (needed for QuietZone). 
            gr.Clear(Color.White)

            ' Draw the image into the metafile.
            Using bar_pen As New Pen(Color.Black, wid / pen_wid)
                While i < Code.Length
                    If Code(i) = "1"c Then
                        gr.DrawLine(bar_pen,
                            New Point(i * wid + x0 + 1, 0),
                            New Point(i * wid + x0 + 1, h))
                    End If
                    i += 1
                End While
            End Using
        End Using

        Dim hEMF As IntPtr = m.GetHenhmetafile
        ' Copy the scaled image to the WMF file.
        CopyEnhMetaFile(hEMF, "d:\temp\test2.emf")

        ' Dump the metafile from memory.
        DeleteEnhMetaFile(hEMF)

    End Sub

    ''' <summary>
    ''' Draws the text centred in a white strip one font height tall along the bottom edge of
    ''' img, and returns the same image.
    ''' </summary>
    Private Shared Function DrawLabel(img As Image, width As Integer, height As Integer) As Image
        Dim newFont As Drawing.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Using graph As Graphics = Graphics.FromImage(img)
            graph.DrawImage(img, 0, 0)
            graph.SmoothingMode = SmoothingMode.HighQuality
            graph.InterpolationMode = InterpolationMode.HighQualityBicubic
            graph.PixelOffsetMode = PixelOffsetMode.HighQuality
            graph.CompositingQuality = CompositingQuality.HighQuality

            Dim sf As New StringFormat()
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Near

            ' Compute the bounding box for the text.
            ' If height is below the font height the strip starts above the top edge.
            Dim BY As Integer = height - newFont.Height
            Dim rect As New RectangleF(0, BY, width, newFont.Height)
            ' Draw the bounding box as white.
            graph.FillRectangle(New SolidBrush(Color.White), rect)

            ' Draw the text.
            graph.DrawString("038000356216", newFont, New SolidBrush(Color.Black), rect, sf)

            graph.Save()
        End Using

        Return img
    End Function

End Class
