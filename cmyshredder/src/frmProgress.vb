''' <summary>
''' The splash that ModGeneral.Main shows while the program starts.
''' </summary>
Public Class frmProgress

End Class
