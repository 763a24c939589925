' Reads an STL file and writes a .mac output. The Apply handler validates the form into shared
' General fields, resets the read state, opens the files, runs a binary or ASCII reader chosen by
' General.FileType, then runs the macro writer. Data passes through General rather than
' parameters, so IsValidate and Initialize must run first. Each stage advances the progress bar by
' one, and every exit resets it to 1.
Option Explicit On 
Imports System.IO
Imports System.Security.Principal

Public Class _STL2PD
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Private Functions"
    ''' <summary>
    ''' Each stage stops the chain on failure. A read failure closes both the read and write files,
    ''' while a write failure closes only the write file.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        If Not IsValidate() Then
            ProgressBar.Value = 1
            Exit Sub
        End If
        Initialize()
        If Not CheckASCIIorBINARY() Then
            ProgressBar.Value = 1
            Exit Sub
        End If
        If Not ReadSTLfile() Then
            General.Files.Readclose()
            General.Files.Writeclose()
            ProgressBar.Value = 1
        Else
            If Not WriteToMACfile() Then
                General.Files.Writeclose()
                ProgressBar.Value = 1
            Else
                General.ShowMessage("Transfered Successfully")
                ProgressBar.Value = 1
            End If
        End If

    End Sub
    Private Sub btnStl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStl.Click

        ' Clearing the output box lets txtMacFile_MouseUp refill it from the newly chosen STL
        ' name.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtStlFile.Text = OpenFileDialog1.FileName
            txtMacFile.Text = ""
        End If

    End Sub
    Private Sub btnMac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMac.Click

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            txtMacFile.Text = SaveFileDialog1.FileName
        End If

    End Sub
    ''' <summary>
    ''' Only reports whether General.Files.Open succeeds; ReadSTLfile then branches on
    ''' General.FileType.
    ''' </summary>
    Private Function CheckASCIIorBINARY() As Boolean
        If Not General.Files.Open Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Any reader exception becomes False. For ASCII input the message shows General.LineNumber and
    ''' General.Buffer as they stand at the failure; Initialize zeroed both before the run.
    ''' </summary>
    Private Function ReadSTLfile() As Boolean
        Try
            If General.FileType = "BINARY" Then
                Dim binFile As New _ReadBinary
                binFile.ReadFile()
            Else
                Dim ascFile As New _ReadAscii
                ascFile.ReadFile()
            End If
            ProgressBar.PerformStep()
        Catch ex As Exception
            If (General.FileType = "BINARY") Then
                General.ShowError("Unable to Read the Binary STL File. Convertion Failed.")
            Else
                General.ShowError("Error in line " & General.LineNumber & vbCrLf & General.Buffer & vbCrLf & "Convertion Failed.")
            End If
            Return False
        End Try
        Return True
    End Function
    Private Function WriteToMACfile()
        Try
            Dim WrtMacFile As New _WriteMac
            WrtMacFile.WritePogoInfo()
            ProgressBar.PerformStep()
        Catch ex As Exception
            General.ShowError("Unable to Write to the Macro File. Convertion Failed.")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Leaves the progress bar at 2, from a value of 1 plus one step of 1. The output name is
    ''' lowercased and gets ".mac" when missing, so "Out" becomes "out.mac" and "Part.MAC" becomes
    ''' "part.mac".
    ''' </summary>
    Public Function IsValidate() As Boolean
        ProgressBar.Value = 1
        ProgressBar.Step = 1
        ProgressBar.PerformStep()
        If txtStlFile.Text = "" Then
            General.ShowMessage("STL file name  not specified.")
            Return False
        End If
        If txtMacFile.Text = "" Then
            General.ShowMessage("Output file name not specified.")
            Return False
        End If
        General.StlFileName = txtStlFile.Text
        General.MacFileName = txtMacFile.Text.ToLower()
        If Not General.MacFileName.EndsWith(".mac") Then
            General.MacFileName += ".mac"
        End If

        Try
            General.ScaleFactor = Convert.ToDouble(txtScale.Text)
        Catch
            General.ShowMessage("Enter valid scale factor")
            Return False
        End Try
        If General.ScaleFactor <= 0 Then
            General.ShowError("Scale value should be greater than 0")
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Changing the index to 0 applies the millimetre defaults through
    ''' cmbUnits_SelectedIndexChanged.
    ''' </summary>
    Private Sub STL2PD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbUnits.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Index 0 gives factor 1.0 and "MM"; any other index gives 25.4, the millimetres in an inch,
    ''' and "IN".
    ''' </summary>
    Private Sub cmbUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUnits.SelectedIndexChanged
        If cmbUnits.SelectedIndex = 0 Then
            General.Units = 1.0
            General.UnitDesc = "MM"
        Else
            General.Units = 25.4
            General.UnitDesc = "IN"
        End If
    End Sub
    ''' <summary>
    ''' ReDim to -1 leaves an empty triangle array, and the facet count restarts at -1.
    ''' </summary>
    Public Sub Initialize()
        General.LineNumber = 0
        General.Buffer = ""
        ReDim General.TriangleArray(-1)
        General.NoTriangularFacet = -1
        SelectTransfer()
    End Sub
    Public Sub SelectTransfer()
        If rbtnEquip.Checked Then
            General.TransferType = "EQUIP"
        Else
            General.TransferType = "STRUCT"
        End If
    End Sub
    ''' <summary>
    ''' It fills the output name only while the box is empty, e.g. "Part.STL" gives "part.mac".
    ''' </summary>
    Private Sub txtMacFile_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtMacFile.MouseUp
        If txtMacFile.Text = "" Then
            ' Without ".stl" in the path, the lowercased path is copied unchanged, and IsValidate
            ' later appends ".mac".
            txtMacFile.Text = Replace(txtStlFile.Text.ToLower(), ".stl", ".mac")
        End If
    End Sub
    ''' <summary>
    ''' Stops the license before the form closes.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        General.stop_license()
        Close()
    End Sub
#End Region

End Class
