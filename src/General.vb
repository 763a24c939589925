' Holds the program's shared state for turning triangle facet data into plant-design output, plus
' helpers for unit conversion, messages, licensing and startup. main sets the invariant culture,
' splits the command line and loads product.ini into the product fields. It then either only
' checks the license, when the first argument is "productkey", or shows the splash dialog.
' TriangleArray grows one facet at a time through AllocateVertex. Convertion needs Units and
' ScaleFactor set before it is called.
Imports System.Windows
Imports System.io
Imports System.Globalization
Imports System.threading.thread

Module General

    ''' <summary>
    ''' This is the program's folder, so product.ini is found whatever the working directory.
    ''' </summary>
    Public App As String = System.Windows.Forms.Application.StartupPath
    Public arguments() As String
    'Global Data Structure
    Public StlFileName As String
    Public MacFileName As String
    Public TransferType As String
    Public UnitDesc As String
    Public ScaleFactor As Double
    Public Units As Double
    ''' <summary>
    ''' Starts at -1 so the first AllocateVertex call fills index 0; it always holds the last used
    ''' index, so the facet count is NoTriangularFacet + 1.
    ''' </summary>
    Public NoTriangularFacet As Integer = -1
    Public FileType As String = "BINARY"
    Public Product As String = "SOFTWARE\STL2PDMS"
    Public ProductName As String = "STL2PDMS"
    Public pcode As Long = 1152


    Public ReadStream As FileStream
    Public StreamRead As StreamReader
    Public BinaryStreamReader As BinaryReader

    Public TriangleArray(0) As _TriangularLoop
    Public WriteStream As FileStream
    Public StreamWrite As StreamWriter

    Public Files As _File = New _File
    Public STL2PD As _STL2PD = New _STL2PD

    Public ProductDesc As String

    ' Licensing Server
    Public ProductType As String
    Public ProductVer As String
    Public ProductVendor As String
    Public ReadMe As String
    Public SerialNo As String
    Public LineNumber As Integer
    Public Buffer As String ' to hold every line of the file
    Public details() As String
    Public LicenseServer As String = Environ("SSTLM")

    Public Install As _Install = New _Install
    Public License As _License = New _License
    Public MainForm As _MainForm = New _MainForm
    Public Splash As _Splash = New _Splash

    Public Sub AllocateVertex()
        ' Grows the array by exactly one slot and fills it with a new facet, so every index up to
        ' NoTriangularFacet holds an object.
        NoTriangularFacet += 1
        Redim Preserve TriangleArray(NoTriangularFacet)
        TriangleArray(NoTriangularFacet) = New _TriangularLoop
    End Sub

    'Reformat a string to contain only one blank space between words
    Function ToSingleBlank(ByVal Str As String) As String
        ' TempStr starts as Nothing, and & treats it as empty; a string that is empty after
        ' trimming skips the loop and returns Nothing.
        Dim char_in_word As Char, Position As Integer, TempStr As String
        Str = Str.Trim()
        For Position = 0 To Str.Length - 1
            char_in_word = Str.SubString(Position, 1)
            If char_in_word = " " Then
                TempStr = TempStr & char_in_word

                ' Str is trimmed, so a blank run is always followed by a non-blank character and
                ' this loop stays in range. For "a   b", the blank at 1 is appended once, Position
                ' moves to 4, and "b" is appended, giving "a b".
                While char_in_word = " "
                    Position += 1 : char_in_word = Str.SubString(Position, 1)
                End While
            End If
            ' After a blank run, Position points at the next non-blank character, which is
            ' appended here.
            TempStr = TempStr & char_in_word
        Next
        Return TempStr
    End Function

    'Convert measurement from file unit to plant design unit
    Function Convertion(ByVal val As String) As Double
        Dim ret As Double
        ' File value times Units, then times ScaleFactor, rounded to 3 decimals. For "2.5" with
        ' Units 1000 and ScaleFactor 1 the result is 2500. CDbl parses with the invariant culture
        ' set in main.
        ret = CDbl(val) * Units
        ret *= ScaleFactor
        Return Math.Round(ret, 3)
    End Function

    '	Start licensing
    Public Function start_license() As Boolean
        Dim mesg As String

        mesg = License.CheckLicense(Product, pcode)
		
        ' On an error reply the function leaves without a Return, so it yields the Boolean
        ' default, False.
        If mesg.IndexOf("Error") <> -1 Then
            MsgBox(mesg.Replace("Error,", ""), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, ProductDesc)
            Exit Function
        Else
            If License.DecodeRetVal(mesg) = True Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    '	Stop licensing
    Public Function stop_license() As Object
        License.ReleaseLicense(Product)
    End Function

    '	Terminate application
    Public Function terminate_application()
        ' Releases the license before End stops the process.
        stop_license()

        End
    End Function

    '	Show Information Message
    Public Sub ShowMessage(ByVal msg As String)
        MessageBox.Show(msg, ProductDesc, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
    End Sub

    '	Show warning message
    Public Sub ShowWarning(ByVal msg As String, ByVal ref As String)
        MessageBox.Show(ref + " " + msg, ProductDesc, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
    End Sub

    '	Show Error Message
    Public Sub ShowError(ByVal msg As String)
        MessageBox.Show(msg, ProductDesc, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
    End Sub

    'Read product description
    Public Function ReadProductIni()

        Dim Template() As String, ln As Integer
        ln = 0
        FileOpen(1, App + "\product.ini", OpenMode.Input)

        While Not EOF(1)
            ReDim Preserve Template(ln)
            Template(ln) = LineInput(1)
            ln += 1
        End While

        ProductDesc = Template(1).Substring(7)
        ProductType = Template(2).Substring(15)
        ProductVer = Template(3).Substring(10)
        ProductVendor = "(for " & Template(4).Substring(9) & " )"
        ReadMe = Template(5).Substring(9)
        SerialNo = Template(6).Substring(9)
        FileClose(1)
    End Function

    Public Function GetCommandLineArgs() As String()
        Dim cmd As String
        Dim arguments() As String
        Dim separators As String
        separators = " "
        cmd = Microsoft.VisualBasic.Command()
        ' With no arguments, Command() is empty and Split still returns one empty element, so
        ' arguments(0) can be read safely in main.
        arguments = cmd.Split(separators.ToCharArray())
        Return arguments
    End Function
    ' Start Program
    <STAThread()> _
    Public Sub main()
        ' The invariant culture makes CDbl and number formatting use "." as the decimal point
        ' whatever the machine settings.
        CurrentThread.CurrentCulture = New CultureInfo("")
        Try

            arguments = GetCommandLineArgs()

            Dim mesg As String
            ReadProductIni()

            ' Key-check mode: the license is queried, any error is shown, and the program ends
            ' without showing the splash dialog.
            If arguments(0).ToLower = "productkey" Then
                mesg = License.CheckLicense(Product, pcode)
                If mesg.IndexOf("Error") <> -1 Then
                    MsgBox(mesg.Replace("Error, ", ""), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, ProductDesc)
                    Exit Sub
                Else
                    Exit Sub
                End If
            End If

            Splash.ShowDialog()
        Catch ex As Exception
            ' Any exception during startup, including a missing or short product.ini, is reported
            ' in an error box.
            ShowError(ex.Message)
        End Try
    End Sub

End Module
