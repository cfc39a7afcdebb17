''' <summary>
''' Raised by UActivityUI once a picked word list file has been loaded.
''' </summary>
Public Class LoadActivityWordListEventArgs : Inherits EventArgs
End Class
