''' <summary>
''' Declares a public class with no fields, methods or behavior.
''' </summary>
Public Class CMST_Test_Points



End Class
