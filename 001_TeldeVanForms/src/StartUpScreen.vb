''' <summary>
''' Holds no code of its own; the layout comes only from the designer file.
''' </summary>
Public Class StartUpScreen

End Class
