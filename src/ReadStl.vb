''' <summary>
''' Reads an STL file into the shared TriangleArray. _File.Open runs first: it tells binary from
''' ASCII, sets FileType, and opens the matching reader over the shared ReadStream. It also creates
''' the macro file's writer. _ReadAscii.ReadFile or _ReadBinary.ReadFile then walks the file. For
''' each facet it calls AllocateVertex and fills the vertices of TriangleArray(NoTriangularFacet).
''' Each vertex is a _Points holding one X, Y, Z triple.
''' </summary>
Public Class _Points
    Public X As Double
    Public Y As Double
    Public Z As Double
End Class

Public Class _File

    ' Opens the STL file with the reader that its type needs, and creates the macro file.
    Public Function Open() As Boolean
        Try
            ReadStream = New FileStream(StlFileName, FileMode.Open, FileAccess.Read)
            ' A binary file is an 80-byte header, the facet count and 50 bytes a facet.
            Dim Head(83) As Byte
            ' Treated as binary only if the first 84 bytes can be read and the length matches the
            ' header's count exactly. For example, a count of 101 needs 84 + 50 × 101 = 5134
            ' bytes. The 50L keeps the product in Long for any UInt32 count.
            Dim IsBinary As Boolean = ReadStream.Read(Head, 0, 84) = 84 AndAlso 84 + 50L * BitConverter.ToUInt32(Head, 80) = ReadStream.Length
            ' The detection read moved the stream to byte 84, so both readers must start from byte
            ' 0.
            ReadStream.Position = 0
            If IsBinary Then
                FileType = "BINARY"
                BinaryStreamReader = New BinaryReader(ReadStream)
            Else
                FileType = "ASCII"
                StreamRead = New StreamReader(ReadStream)
            End If

            WriteStream = New FileStream(MacFileName, FileMode.Create)
            StreamWrite = New StreamWriter(WriteStream)
        Catch ex As Exception
            ' A failure can happen before any stream opened, which is why Readclose checks for
            ' Nothing.
            Readclose()
            ShowError(ex.Message & vbCrLf & "Convertion Failed.")
            Return False
        End Try
        Return True
    End Function

    Public Sub Readclose()
        If Not ReadStream Is Nothing Then ReadStream.Close()
    End Sub

    Public Sub Writeclose()
        If Not WriteStream Is Nothing Then WriteStream.Close()
    End Sub

End Class

Public Class _ReadAscii

    Public Sub ReadFile()
        Dim LineInfo As String
        Buffer = StreamRead.ReadLine()
        While Not Buffer Is Nothing
            ' Counted before parsing, so the first line is 1 and blank lines still count.
            LineNumber += 1
            LineInfo = ToSingleBlank(Buffer)
            If Not LineInfo Is Nothing Then
                ' The first word is lower-cased, so "FACET" matches too; lines such as "outer
                ' loop" and "endloop" fall through. A facet line starts a new triangle, and each
                ' vertex line after it goes to that triangle.
                Select Case Split(LineInfo, " ")(0).ToLower()
                    Case "facet"
                        AllocateVertex()
                    Case "vertex"
                        TriangleArray(NoTriangularFacet).Vertex.AssignVertexCoord(LineInfo)
                End Select
            End If
            Buffer = StreamRead.ReadLine()
        End While
        StreamRead.Close()
    End Sub

End Class

Public Class _ReadBinary

    Public Sub ReadFile()
        ' Header skipped; the count that follows is the same field Open checked.
        BinaryStreamReader.ReadBytes(80)
        Dim Count As UInteger = BinaryStreamReader.ReadUInt32()
        ' A count of 0 reads no facets.
        For I As UInteger = 1 To Count
            ' The normal is not used.
            BinaryStreamReader.ReadBytes(12)
            AllocateVertex()
            ReadPoint(TriangleArray(NoTriangularFacet).Vertex.V1)
            ReadPoint(TriangleArray(NoTriangularFacet).Vertex.V2)
            ReadPoint(TriangleArray(NoTriangularFacet).Vertex.V3)
            ' Attribute byte count
            BinaryStreamReader.ReadUInt16()
        Next
        BinaryStreamReader.Close()
    End Sub

    ''' <summary>
    ''' _Points is a class, so setting its fields fills the facet's own vertex object.
    ''' </summary>
    Private Sub ReadPoint(ByVal Point As _Points)
        Point.X = Convertion(BinaryStreamReader.ReadSingle())
        Point.Y = Convertion(BinaryStreamReader.ReadSingle())
        Point.Z = Convertion(BinaryStreamReader.ReadSingle())
    End Sub

End Class
