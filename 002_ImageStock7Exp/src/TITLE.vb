''' <summary>
''' The title screen MAIN shows while the program starts; Timer1 of MAIN closes it after 窓1 opens.
''' </summary>
Public Class TITLE

End Class
