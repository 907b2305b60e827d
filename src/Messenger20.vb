''' <summary>
''' The check-out screen's messenger for the mail and SMS report. CheckOut only creates it.
''' </summary>
Public Class Messenger20
End Class
