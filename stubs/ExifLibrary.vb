' Stand-in for ExifLibrary. It is not that library: it is written from Image Explorer's calls, with only the
' members they use. It reads and writes IFD0's Copyright and Windows XP Title, Comment and Subject tags in
' the EXIF block of a JPEG (APP1 segment) or PNG (eXIf chunk) file. Saving appends the changed values and a
' new IFD0 to the block, so the picture data and every other tag, offset and segment stay as they were.

Namespace ExifLibrary
    Public Enum ExifTag
        Copyright = &H8298
        WindowsTitle = &H9C9B
        WindowsComment = &H9C9C
        WindowsSubject = &H9C9F
    End Enum

    Public Class ExifProperty
        Public ReadOnly Property Value As String

        Friend Sub New(value As String)
            Me.Value = value
        End Sub
    End Class

    Public Class ExifPropertyCollection
        Friend ReadOnly Values As New Dictionary(Of ExifTag, String)
        Friend ReadOnly Changed As New HashSet(Of ExifTag)

        ''' <summary>Nothing when the file has no such tag.</summary>
        Public Function [Get](tag As ExifTag) As ExifProperty
            Return If(Values.ContainsKey(tag), New ExifProperty(Values(tag)), Nothing)
        End Function

        Public Sub [Set](tag As ExifTag, value As String)
            Values(tag) = value
            Changed.Add(tag)
        End Sub
    End Class

    Public Class ImageFile
        Private Shared ReadOnly PngSignature As Byte() = {137, 80, 78, 71, 13, 10, 26, 10}
        Private ReadOnly data As Byte()
        Private ReadOnly isPng As Boolean
        ' The EXIF segment or chunk spans data(spanStart) to spanEnd; without one, both are where it goes.
        Private spanStart, spanEnd As Integer
        ' The TIFF structure that the segment or chunk holds, or Nothing.
        Private tiff As Byte()
        Private bigEndian As Boolean
        Public ReadOnly Property Properties As New ExifPropertyCollection

        Public Shared Function FromFile(path As String) As ImageFile
            Return New ImageFile(File.ReadAllBytes(path))
        End Function

        Private Sub New(data As Byte())
            Me.data = data
            If data.Length > 4 AndAlso data(0) = &HFF AndAlso data(1) = &HD8 Then
                FindJpegExif()
            ElseIf data.Take(8).SequenceEqual(PngSignature) Then
                isPng = True
                FindPngExif()
            Else
                Throw New NotSupportedException("Not a JPEG or PNG file.")
            End If
            If tiff Is Nothing Then Return
            bigEndian = tiff(0) = AscW("M"c)
            For Each entry In Ifd0(tiff, Nothing)
                Dim tag = CType(Decode(entry, 0, 2, bigEndian), ExifTag)
                If Not [Enum].IsDefined(GetType(ExifTag), tag) Then Continue For
                Dim count = CInt(Decode(entry, 4, 4, bigEndian))
                Dim value = If(count <= 4, entry.Skip(8), tiff.Skip(CInt(Decode(entry, 8, 4, bigEndian)))).Take(count).ToArray()
                Properties.Values(tag) = If(tag = ExifTag.Copyright, Text.Encoding.UTF8, Text.Encoding.Unicode).GetString(value).TrimEnd(ChrW(0))
            Next
        End Sub

        ' APP1 "Exif" segment; a new one goes after SOI and any APP0 segment.
        Private Sub FindJpegExif()
            Dim at = 2
            spanStart = 2
            spanEnd = 2
            Do While at + 4 <= data.Length AndAlso data(at) = &HFF AndAlso data(at + 1) <> &HDA
                Dim [next] = at + 2 + CInt(Decode(data, at + 2, 2, True))
                If data(at + 1) = &HE1 AndAlso Text.Encoding.ASCII.GetString(data, at + 4, 6) = "Exif" & vbNullChar & vbNullChar Then
                    spanStart = at
                    spanEnd = [next]
                    tiff = data.Skip(at + 10).Take([next] - at - 10).ToArray()
                    Return
                ElseIf data(at + 1) = &HE0 Then
                    spanStart = [next]
                    spanEnd = [next]
                End If
                at = [next]
            Loop
        End Sub

        ' eXIf chunk; a new one goes before the first IDAT.
        Private Sub FindPngExif()
            Dim at = 8
            Do While at + 12 <= data.Length
                Dim size = CInt(Decode(data, at, 4, True))
                Dim type = Text.Encoding.ASCII.GetString(data, at + 4, 4)
                If type = "eXIf" Then
                    spanStart = at
                    spanEnd = at + 12 + size
                    tiff = data.Skip(at + 8).Take(size).ToArray()
                    Return
                ElseIf type = "IDAT" AndAlso spanStart = 0 Then
                    spanStart = at
                    spanEnd = at
                End If
                at += 12 + size
            Loop
        End Sub

        ' IFD0's 12-byte entries, and the offset of the IFD that follows it.
        Private Function Ifd0(block As IList(Of Byte), ByRef nextIfd As Long) As List(Of Byte())
            Dim entries As New List(Of Byte())
            Dim at = CInt(Decode(block, 4, 4, bigEndian))
            If at = 0 Then Return entries
            Dim count = CInt(Decode(block, at, 2, bigEndian))
            For i = 0 To count - 1
                entries.Add(block.Skip(at + 2 + 12 * i).Take(12).ToArray())
            Next
            nextIfd = Decode(block, at + 2 + 12 * count, 4, bigEndian)
            Return entries
        End Function

        Public Sub Save(path As String)
            ' A block of its own starts as an empty little-endian TIFF header.
            Dim block As New List(Of Byte)(If(tiff, New Byte() {&H49, &H49, &H2A, 0, 0, 0, 0, 0}))
            Dim nextIfd As Long
            Dim entries = Ifd0(block, nextIfd).ToDictionary(Function(entry) CInt(Decode(entry, 0, 2, bigEndian)))
            For Each tag In Properties.Changed
                Dim isAscii = tag = ExifTag.Copyright
                Dim value = If(isAscii, Text.Encoding.UTF8, Text.Encoding.Unicode).GetBytes(Properties.Values(tag) & vbNullChar)
                Dim entry = Encode(tag, 2, bigEndian).Concat(Encode(If(isAscii, 2, 1), 2, bigEndian)).Concat(Encode(value.Length, 4, bigEndian))
                If value.Length <= 4 Then
                    entry = entry.Concat(value).Concat(New Byte(3 - value.Length) {})
                Else
                    entry = entry.Concat(Encode(block.Count, 4, bigEndian))
                    block.AddRange(value)
                    If block.Count Mod 2 = 1 Then block.Add(0)
                End If
                entries(tag) = entry.ToArray()
            Next
            Dim ifdOffset = Encode(block.Count, 4, bigEndian)
            For i = 0 To 3
                block(4 + i) = ifdOffset(i)
            Next
            block.AddRange(Encode(entries.Count, 2, bigEndian))
            For Each pair In entries.OrderBy(Function(p) p.Key)
                block.AddRange(pair.Value)
            Next
            block.AddRange(Encode(nextIfd, 4, bigEndian))

            Dim segment As IEnumerable(Of Byte)
            If isPng Then
                Dim chunk = Text.Encoding.ASCII.GetBytes("eXIf").Concat(block).ToArray()
                segment = Encode(block.Count, 4, True).Concat(chunk).Concat(Encode(Crc32(chunk), 4, True))
            Else
                segment = New Byte() {&HFF, &HE1}.Concat(Encode(block.Count + 8, 2, True)).Concat(Text.Encoding.ASCII.GetBytes("Exif" & vbNullChar & vbNullChar)).Concat(block)
            End If
            File.WriteAllBytes(path, data.Take(spanStart).Concat(segment).Concat(data.Skip(spanEnd)).ToArray())
        End Sub

        Private Shared Function Decode(bytes As IList(Of Byte), at As Integer, size As Integer, big As Boolean) As Long
            Dim value As Long
            For i = 0 To size - 1
                value = value << 8 Or bytes(at + If(big, i, size - 1 - i))
            Next
            Return value
        End Function

        Private Shared Function Encode(value As Long, size As Integer, big As Boolean) As Byte()
            Dim result(size - 1) As Byte
            For i = 0 To size - 1
                result(If(big, size - 1 - i, i)) = CByte((value >> (8 * i)) And &HFF)
            Next
            Return result
        End Function

        Private Shared Function Crc32(bytes As Byte()) As Long
            Dim crc As UInteger = &HFFFFFFFFUI
            For Each b In bytes
                crc = crc Xor b
                For k = 1 To 8
                    crc = If((crc And 1UI) = 0, crc >> 1, (crc >> 1) Xor &HEDB88320UI)
                Next
            Next
            Return Not crc
        End Function
    End Class
End Namespace
