' Nothing calls a member of _Install; General holds one.
Public Class _Install
End Class
