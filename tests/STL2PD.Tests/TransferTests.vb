Imports System.Globalization
Imports System.Threading

''' <summary>
''' Drives the main form end to end. Each test gets its own temporary folder and a shown _STL2PD
''' form. Transfer fills the two file boxes and clicks Apply, while Shown closes every message box
''' and returns the texts. Tests then compare the macro file line by line: six fixed header lines,
''' then the element type, units, polyhedron lines and point lines.
''' </summary>
Public Class TransferTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "stl2pd-" & Guid.NewGuid().ToString())
    Private ReadOnly Stl As String = Path.Combine(Folder, "part.stl")
    Private ReadOnly Form As New _STL2PD

    Public Sub New()
        ' As main does
        Thread.CurrentThread.CurrentCulture = New CultureInfo("")
        Directory.CreateDirectory(Folder)
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Directory.Delete(Folder, True)
    End Sub

    Private Function Transfer(ByVal StlFile As String, ByVal MacFile As String) As List(Of String)
        Form.txtStlFile.Text = StlFile
        Form.txtMacFile.Text = MacFile
        ' The form is passed as UnderTest, so the timer closes only the message boxes.
        Return Shown(AddressOf Form.btnApply.PerformClick, Form)
    End Function

    ''' <summary>
    ''' Expected first six lines of every macro.
    ''' </summary>
    Private Shared ReadOnly Header() As String = {"!ZoneRef = !!ce", "if(!ZoneRef.type NEQ 'ZONE')then",
        "    !!alert.message('Please navigate to Zone Level and Proceed...')", "    Return ", "EndIf ", "!ZoneRef = !!ce"}

    Private Const Facet As String = "solid part" & vbLf & "  facet normal 0 0 1" & vbLf & "    outer loop" & vbLf &
        "      vertex 0 0 0" & vbLf & "      vertex   1.5  0   0" & vbLf & "      vertex 0 2 0.25" & vbLf &
        "    endloop" & vbLf & "  endfacet" & vbLf & "endsolid part" & vbLf

    <Fact>
    Public Sub AsciiFileBecomesEquipmentInMillimetres()
        File.WriteAllText(Stl, Facet)

        Assert.Equal({"Transfered Successfully"}, Transfer(Stl, Path.Combine(Folder, "part.mac")))

        Assert.Equal(Header.Concat({"New EQUIP", "var !PdmsPreUnits units", "MM  DISTANCE", "NEW POHE", "NEW POGO",
            "NEW POINT POS E 0 N 0 U 0 wrt /*", "NEW POINT POS E 1.5 N 0 U 0 wrt /*", "NEW POINT POS E 0 N 2 U 0.25 wrt /*"}),
            File.ReadAllLines(Path.Combine(Folder, "part.mac")))
    End Sub

    <Fact>
    Public Sub BinaryFileBecomesStructureInInchesScaled()
        Using Writer As New BinaryWriter(File.Create(Stl))
            ' Binary layout: 80 zero bytes and a count of 101. Each facet has normal (0,0,1),
            ' vertices (I,0,0), (0,0.5,0) and (0,0,0.25), and a zero attribute. That makes 5134
            ' bytes, which passes the binary check.
            Writer.Write(New Byte(79) {})
            Writer.Write(101UI)
            For I As Integer = 1 To 101
                For Each Value As Single In {0, 0, 1, I, 0, 0, 0, 0.5, 0, 0, 0, 0.25}
                    Writer.Write(Value)
                Next
                Writer.Write(0US)
            Next
        End Using
        Form.rbtnStruc.Checked = True
        Form.cmbUnits.SelectedIndex = 1
        ' With inches and scale 2, facet 1 gives 1 → 50.8, 0.5 → 25.4 and 0.25 → 12.7, all
        ' ×2×25.4. Facet 101 gives 101 → 5130.8.
        Form.txtScale.Text = "2"

        ' Given without an extension, the output still appears as part.mac.
        Assert.Equal({"Transfered Successfully"}, Transfer(Stl, Path.Combine(Folder, "part")))

        Dim Lines() As String = File.ReadAllLines(Path.Combine(Folder, "part.mac"))
        Assert.Equal({"New STRUCT", "var !PdmsPreUnits units", "IN  DISTANCE", "NEW POHE", "NEW POGO",
            "NEW POINT POS E 50.8 N 0 U 0 wrt /*", "NEW POINT POS E 0 N 25.4 U 0 wrt /*", "NEW POINT POS E 0 N 0 U 12.7 wrt /*"},
            Lines.Skip(6).Take(8))
        ' Facet 101 opens the second polyhedron.
        Assert.Equal({"NEW POHE", "NEW POGO", "NEW POINT POS E 5130.8 N 0 U 0 wrt /*"}, Lines.Skip(10 + 100 * 4).Take(3))
        ' 10 + 404 + 1 = 415 lines, so the file ends three lines after the second NEW POHE at
        ' index 410.
        Assert.Equal(10 + 101 * 4 + 1, Lines.Length)
    End Sub

    <Theory>
    <InlineData("", "part.mac", "1", "STL file name  not specified.")>
    <InlineData("part.stl", "", "1", "Output file name not specified.")>
    <InlineData("part.stl", "part.mac", "one", "Enter valid scale factor")>
    <InlineData("part.stl", "part.mac", "0", "Scale value should be greater than 0")>
    <InlineData("none.stl", "part.mac", "1", "none.stl")>
    Public Sub RefusedTransferSaysWhyAndWritesNoMacro(ByVal StlName As String, ByVal MacName As String, ByVal Scale As String, ByVal Message As String)
        ' A valid STL exists in every case, so only the named field can cause the refusal.
        File.WriteAllText(Stl, Facet)
        Form.txtScale.Text = Scale

        Dim Texts As List(Of String) = Transfer(If(StlName = "", "", Path.Combine(Folder, StlName)), If(MacName = "", "", Path.Combine(Folder, MacName)))

        Assert.Contains(Message, Assert.Single(Texts))
        ' No refused case may leave a .mac file behind.
        Assert.Empty(Directory.GetFiles(Folder, "*.mac"))
    End Sub

    <Fact>
    Public Sub BadVertexLineIsReportedAndTheNextTransferWorks()
        File.WriteAllText(Stl, Facet.Replace("vertex 0 2 0.25", "vertex 0 two 0.25"))
        Dim Mac As String = Path.Combine(Folder, "part.mac")

        ' The message has three parts: the file line number, the raw line and "Convertion
        ' Failed.".
        Assert.Equal({"Error in line 6" & vbCrLf & "      vertex 0 two 0.25" & vbCrLf & "Convertion Failed."}, Transfer(Stl, Mac))

        File.WriteAllText(Stl, Facet)
        ' A clean transfer after the failed one proves the failure left nothing blocking the
        ' files.
        Assert.Equal({"Transfered Successfully"}, Transfer(Stl, Mac))
        Assert.Equal("NEW POINT POS E 0 N 2 U 0.25 wrt /*", File.ReadAllLines(Mac).Last())
    End Sub

End Class
