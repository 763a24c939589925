' Nothing calls a member of _MainForm; the main window is _STL2PD, held in General.STL2PD.
Public Class _MainForm
End Class
