''' <summary>
''' Borderless, centred splash window that shows the product details read from product.ini. Once it
''' is on screen, it runs the licence check. If the check passes, it hides itself, shows the main
''' window modally and closes when that window closes. Otherwise it ends the application.
''' </summary>
Public Class _Splash
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblProduct As Label = New Label

    Public Sub New()
        MyBase.New()
        lblProduct.Dock = DockStyle.Fill
        lblProduct.BorderStyle = BorderStyle.Fixed3D
        lblProduct.TextAlign = ContentAlignment.MiddleCenter
        lblProduct.Font = New Font("Arial", 9.75!, FontStyle.Bold)
        Controls.Add(lblProduct)
        ClientSize = New Size(329, 160)
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
    End Sub

    Private Sub Splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' product.ini is read in main, after this form was created.
        lblProduct.Text = ProductDesc & vbCrLf & ProductType & vbCrLf & "Version " & ProductVer & vbCrLf & ProductVendor & vbCrLf & vbCrLf & "Serial No. " & SerialNo
    End Sub

    Private Sub Splash_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Lets the splash paint before start_license blocks on the server request.
        Application.DoEvents()
        If start_license() Then
            Hide()
            ' ShowDialog returns only when the main window closes, so Close runs after it.
            General.STL2PD.ShowDialog()
            Close()
        Else
            terminate_application()
        End If
    End Sub

End Class
