''' <summary>
''' Holds the status codes of the status images. Each value is the image index of its status in
''' the status image lists (OK, Question, Warning, Error), so a code can be given to ImageIndex.
''' </summary>
Public Class ListViewStatusUC

    Public Enum StatusCodes
        OK = 0
        Question = 1
        Warning = 2
        Error_Blocking = 3
    End Enum

End Class
