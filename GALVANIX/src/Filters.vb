' Shared image filters that edit a Bitmap's pixels in place and return that same bitmap, or
' Nothing when the input is rejected. Every filter refuses 8-bit indexed images with a message
' box. Each one locks the whole image in a 24bpp layout, so a pixel is three bytes in blue, green,
' red order. It walks every row through a moving pointer, skips the row padding, and unlocks the
' bits before returning. The pointer, the loop counters, the padding and the channel values are
' shared fields, so each call overwrites what the previous call left there.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class Filters

#Region "LockBits filters"

    ''' <summary>
    ''' Scratch state reused by every filter: the locked data, the walking pointer, the per-pixel
    ''' channel values, the loop counters and the padding bytes per row.
    ''' </summary>
    Private Shared bmData As BitmapData
    Private Shared ptr As IntPtr
    Private Shared Red, Green, Blue As Integer
    Private Shared x, y As Integer
    Private Shared nOffset As Integer

    ''' <summary>
    ''' ContrastValue must lie between -100 and 100, otherwise Nothing is returned. Each channel is
    ''' moved away from mid-grey (0.5) by a factor, then clamped to 0..255.
    ''' </summary>
    Public Shared Function ContrastFilter(ByVal ContrastValue As Integer, ByVal b As Bitmap) As Bitmap

        If b.PixelFormat = Imaging.PixelFormat.Format8bppIndexed Then
            MsgBox("256 colors bitmap are not supported.", MsgBoxStyle.Critical, "Error")
            Return Nothing
        End If

        If ContrastValue < -100 Or ContrastValue > 100 Then
            Return Nothing
        End If

        bmData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        ptr = bmData.Scan0
        ' Padding bytes at the end of each row, because Stride is rounded up to a multiple of 4. A
        ' 5-pixel-wide image uses 15 bytes in a 16-byte stride, so 1 byte is skipped per row.
        nOffset = bmData.Stride - b.Width * 3
        Dim pixelValue As Double
        Dim contrastLevel = CDbl((100 + ContrastValue)) / 100

        ' The factor is squared: a value of 50 gives 1.5 squared = 2.25, and -100 gives 0, which
        ' turns every channel into 127.5 and stores 128.
        contrastLevel *= contrastLevel

        For y = 0 To b.Height - 1
            For x = 0 To b.Width - 1

                Blue = Marshal.ReadByte(ptr, 0)
                pixelValue = CDbl(Blue / 255)
                pixelValue -= 0.5
                ' Worked case with factor 2.25: a channel of 100 gives 100/255 - 0.5 = -0.108,
                ' times 2.25 = -0.243, plus 0.5 = 0.257, times 255 = 65.6, so 66 is stored. A
                ' channel of 200 reaches 290 and is clamped to 255.
                pixelValue *= contrastLevel
                pixelValue += 0.5
                pixelValue *= 255
                ' Clamping must happen before CByte, which raises an overflow error for values
                ' outside 0..255.
                If pixelValue < 0 Then
                    pixelValue = 0
                End If
                If pixelValue > 255 Then
                    pixelValue = 255
                End If

                Marshal.WriteByte(ptr, 0, CByte(pixelValue))

                Green = Marshal.ReadByte(ptr, 1)
                pixelValue = CDbl(Green / 255)
                pixelValue -= 0.5
                pixelValue *= contrastLevel
                pixelValue += 0.5
                pixelValue *= 255
                If pixelValue < 0 Then
                    pixelValue = 0
                End If
                If pixelValue > 255 Then
                    pixelValue = 255
                End If

                Marshal.WriteByte(ptr, 1, CByte(pixelValue))

                Red = Marshal.ReadByte(ptr, 2)
                pixelValue = CDbl(Red / 255)
                pixelValue -= 0.5
                pixelValue *= contrastLevel
                pixelValue += 0.5
                pixelValue *= 255

                If pixelValue < 0 Then
                    pixelValue = 0
                End If

                If pixelValue > 255 Then
                    pixelValue = 255
                End If

                Marshal.WriteByte(ptr, 2, CByte(pixelValue))
                ' Each pixel is 3 bytes, so after the red byte the pointer moves to the next
                ' pixel's blue byte.
                ptr = IntPtr.Add(ptr, 3)

            Next
            ' Skips the row padding so the next row starts at its own Stride boundary.
            ptr = IntPtr.Add(ptr, nOffset)
        Next

        b.UnlockBits(bmData)

        Return b

    End Function

    ''' <summary>
    ''' Adds BrightnessValue to every channel byte and clamps to 0..255. A value of 0 returns
    ''' Nothing rather than the unchanged bitmap.
    ''' </summary>
    Public Shared Function BrightnessFilter(ByVal BrightnessValue As Integer, ByVal b As Bitmap) As Bitmap

        If b.PixelFormat = Imaging.PixelFormat.Format8bppIndexed Then
            MsgBox("256 colors bitmap are not supported.", MsgBoxStyle.Critical, "Error")
            Return Nothing
        End If

        If BrightnessValue = 0 Then
            Return Nothing
        End If

        bmData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        ptr = bmData.Scan0
        nOffset = bmData.Stride - b.Width * 3
        Dim value As Integer

        For y = 0 To b.Height - 1
            ' Treats all three channels alike, so the inner loop walks Width*3 single bytes
            ' instead of whole pixels. With +40, a byte of 230 becomes 270 and is clamped to 255.
            For x = 0 To (b.Width * 3) - 1
                value = Marshal.ReadByte(ptr, 0)
                value += BrightnessValue
                If value > 255 Then
                    value = 255
                End If
                If value < 0 Then
                    value = 0
                End If
                Marshal.WriteByte(ptr, 0, CByte(value))
                ptr = IntPtr.Add(ptr, 1)
            Next
            ptr = IntPtr.Add(ptr, nOffset)
        Next

        b.UnlockBits(bmData)

        Return b

    End Function

    ''' <summary>
    ''' Replaces every channel byte with 255 minus itself, so 10 becomes 245. Running it twice
    ''' restores the image.
    ''' </summary>
    Public Shared Function Invert(ByVal b As Bitmap) As Bitmap

        If b.PixelFormat = Imaging.PixelFormat.Format8bppIndexed Then
            MsgBox("256 colors bitmap are not supported.", MsgBoxStyle.Critical, "Error")
            Return Nothing
        End If

        bmData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        ptr = bmData.Scan0
        nOffset = bmData.Stride - b.Width * 3

        For y = 0 To b.Height - 1
            For x = 0 To (b.Width * 3) - 1
                Marshal.WriteByte(ptr, 0, CByte(255 - Marshal.ReadByte(ptr, 0)))
                ptr = IntPtr.Add(ptr, 1)
            Next
            ptr = IntPtr.Add(ptr, nOffset)
        Next

        b.UnlockBits(bmData)

        Return b

    End Function

    Public Shared Function Grayscale(ByVal b As Bitmap) As Bitmap

        If b.PixelFormat = Imaging.PixelFormat.Format8bppIndexed Then
            MsgBox("256 colors bitmap are not supported.", MsgBoxStyle.Critical, "Error")
            Return Nothing
        End If

        bmData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        ptr = bmData.Scan0
        nOffset = bmData.Stride - b.Width * 3
        Dim value As Byte
        For y = 0 To b.Height - 1
            For x = 0 To b.Width - 1
                Blue = Marshal.ReadByte(ptr, 0)
                Green = Marshal.ReadByte(ptr, 1)
                Red = Marshal.ReadByte(ptr, 2)
                ' The weights sum to 1.0, so the result never exceeds 255. Red 200, green 100,
                ' blue 50 gives 59.8 + 58.7 + 5.7 = 124.2, stored as 124.
                value = CByte((0.299 * Red) + (0.587 * Green) + (0.114 * Blue))
                ' The same grey value is written to all three channels, so the image stays 24bpp
                ' while looking grey.
                Marshal.WriteByte(ptr, 0, value)
                Marshal.WriteByte(ptr, 1, value)
                Marshal.WriteByte(ptr, 2, value)
                ptr = IntPtr.Add(ptr, 3)
            Next
            ptr = IntPtr.Add(ptr, nOffset)
        Next

        b.UnlockBits(bmData)

        Return b

    End Function

    ''' <summary>
    ''' Parameter order is red, blue, green. Each offset is added to its channel and clamped to
    ''' 0..255, so a red of 240 plus 30 becomes 255.
    ''' </summary>
    Public Shared Function AdjustColors(ByVal b As Bitmap, ByVal RedValue As Integer, ByVal BlueValue As Integer, ByVal GreenValue As Integer) As Bitmap

        If b.PixelFormat = Imaging.PixelFormat.Format8bppIndexed Then
            MsgBox("256 colors bitmap are not supported.", MsgBoxStyle.Critical, "Error")
            Return Nothing
        End If

        bmData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        ptr = bmData.Scan0
        nOffset = bmData.Stride - b.Width * 3
        For y = 0 To b.Height - 1
            For x = 0 To b.Width - 1
                Blue = Marshal.ReadByte(ptr, 0)
                Green = Marshal.ReadByte(ptr, 1)
                Red = Marshal.ReadByte(ptr, 2)
                Red += RedValue
                Red = Math.Max(Red, 0)
                Red = Math.Min(Red, 255)
                Green += GreenValue
                Green = Math.Max(Green, 0)
                Green = Math.Min(Green, 255)
                Blue += BlueValue
                Blue = Math.Max(Blue, 0)
                Blue = Math.Min(Blue, 255)
                Marshal.WriteByte(ptr, 0, CByte(Blue))
                Marshal.WriteByte(ptr, 1, CByte(Green))
                Marshal.WriteByte(ptr, 2, CByte(Red))
                ptr = IntPtr.Add(ptr, 3)
            Next
            ptr = IntPtr.Add(ptr, nOffset)
        Next

        b.UnlockBits(bmData)

        Return b

    End Function

    ''' <summary>
    ''' Each gamma value must lie between 0.2 and 5, otherwise Nothing is returned. The curves are
    ''' built once as lookup tables and then applied per byte.
    ''' </summary>
    Public Shared Function AdjustGamma(ByVal b As Bitmap, ByVal RedValue As Double, ByVal GreenValue As Double, ByVal BlueValue As Double) As Bitmap

        If b.PixelFormat = Imaging.PixelFormat.Format8bppIndexed Then
            MsgBox("256 colors bitmap are not supported.", MsgBoxStyle.Critical, "Error")
            Return Nothing
        End If

        If RedValue < 0.2 Or RedValue > 5 Then
            Return Nothing
        End If

        If GreenValue < 0.2 Or GreenValue > 5 Then
            Return Nothing
        End If

        If BlueValue < 0.2 Or BlueValue > 5 Then
            Return Nothing
        End If

        Dim redGamma As Byte() = New Byte(256) {}
        Dim greenGamma As Byte() = New Byte(256) {}
        Dim blueGamma As Byte() = New Byte(256) {}

        For i As Integer = 0 To 255
            ' Entry i is round(255 * (i/255)^(1/gamma)). With gamma 2 and i = 64: sqrt(0.251) =
            ' 0.501, times 255 = 127.75, plus 0.5 gives 128. Values above 1 brighten the midtones,
            ' and 1 leaves every value unchanged.
            redGamma(i) = CByte(Math.Min(255, CInt((255.0 * Math.Pow(i / 255.0, 1.0 / RedValue)) + 0.5)))
            greenGamma(i) = CByte(Math.Min(255, CInt((255.0 * Math.Pow(i / 255.0, 1.0 / GreenValue)) + 0.5)))
            blueGamma(i) = CByte(Math.Min(255, CInt((255.0 * Math.Pow(i / 255.0, 1.0 / BlueValue)) + 0.5)))
        Next

        bmData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        ptr = bmData.Scan0
        nOffset = bmData.Stride - b.Width * 3

        For y = 0 To b.Height - 1
            For x = 0 To b.Width - 1
                ' The byte just read indexes the table directly, so each channel becomes its curve
                ' value with no further arithmetic.
                Marshal.WriteByte(ptr, 0, blueGamma(Marshal.ReadByte(ptr, 0)))
                Marshal.WriteByte(ptr, 1, greenGamma(Marshal.ReadByte(ptr, 1)))
                Marshal.WriteByte(ptr, 2, redGamma(Marshal.ReadByte(ptr, 2)))
                ptr = IntPtr.Add(ptr, 3)
            Next
            ptr = IntPtr.Add(ptr, nOffset)
        Next

        b.UnlockBits(bmData)

        Return b

    End Function

    ''' <summary>
    ''' Writes the shared Red, Green and Blue fields, as last set by an earlier filter call or 0
    ''' initially, into every pixel, so the whole image becomes one flat color. The loops reuse the
    ''' x and y parameters as counters.
    ''' </summary>
    Public Shared Function CreateCircle(ByVal b As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer) As Bitmap

        If b.PixelFormat = Imaging.PixelFormat.Format8bppIndexed Then
            MsgBox("256 colors bitmap are not supported.", MsgBoxStyle.Critical, "Error")
            Return Nothing
        End If

        bmData = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), System.Drawing.Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb)
        ptr = bmData.Scan0
        nOffset = bmData.Stride - b.Width * 3

        For y = 0 To b.Height - 1
            For x = 0 To b.Width - 1
                Marshal.WriteByte(ptr, 0, CByte(Blue))
                Marshal.WriteByte(ptr, 1, CByte(Green))
                Marshal.WriteByte(ptr, 2, CByte(Red))
                ptr = IntPtr.Add(ptr, 3)
            Next
            ptr = IntPtr.Add(ptr, nOffset)
        Next

        b.UnlockBits(bmData)

        Return b

    End Function

#End Region

End Class
