Partial Public Class Form1
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Unlike the Friend fields above, these Private fields are reachable only from this class, and
    ''' assigning a new object to a WithEvents field unhooks the handlers from the old object and
    ''' hooks them to the new one.
    ''' </summary>
    Private WithEvents ServiceWindow As MetroFramework.Forms.MetroTaskWindow
    Private WithEvents ServiceRestartControl As ServiceRestart
End Class
