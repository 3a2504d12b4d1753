''' <summary>
''' Asks what to do with the board outline layers found while identifying layers; the answer is
''' returned through DialogResult: Ignore keeps the outline as it is, Yes replaces its data with a
''' contour the size of the frame, and No makes a new outline layer the size of the frame.
''' </summary>
Public Class BoardOutlineLayerFound

#Region "Class Level Variables"
    Private m_BoardOutlineLayerNumbers As New Collection(Of String)
#End Region

#Region "Constructors and Destructors"
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The numbers of the board outline layers; the first is the one the answer acts on.
    ''' </summary>
    Public Property BoardOutlineLayerNumbers() As Collection(Of String)
        Get
            Return m_BoardOutlineLayerNumbers
        End Get
        Set(ByVal value As Collection(Of String))
            m_BoardOutlineLayerNumbers = value
        End Set
    End Property
#End Region

#Region "Form Methods"
    ''' <summary>
    ''' The layer numbers are read here, so BoardOutlineLayerNumbers must be set before the form
    ''' is shown.
    ''' </summary>
    Private Sub BoardOutlineLayerFound_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.lblMessage.Text = "Board outline layers found: " & String.Join(", ", m_BoardOutlineLayerNumbers) & "." + ControlChars.NewLine + _
                             "Only these layers are shown." + ControlChars.NewLine + ControlChars.NewLine + _
                             "Does layer " & m_BoardOutlineLayerNumbers(0) & " hold the outline of your PCB, and does the outline fit the data of the board?"
    End Sub
#End Region

End Class
