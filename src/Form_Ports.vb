''' <summary>
''' Holds the list box that the main form fills with found ports.
''' </summary>
Public Class Form_Ports

End Class
