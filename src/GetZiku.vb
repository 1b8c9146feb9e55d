''' <summary>
''' Glyphs for the module's LCD, drawn from a font: 12 x 16 dots as 24 column bytes, bit 0 the
''' top dot; bytes 0-11 are rows 0-7 and bytes 12-23 rows 8-15 (the packing Frm_面板 draws).
''' </summary>
Module ZiKu
    Private ReadOnly GlyphFont As New Font("WenQuanYi Zen Hei", 12, GraphicsUnit.Pixel)

    ''' <summary>The glyph of the character with this code, as 48 hex digits.</summary>
    Public Function GetZiku(ByVal Code As Integer) As String
        Dim Glyph As New Bitmap(12, 16)
        Dim Result As New System.Text.StringBuilder
        Using g As Graphics = Graphics.FromImage(Glyph)
            g.Clear(Color.White)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
            g.DrawString(ChrW(Code), GlyphFont, Brushes.Black, -1, 0)
        End Using
        For Half As Integer = 0 To 1
            For Column As Integer = 0 To 11
                Dim Bits As Integer = 0
                For Row As Integer = 0 To 7
                    If Glyph.GetPixel(Column, Half * 8 + Row).GetBrightness < 0.5 Then Bits = Bits Or (1 << Row)
                Next
                Result.Append(Bits.ToString("X2"))
            Next
        Next
        Return Result.ToString
    End Function
End Module
