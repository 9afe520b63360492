' Stand-in for the handball federation's servers: the files its web servers hand out, drawn at
' request time: licence photos and banners (PNG), the help document (PDF), the alert message (RTF)
' and zip archives of photos.
Imports System.IO
Imports System.IO.Compression
Imports System.Text

''' <summary>
''' Builds file contents in memory and returns them as byte arrays: PNG images drawn from a
''' per-pixel colour function, ZIP and gzip archives, a one-page PDF and an RTF document. Png writes
''' each row as a zero byte followed by the row's RGB bytes, compresses the rows with ZLibStream,
''' and wraps the result in IHDR, IDAT and IEND chunks. Bloc writes each chunk with a big-endian
''' length and a CRC-32 taken over the type and the data; the CRC table is built on first use and
''' kept in a module field. PhotoLicence and Banniere both draw through Png and take their colours
''' from a seed (the licence id, or a hash of the text), so the same arguments give the same image.
''' Pdf records where each object starts as it writes, so that it can then write the cross-reference
''' table and the startxref offset.
''' </summary>
Public Module Fichiers

    ' ----- PNG -----

    Private _crc As UInteger()

    Private Function Crc32(data As Byte(), debut As Integer, longueur As Integer) As UInteger
        If _crc Is Nothing Then
            Dim t(255) As UInteger
            For n = 0 To 255
                Dim c = CUInt(n)
                For k = 0 To 7
                    c = If((c And 1UI) <> 0, &HEDB88320UI Xor (c >> 1), c >> 1)
                Next
                t(n) = c
            Next
            _crc = t
        End If
        Dim crc = &HFFFFFFFFUI
        For i = debut To debut + longueur - 1
            crc = _crc(CInt((crc Xor data(i)) And &HFFUI)) Xor (crc >> 8)
        Next
        Return crc Xor &HFFFFFFFFUI
    End Function

    Private Sub Bloc(s As Stream, type As String, donnees As Byte())
        Dim l = BitConverter.GetBytes(donnees.Length) : Array.Reverse(l)
        s.Write(l, 0, 4)
        Dim tb = Encoding.ASCII.GetBytes(type).Concat(donnees).ToArray()
        s.Write(tb, 0, tb.Length)
        Dim c = BitConverter.GetBytes(Crc32(tb, 0, tb.Length)) : Array.Reverse(c)
        s.Write(c, 0, 4)
    End Sub

    ''' <summary>An RGB PNG of w x h pixels, each pixel given by couleur(x, y) as &amp;HRRGGBB.</summary>
    Public Function Png(w As Integer, h As Integer, couleur As Func(Of Integer, Integer, Integer)) As Byte()
        Dim brut As New MemoryStream
        For y = 0 To h - 1
            brut.WriteByte(0)
            For x = 0 To w - 1
                Dim c = couleur(x, y)
                brut.WriteByte(CByte((c >> 16) And 255)) : brut.WriteByte(CByte((c >> 8) And 255)) : brut.WriteByte(CByte(c And 255))
            Next
        Next
        Dim z As New MemoryStream
        Using zl As New ZLibStream(z, CompressionLevel.Optimal, True)
            brut.Position = 0
            brut.CopyTo(zl)
        End Using
        Dim res As New MemoryStream
        res.Write({137, 80, 78, 71, 13, 10, 26, 10}, 0, 8)
        Dim ihdr As New MemoryStream
        For Each v In {w, h}
            Dim b = BitConverter.GetBytes(v) : Array.Reverse(b) : ihdr.Write(b, 0, 4)
        Next
        ihdr.Write({8, 2, 0, 0, 0}, 0, 5)
        Bloc(res, "IHDR", ihdr.ToArray())
        Bloc(res, "IDAT", z.ToArray())
        Bloc(res, "IEND", Array.Empty(Of Byte)())
        Return res.ToArray()
    End Function

    Private Function Teinte(graine As Integer) As Integer
        Dim h = (graine * 2654435761L) And &HFFFFFFL
        Return CInt(((h >> 16) And 127) + 64) << 16 Or CInt(((h >> 8) And 127) + 64) << 8 Or CInt((h And 127) + 64)
    End Function

    Private Function Eclaircit(c As Integer, f As Double) As Integer
        Dim r = (c >> 16) And 255, g = (c >> 8) And 255, b = c And 255
        r = CInt(r + (255 - r) * f) : g = CInt(g + (255 - g) * f) : b = CInt(b + (255 - b) * f)
        Return r << 16 Or g << 8 Or b
    End Function

    ''' <summary>An identity photo for a licence: a silhouette on a background of the licence's own colour.</summary>
    Public Function PhotoLicence(licId As Integer, sexe As Integer) As Byte()
        Dim fond = Teinte(licId)
        Dim corps = Eclaircit(fond, 0.75)
        Const W = 90, H = 120
        Return Png(W, H, Function(x, y)
                             Dim dx = x - W / 2.0, dyTete = y - 45.0
                             Dim rayonCheveux = If(sexe = 2, 30.0, 24.0)
                             If dx * dx + dyTete * dyTete < 20 * 20 Then Return &HF2D2B6
                             If dx * dx + (dyTete + 6) * (dyTete + 6) < rayonCheveux * rayonCheveux AndAlso y < 60 Then Return &H4A3222
                             If y > 72 AndAlso Math.Abs(dx) < 14 + (y - 72) * 0.9 Then Return corps
                             Return fond
                         End Function)
    End Function

    ''' <summary>A banner or logo: bands of colours drawn from the text.</summary>
    Public Function Banniere(texte As String, w As Integer, h As Integer) As Byte()
        Dim graine = 17
        For Each ch In texte : graine = graine * 31 + AscW(ch) : Next
        Dim c1 = Teinte(graine), c2 = Teinte(graine \ 7 + 3), c3 = Eclaircit(Teinte(graine \ 13 + 5), 0.5)
        Return Png(w, h, Function(x, y)
                             Dim bord = Math.Min(Math.Min(x, y), Math.Min(w - 1 - x, h - 1 - y))
                             If bord < 3 Then Return c2
                             If (x + y * 2) Mod 40 < 8 Then Return c3
                             Return If(y < h \ 2, c1, Eclaircit(c1, 0.3))
                         End Function)
    End Function

    ''' <summary>A zip holding the given entries.</summary>
    Public Function Zip(entrees As IEnumerable(Of (Nom As String, Contenu As Byte()))) As Byte()
        Dim ms As New MemoryStream
        Using z As New ZipArchive(ms, ZipArchiveMode.Create, True)
            For Each e In entrees
                Dim ze = z.CreateEntry(e.Nom, CompressionLevel.Optimal)
                Using s = ze.Open()
                    s.Write(e.Contenu, 0, e.Contenu.Length)
                End Using
            Next
        End Using
        Return ms.ToArray()
    End Function

    Public Function Gzip(donnees As Byte()) As Byte()
        Dim ms As New MemoryStream
        Using g As New GZipStream(ms, CompressionLevel.Optimal, True)
            g.Write(donnees, 0, donnees.Length)
        End Using
        Return ms.ToArray()
    End Function

    ' ----- PDF -----

    ''' <summary>A one-page PDF showing the lines of text (Helvetica, WinAnsi).</summary>
    Public Function Pdf(titre As String, lignes As IEnumerable(Of String)) As Byte()
        Dim latin = Encoding.Latin1
        Dim flux As New StringBuilder
        flux.Append("BT /F1 16 Tf 56 790 Td (").Append(EchappePdf(titre)).Append(") Tj ET" & vbLf)
        Dim y = 760
        For Each l In lignes
            If y < 60 Then Exit For
            flux.Append("BT /F1 11 Tf 56 ").Append(y).Append(" Td (").Append(EchappePdf(l)).Append(") Tj ET" & vbLf)
            y -= 16
        Next
        Dim contenu = flux.ToString()
        Dim objets = New List(Of String) From {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
            "<< /Length " & latin.GetByteCount(contenu) & " >>" & vbLf & "stream" & vbLf & contenu & "endstream"}
        Dim ms As New MemoryStream
        Dim ecrit = Sub(s As String)
                        Dim b = latin.GetBytes(s)
                        ms.Write(b, 0, b.Length)
                    End Sub
        ecrit("%PDF-1.4" & vbLf)
        Dim positions As New List(Of Long)
        For i = 0 To objets.Count - 1
            positions.Add(ms.Position)
            ecrit((i + 1) & " 0 obj" & vbLf & objets(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref = ms.Position
        ecrit("xref" & vbLf & "0 " & (objets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each p In positions
            ecrit(p.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        ecrit("trailer" & vbLf & "<< /Size " & (objets.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Return ms.ToArray()
    End Function

    Private Function EchappePdf(s As String) As String
        Return s.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")
    End Function

    ' ----- RTF -----

    Public Function Rtf(lignes As IEnumerable(Of String)) As Byte()
        Dim sb As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs22 ")
        For Each l In lignes
            For Each ch In l
                If ch = "\"c OrElse ch = "{"c OrElse ch = "}"c Then
                    sb.Append("\"c).Append(ch)
                ElseIf AscW(ch) > 127 AndAlso AscW(ch) < 256 Then
                    sb.Append("\'").Append(AscW(ch).ToString("x2"))
                ElseIf AscW(ch) >= 256 Then
                    sb.Append("\u").Append(AscW(ch)).Append("?")
                Else
                    sb.Append(ch)
                End If
            Next
            sb.Append("\par ")
        Next
        sb.Append("}")
        Return Encoding.ASCII.GetBytes(sb.ToString())
    End Function
End Module
