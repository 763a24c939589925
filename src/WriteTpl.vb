Public Class _Vertex
    Public V1 As _Points = New _Points
    Public V2 As _Points = New _Points
    Public V3 As _Points = New _Points
    ''' <summary>
    ''' VertexFlag counts filled vertices: 0 fills V1 and 1 fills V2. The counter stops rising at 2,
    ''' so every later call overwrites V3.
    ''' </summary>
    Private VertexFlag As Short = 0

    Public Function AssignVertexCoord(ByVal LineInfo As String)

        ' Fields 1 to 3 become X, Y and Z, and field 0 is skipped. For example, "a 1 2 3" gives 1,
        ' 2 and 3. Doubled spaces would create empty fields and shift the values.
        Dim Info = Split(LineInfo, " ")

        If VertexFlag = 0 Then
            V1.X = Convertion(Convert.ToDouble(Info(1)))
            V1.Y = Convertion(Convert.ToDouble(Info(2)))
            V1.Z = Convertion(Convert.ToDouble(Info(3)))
            VertexFlag += 1
        ElseIf VertexFlag = 1 Then
            V2.X = Convertion(Convert.ToDouble(Info(1)))
            V2.Y = Convertion(Convert.ToDouble(Info(2)))
            V2.Z = Convertion(Convert.ToDouble(Info(3)))
            VertexFlag += 1
        Else
            V3.X = Convertion(Convert.ToDouble(Info(1)))
            V3.Y = Convertion(Convert.ToDouble(Info(2)))
            V3.Z = Convertion(Convert.ToDouble(Info(3)))
        End If

    End Function

End Class

Public Class _TriangularLoop
    Public Vertex As _Vertex = New _Vertex
End Class

Public Class _WriteMac

    ''' <summary>
    ''' The emitted macro stops unless the current element is a zone, then creates a TransferType
    ''' element under it.
    ''' </summary>
    Public Sub WriteHeader()
        Write("!ZoneRef = !!ce")
        Write("if(!ZoneRef.type NEQ 'ZONE')then")
        Write("    !!alert.message('Please navigate to Zone Level and Proceed...')")
        Write("    Return ")
        Write("EndIf ")
        Write("!ZoneRef = !!ce")
        Write("New " & TransferType)

    End Sub

    Sub Write(ByVal LineOutput As String)
        StreamWrite.WriteLine(LineOutput)
    End Sub

    Function WritePogoInfo() As Boolean

        WriteHeader()

        WriteUnits()

        ' Each triangle becomes one POGO with three points. Because a POHE opens at I = 0, 100,
        ' 200 and so on, each polyhedron holds at most 100 triangles.
        For I As Integer = 0 To TriangleArray.GetUpperBound(0)

            If I Mod 100 = 0 Then NewPolyHedron()


            Write("NEW POGO")
            Write("NEW POINT POS " + Position(TriangleArray(I).Vertex.V1))
            Write("NEW POINT POS " + Position(TriangleArray(I).Vertex.V2))
            Write("NEW POINT POS " + Position(TriangleArray(I).Vertex.V3))

        Next

        ' Both streams are closed here, so this method can write only once per opened stream.
        StreamWrite.Close()
        WriteStream.Close()

    End Function

    Public Sub NewPolyHedron()
        Write("NEW POHE")
    End Sub

    Function Position(ByVal pos As _Points) As String
        ' The doubles are concatenated with the current culture's number format.
        Return "E " & pos.X & " N " & pos.Y & " U " & pos.Z & " wrt /*"
    End Function

    Sub WriteUnits()
        ' The macro stores the current units in !PdmsPreUnits before switching distance units to
        ' UnitDesc.
        Write("var !PdmsPreUnits units")
        Write(UnitDesc & "  DISTANCE")
    End Sub

End Class
