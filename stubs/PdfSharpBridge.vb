' Stand-in for the System.Drawing overloads of XGraphics that only the old Windows GDI build of
' PDFsharp had (its implicit Font/Brush/Pen/Image conversions); the PDFsharp 6.2.4 served here has
' none. Holds only the call shapes the PDF routines use: it converts the System.Drawing values and
' hands them on to PDFsharp. PDFsharp 6 also needs a font resolver; every family is served from
' Liberation Sans (Debian package fonts-liberation).
Module PdfSharpBridge

    Private Class LiberationFontResolver
        Implements PdfSharp.Fonts.IFontResolver

        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
            ' Unlike the GDI build, which drew the family the Font names, only the style picks the
            ' face here: bold and italic give LiberationSans-BoldItalic, bold alone
            ' LiberationSans-Bold, italic alone LiberationSans-Italic and neither
            ' LiberationSans-Regular, which GetFont reads as that name plus ".ttf".
            Return New PdfSharp.Fonts.FontResolverInfo("LiberationSans-" & If(isBold, "Bold", "") & If(isItalic, "Italic", If(isBold, "", "Regular")))
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
            Return System.IO.File.ReadAllBytes("/usr/share/fonts/truetype/liberation/" & faceName & ".ttf")
        End Function
    End Class

    Private Function ToXFont(ByVal font As Font) As PdfSharp.Drawing.XFont
        If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New LiberationFontResolver
        Return New PdfSharp.Drawing.XFont(font.Name, font.SizeInPoints, CType(font.Style, PdfSharp.Drawing.XFontStyleEx))
    End Function

    Private Function ToXBrush(ByVal brush As Brush) As PdfSharp.Drawing.XBrush
        Return New PdfSharp.Drawing.XSolidBrush(PdfSharp.Drawing.XColor.FromArgb(CType(brush, SolidBrush).Color.ToArgb()))
    End Function

    Private Function ToXPen(ByVal pen As Pen) As PdfSharp.Drawing.XPen
        Return New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(pen.Color.ToArgb()), pen.Width)
    End Function

    Private Function ToXImage(ByVal image As Image) As PdfSharp.Drawing.XImage
        Dim stream As New System.IO.MemoryStream
        image.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
        stream.Position = 0
        Return PdfSharp.Drawing.XImage.FromStream(stream)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DrawString(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal x As Double, ByVal y As Double)
        gfx.DrawString(s, ToXFont(font), ToXBrush(brush), x, y)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DrawString(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal x As Double, ByVal y As Double, ByVal format As PdfSharp.Drawing.XStringFormat)
        gfx.DrawString(s, ToXFont(font), ToXBrush(brush), x, y, format)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DrawString(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal s As String, ByVal font As Font, ByVal brush As PdfSharp.Drawing.XBrush, ByVal x As Double, ByVal y As Double)
        gfx.DrawString(s, ToXFont(font), brush, x, y)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DrawString(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal s As String, ByVal font As Font, ByVal brush As PdfSharp.Drawing.XBrush, ByVal x As Double, ByVal y As Double, ByVal format As PdfSharp.Drawing.XStringFormat)
        gfx.DrawString(s, ToXFont(font), brush, x, y, format)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Function MeasureString(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal s As String, ByVal font As Font) As PdfSharp.Drawing.XSize
        Return gfx.MeasureString(s, ToXFont(font))
    End Function

    ' Drawn at its natural size: pixels at the image's resolution, in points. Mono reports 0 dpi
    ' for a bitmap made in memory, where Windows gives it the screen's 96.
    <System.Runtime.CompilerServices.Extension()>
    Public Sub DrawImage(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal image As Image, ByVal x As Double, ByVal y As Double)
        Dim dpiX As Single = If(image.HorizontalResolution > 0, image.HorizontalResolution, 96)
        Dim dpiY As Single = If(image.VerticalResolution > 0, image.VerticalResolution, 96)
        gfx.DrawImage(ToXImage(image), x, y, image.Width * 72 / dpiX, image.Height * 72 / dpiY)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DrawImage(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal image As Image, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double)
        gfx.DrawImage(ToXImage(image), x, y, width, height)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DrawLine(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal pen As Pen, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        gfx.DrawLine(ToXPen(pen), x1, y1, x2, y2)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DrawRectangle(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal pen As Pen, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double)
        gfx.DrawRectangle(ToXPen(pen), x, y, width, height)
    End Sub

End Module
