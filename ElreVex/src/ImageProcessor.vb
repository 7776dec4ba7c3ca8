Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Public Class ImageProcessor
    ''' <summary>
    ''' Stretches the whole source onto the target size. Logs and returns Nothing on failure,
    ''' including non-positive sizes.
    ''' </summary>
    Public Shared Function ResizeImage(original As Bitmap, ToWidth As Integer, toHeight As Integer) As Bitmap
        Dim retBmap As Bitmap
        Try
            retBmap = New Bitmap(ToWidth, toHeight)
            Using g As Graphics = Graphics.FromImage(retBmap)
                g.DrawImage(original, New Rectangle(0, 0, retBmap.Width, retBmap.Height),
                        New Rectangle(0, 0, original.Width, original.Height),
                        GraphicsUnit.Pixel)
            End Using
            Return retBmap
        Catch ex As Exception
            Main.Log.WriteLine(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each byte of original becomes one pixel with equal blue, green and red. Exceptions are
    ''' swallowed, so the result may be partly filled, or Nothing if construction fails.
    ''' </summary>
    Public Shared Function GetImageFromGrayscaleByteArray(ByRef original As Byte(), ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim bmp As Bitmap = Nothing
        Dim i As Integer

        Try
            bmp = New Bitmap(width, height)
            Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
            Dim bmpData As BitmapData = bmp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)

            'Get the address of the first line.
            Dim ptr As IntPtr = bmpData.Scan0

            'Declare an array to hold the bytes of the bitmap.
            Dim numBytes As Integer = bmpData.Stride * bmp.Height
            Dim rgbValues() As Byte = New Byte(numBytes - 1) {}

            'Copy the RGB values into the array.
            Marshal.Copy(ptr, rgbValues, 0, numBytes)

            'Manipulate the bitmap, such as changing the
            Dim j As Integer
            ' j steps through pixels; i is the first channel byte of pixel j within its
            ' stride-padded row.
            For j = 0 To bmp.Width * bmp.Height - 1
                i = (j \ bmp.Width) * bmpData.Stride + (j Mod bmp.Width) * 3
                rgbValues(i) = original(j)
                rgbValues(i + 1) = original(j)
                rgbValues(i + 2) = original(j)
            Next j

            'Copy the RGB values back to the bitmap
            Marshal.Copy(rgbValues, 0, ptr, numBytes)

            'Unlock the bits.
            bmp.UnlockBits(bmpData)
        Catch ex As Exception

        End Try

        Return bmp
    End Function

    ''' <summary>
    ''' Converts image to grayscale array
    ''' </summary>
    ''' <param name="bmp">The 3 chanel image</param>
    ''' <returns>The array of byte wuth a length width*height</returns>
    ''' <remarks></remarks>
    Public Shared Function GetBytesFromImage(ByRef bmp As Bitmap) As Byte()
        'Get the image properties
        Dim i As Integer
        Dim width As Integer = bmp.Width
        Dim height As Integer = bmp.Height

        ' A zero width or height returns Nothing rather than an empty array.
        If width = 0 Or height = 0 Then
            Return Nothing
        End If

        'Initialize the array that will hold the pixel byte values
        Dim original(width * height - 1) As Byte

        ' If locking or copying fails, the array is still returned, zero wherever it was not
        ' filled.
        Try
            Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
            Dim bmpData As BitmapData = bmp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb)

            'Get the address of the first line.
            Dim ptr As IntPtr = bmpData.Scan0

            'Declare an array to hold the bytes of the bitmap.
            Dim numBytes As Integer = bmpData.Stride * bmp.Height
            Dim rgbValues() As Byte = New Byte(numBytes - 1) {}

            'Copy the RGB values into the array.
            Marshal.Copy(ptr, rgbValues, 0, numBytes)

            'Manipulate the bitmap, such as changing the
            Dim j As Integer
            ' Only the first channel byte of each pixel is kept, the blue one in 24bpp memory
            ' order. For example, bytes 9 to 11 give original(3).
            For j = 0 To width * height - 1
                i = (j \ width) * bmpData.Stride + (j Mod width) * 3
                original(j) = rgbValues(i)
            Next j

            'Copy the RGB values back to the bitmap
            Marshal.Copy(rgbValues, 0, ptr, numBytes)

            'Unlock the bits.
            bmp.UnlockBits(bmpData)
        Catch ex As Exception

        End Try

        Return original
    End Function

    ''' <summary>
    ''' Draws an SVG held as bytes at its own size times sizeFactor.
    ''' </summary>
    Public Shared Function GetSvgImageFromStream(ByVal svgBytes As Byte(), ByVal sizeFactor As Double) As Image
        Using stream As New IO.MemoryStream(svgBytes)
            Dim doc As Svg.SvgDocument = Svg.SvgDocument.Open(Of Svg.SvgDocument)(stream)
            Dim size As SizeF = doc.GetDimensions()
            Return doc.Draw(Math.Max(1, CInt(size.Width * sizeFactor)), Math.Max(1, CInt(size.Height * sizeFactor)))
        End Using
    End Function

End Class
