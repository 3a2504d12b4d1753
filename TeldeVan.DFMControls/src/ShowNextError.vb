' Holds a collection of error-marker lines and error and warning tallies for a host form, and
' writes a chosen range of those markers to a text file under TempDirectory. Two events let code
' that owns this control react: one carries an interface and rule pair, the other a property name
' and value, and each is raised by a public method of the same name. CreateErrorMarkerFile uses
' the fields strNext, astrNextParts and intLoop as scratch state, so they keep the last marker's
' values after a call. TempDirectory must be set before a marker file is written, or the path
' becomes relative to the working folder.
Option Strict On

Imports System.IO
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Public Class ShowNextError
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Class-level working variables for the marker-writing loop; they are not reset between calls.
    ''' </summary>
    Dim strNext As String = ""
    Dim astrNextParts() As String
    Dim intLoop As Integer = 0

#Region "Declarations"

    ''' <summary>
    ''' Inheriting CancelEventArgs gives handlers a writable Cancel flag next to the two read-only
    ''' strings.
    ''' </summary>
    Public Class WaitFor_DFMResults_EventArgs : Inherits CancelEventArgs
        Private m_EnableInterface As String
        Private m_DFMRule As String

        Public Sub New(ByVal EnableInterface As String, ByVal DFMRule As String)
            m_EnableInterface = EnableInterface
            m_DFMRule = DFMRule
        End Sub

        Public ReadOnly Property EnableInterface() As String
            Get
                Return m_EnableInterface
            End Get
        End Property

        Public ReadOnly Property DFMRule() As String
            Get
                Return m_DFMRule
            End Get
        End Property
    End Class

    Public Delegate Sub WaitFor_DFMResults_EventHandler(ByVal sender As Object, ByVal e As ShowNextError.WaitFor_DFMResults_EventArgs)

    Public Event WaitFor_DFMResults_Event As WaitFor_DFMResults_EventHandler

    ''' <summary>
    ''' With no handler attached, RaiseEvent does nothing and the method returns at once.
    ''' </summary>
    Public Sub WaitFor_DFMResults(ByVal EnableInterface As String, ByVal DFMRule As String)
        Dim e As New ShowNextError.WaitFor_DFMResults_EventArgs(EnableInterface, DFMRule)
        RaiseEvent WaitFor_DFMResults_Event(Me, e)
    End Sub

    ''' <summary>
    ''' Unlike the wait event, these arguments carry no Cancel flag; both values are fixed once
    ''' built.
    ''' </summary>
    Public Class SetMainFormProperty_EventArgs
        Private m_PropertyToSet As String
        Private m_PropertyValue As String
        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub
        Public ReadOnly Property PropertyToSet() As String
            Get
                Return m_PropertyToSet
            End Get
        End Property
        Public ReadOnly Property PropertyValue() As String
            Get
                Return m_PropertyValue
            End Get
        End Property

    End Class

    Public Delegate Sub SetMainFormProperty_EventHandler(ByVal sender As Object, ByVal e As ShowNextError.SetMainFormProperty_EventArgs)

    Public Event SetMainFormProperty_Event As SetMainFormProperty_EventHandler

    ''' <summary>
    ''' Handlers run in order on the calling thread before this method returns.
    ''' </summary>
    Public Sub SetMainFormProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New ShowNextError.SetMainFormProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetMainFormProperty_Event(Me, e)
    End Sub


    ''' <summary>
    ''' Writes the markers from intStartIndex to intEndIndex, both inclusive and zero-based, to
    ''' TempDirectory\strMarkerFileName. Returns "OK" on success, or shows a message box and
    ''' returns "Error".
    ''' </summary>
    Friend Function CreateErrorMarkerFile(ByVal cstrErrorMarkers As Collection(Of String), _
                                          ByVal intStartIndex As Integer, _
                                          ByVal intEndIndex As Integer, _
                                          ByVal strMarkerFileName As String) As String
        Try
            ' The folder and file name are joined with a separator, since TempDirectory ends in
            ' none. An existing file is overwritten.
            Dim srErrorMarkers As New System.IO.StreamWriter(TempDirectory & "\" & strMarkerFileName)
            ' The header counts the whole collection, not the range written. For example, with 10
            ' markers and indexes 2 to 4, the header starts "10 Error Markers" and three marker
            ' lines follow.
            srErrorMarkers.WriteLine(cstrErrorMarkers.Count & " Error Markers created on " & Now().ToShortDateString & ", " & Now.ToShortTimeString)
            ' If intEndIndex is below intStartIndex the loop body never runs and only the header
            ' is written. An index at or past Count throws, and the catch below returns "Error".
            For intLoop = intStartIndex To intEndIndex
                strNext = cstrErrorMarkers.Item(intLoop)
                ' Each marker is a "|"-separated line whose third field is its type. A marker
                ' with fewer than three fields throws, and the catch below handles it.
                astrNextParts = strNext.Split("|"c)
                ' A type other than Position or Arrow matches no case, so the marker line is
                ' written exactly as stored, first field included.
                Select Case astrNextParts(2).Trim
                    ' The first field is dropped and the rest are trimmed. For example, "7| A|
                    ' Position| 10| 20" is written as "A, Position, 10, 20".
                    Case "Position"

                        ' Fields past the fifth are dropped, so a Position marker with extra
                        ' fields still yields four values.
                        strNext = (astrNextParts(1).Trim & ", " & astrNextParts(2).Trim & ", " & astrNextParts(3).Trim & ", " & astrNextParts(4).Trim)
                    ' Arrow needs at least seven fields. For example, "3| B| Arrow| 1| 2| 3| 4" is
                    ' written as "B, Arrow, 1, 2, 3, 4"; a shorter line throws.
                    Case "Arrow"

                        strNext = (astrNextParts(1).Trim & ", " & astrNextParts(2).Trim & ", " & astrNextParts(3).Trim & ", " & astrNextParts(4).Trim & ", " & astrNextParts(5).Trim & ", " & astrNextParts(6).Trim)
                End Select
                srErrorMarkers.WriteLine(strNext)
            Next
            srErrorMarkers.Close()
            Return "OK"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Occurred While Writing Error Markers", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "Error"
        End Try
    End Function

    Friend astrLabelDetails() As String

#End Region


#Region "Properties"

    Private m_AlreadyBeenActivated As Boolean = False
    Friend Property AlreadyBeenActivated() As Boolean
        Get
            Return m_AlreadyBeenActivated
        End Get
        Set(ByVal value As Boolean)
            m_AlreadyBeenActivated = True
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty collection, so reading it before anything is assigned returns zero items
    ''' rather than Nothing. The setter replaces the reference.
    ''' </summary>
    Private m_cstrErrorMarkers As New Collection(Of String)
    Public Property ErrorMarkersCollection() As Collection(Of String)
        Get
            Return m_cstrErrorMarkers
        End Get
        Set(ByVal value As Collection(Of String))
            m_cstrErrorMarkers = value
        End Set
    End Property

#Region "ErrorCount Variables"
    ''' <summary>
    ''' Plain stored tallies. Nothing in this class totals the cost-level counts or checks them
    ''' against ErrorCount.
    ''' </summary>
    Private m_ErrorCount As Integer = 0
    Public Property ErrorCount() As Integer
        Get
            Return m_ErrorCount
        End Get
        Set(ByVal value As Integer)
            m_ErrorCount = value
        End Set
    End Property

    Private m_ErrorCount_LowestCost As Integer = 0
    Public Property ErrorCount_LowestCost() As Integer
        Get
            Return m_ErrorCount_LowestCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorCount_LowestCost = value
        End Set
    End Property

    Private m_ErrorCount_MediumCost As Integer = 0
    Public Property ErrorCount_MediumCost() As Integer
        Get
            Return m_ErrorCount_MediumCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorCount_MediumCost = value
        End Set
    End Property

    Private m_ErrorCount_HighestCost As Integer = 0
    Public Property ErrorCount_HighestCost() As Integer
        Get
            Return m_ErrorCount_HighestCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorCount_HighestCost = value
        End Set
    End Property

    ''' <summary>
    ''' The requirement values are Doubles, while the counts above are Integers.
    ''' </summary>
    Private m_Requirement_LowestCost As Double = 0
    Public Property Requirement_LowestCost() As Double
        Get
            Return m_Requirement_LowestCost
        End Get
        Set(ByVal value As Double)
            m_Requirement_LowestCost = value
        End Set
    End Property


    Private m_Requirement_MediumCost As Double = 0
    Public Property Requirement_MediumCost() As Double
        Get
            Return m_Requirement_MediumCost
        End Get
        Set(ByVal value As Double)
            m_Requirement_MediumCost = value
        End Set
    End Property


    Private m_Requirement_HighestCost As Double = 0
    Public Property Requirement_HighestCost() As Double
        Get
            Return m_Requirement_HighestCost
        End Get
        Set(ByVal value As Double)
            m_Requirement_HighestCost = value
        End Set
    End Property

#End Region

#Region "WarningCount Variables"
    ''' <summary>
    ''' Warning tallies mirror the error tallies, but there are no matching warning requirement
    ''' values.
    ''' </summary>
    Private m_WarningCount As Integer = 0
    Public Property WarningCount() As Integer
        Get
            Return m_WarningCount
        End Get
        Set(ByVal value As Integer)
            m_WarningCount = value
        End Set
    End Property


    Private m_WarningCount_LowestCost As Integer = 0
    Public Property WarningCount_LowestCost() As Integer
        Get
            Return m_WarningCount_LowestCost
        End Get
        Set(ByVal value As Integer)
            m_WarningCount_LowestCost = value
        End Set
    End Property


    Private m_WarningCount_MediumCost As Integer = 0
    Public Property WarningCount_MediumCost() As Integer
        Get
            Return m_WarningCount_MediumCost
        End Get
        Set(ByVal value As Integer)
            m_WarningCount_MediumCost = value
        End Set
    End Property

    Private m_WarningCount_HighestCost As Integer = 0
    Public Property WarningCount_HighestCost() As Integer
        Get
            Return m_WarningCount_HighestCost
        End Get
        Set(ByVal value As Integer)
            m_WarningCount_HighestCost = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Used as a folder with no trailing separator, since CreateErrorMarkerFile adds "\" itself. A
    ''' value ending in "\" gives a doubled separator.
    ''' </summary>
    Private m_TempDirectory As String = ""
    Public Property TempDirectory() As String
        Get
            Return m_TempDirectory
        End Get
        Set(ByVal value As String)
            m_TempDirectory = value
        End Set
    End Property


    ''' <summary>
    ''' Nothing in this class reads SelectedCostType; it starts as Nothing, not an empty string.
    ''' </summary>
    Private m_SelectedCostType As String
    Public Property SelectedCostType() As String
        Get
            Return m_SelectedCostType
        End Get
        Set(ByVal value As String)
            m_SelectedCostType = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Empty here and Overridable, so a derived class decides what the label text does.
    ''' </summary>
    Friend Overridable Sub UpdateLabels(ByVal strLabelDetails As String)

    End Sub

End Class
