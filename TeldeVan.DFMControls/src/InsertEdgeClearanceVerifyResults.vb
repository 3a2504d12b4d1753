' Shows a review dialog that steps through a queue of layer numbers one at a time. For each layer,
' the user either accepts the inserted edge clearance or restores the original data. The form
' never changes layers itself: every request goes out through
' SetMinimumEdgeClearanceProperty_Event as a name/value string pair, and a subscriber must
' interpret it. The caller must fill OriginalLayerNumbers and set TempLayerNumber before the form
' loads, because Load reads the first entry and the OK handler advances both values together.
' Closing the form raises one last request.
Imports System.Collections.ObjectModel

Public Class InsertEdgeClearanceVerifyResults

#Region " Event Declarations "

    Public Delegate Sub SetMinimumEdgeClearanceProperty_EventHandler(ByVal sender As Object, ByVal e As SetMinimumEdgeClearanceProperty_EventArgs)

    Public Event SetMinimumEdgeClearanceProperty_Event As SetMinimumEdgeClearanceProperty_EventHandler

    ''' <summary>
    ''' Carries the request as two plain strings: a property name such as "UserChoosesTo" or
    ''' "SetLayerVisibility", and a value whose format depends on that name.
    ''' </summary>
    Public Class SetMinimumEdgeClearanceProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs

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

#End Region

    Private strWarningMessage As String = ""
    ''' <summary>
    ''' Holds the choice sent when OK is pressed. Load sets it to AcceptCurrent, and it is not reset
    ''' between layers, so the previous choice carries over to the next layer unless the user
    ''' changes it.
    ''' </summary>
    Private strUserChoosesTo As String = ""

    Private m_OriginalLayerNumbers As Collection(Of String)
    Private m_OriginalLayerNumber As String = ""
    ''' <summary>
    ''' Must be a numeric string. The OK handler converts it with CType to Integer and increments it
    ''' for each layer, so a non-numeric value throws there.
    ''' </summary>
    Private m_TempLayerNumber As String = ""
    Private m_MinimumEdgeClearance_Outer As String = ""
    Private m_MinimumEdgeClearance_Inner As String = ""

    ''' <summary>
    ''' Wraps the two strings and raises the event synchronously. With no subscriber attached, the
    ''' request is simply dropped.
    ''' </summary>
    Public Sub SetMinimumEdgeClearanceProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetMinimumEdgeClearanceProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetMinimumEdgeClearanceProperty_Event(Me, e)
    End Sub

    Private Sub AddEventHandlers()

        AddHandler btnOK.Click, AddressOf btn_Button_Click
        AddHandler optAcceptResultsForThisLayer.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optRestoreOriginal.CheckedChanged, AddressOf optRB_CheckedChanged

    End Sub

    Private Sub btn_Button_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim btnSender As Button = CType(sender, Button)
        Dim SenderName As String = btnSender.Name

        Select Case SenderName

            Case "btnOK"
                ' Reports the choice for the current layer before removing it from the queue. For
                ' example, accepting layer "3" sends "AcceptCurrent 3".
                SetMinimumEdgeClearanceProperty("UserChoosesTo", strUserChoosesTo & " " & m_OriginalLayerNumber)


                ' Only the first matching entry is removed, so a duplicate layer number stays
                ' queued and is shown again.
                Dim intRemovedIndex As Integer = OriginalLayerNumbers.IndexOf(OriginalLayerNumber)
                If intRemovedIndex <> -1 Then
                    OriginalLayerNumbers.RemoveAt(intRemovedIndex)
                End If

                ' Closing here also runs the FormClosing handler, which sends its own request
                ' after this one.
                If OriginalLayerNumbers.Count = 0 Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    OriginalLayerNumber = OriginalLayerNumbers(0)
                    ' The temporary layer advances by one for each processed layer, so 12 becomes
                    ' 13. This pairs each original layer with the next temporary layer in order.
                    TempLayerNumber = (CType(TempLayerNumber, Integer) + 1).ToString
                    ' Asks the subscriber to show the new pair, sent as "original, temp", for
                    ' example "5, 13".
                    SetMinimumEdgeClearanceProperty("SetLayerVisibility", OriginalLayerNumber & ", " & TempLayerNumber)
                    SetLabelMessage()
                    lblWarningMessage.Text = strWarningMessage
                    optAcceptResultsForThisLayer.Text = "Accept edge clearance results" & vbCrLf & _
                               "for layer number " & OriginalLayerNumber & "."
                    optRestoreOriginal.Text = "Restore original data" & vbCrLf & _
                               "for layer number " & OriginalLayerNumber & "."
                End If

        End Select
    End Sub

    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim optSender As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged fires both for the button being cleared and for the one being checked.
        ' Only the newly checked button updates the choice.
        If Not optSender.Checked Then
            Exit Sub
        End If

        Dim SenderName As String = optSender.Name

        Select Case SenderName
            Case "optAcceptResultsForThisLayer"
                strUserChoosesTo = "AcceptCurrent"
            Case "optRestoreOriginal"
                strUserChoosesTo = "RestoreOriginal"

        End Select
    End Sub

    Friend Property OriginalLayerNumbers() As Collection(Of String)
        Get
            Return m_OriginalLayerNumbers
        End Get
        Set(ByVal Value As Collection(Of String))
            m_OriginalLayerNumbers = Value
        End Set
    End Property

    Friend Property OriginalLayerNumber() As String
        Get
            Return m_OriginalLayerNumber
        End Get
        Set(ByVal Value As String)
            m_OriginalLayerNumber = Value
        End Set
    End Property

    Friend Property TempLayerNumber() As String
        Get
            Return m_TempLayerNumber
        End Get
        Set(ByVal Value As String)
            m_TempLayerNumber = Value
        End Set
    End Property

    Friend Property MinimumEdgeClearance_Outer() As String
        Get
            Return m_MinimumEdgeClearance_Outer
        End Get
        Set(ByVal Value As String)
            m_MinimumEdgeClearance_Outer = Value
        End Set
    End Property

    Friend Property MinimumEdgeClearance_Inner() As String
        Get
            Return m_MinimumEdgeClearance_Inner
        End Get
        Set(ByVal Value As String)
            m_MinimumEdgeClearance_Inner = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs on every close, whether the queue was finished through OK or the form was closed early,
    ''' so the final request is always sent once.
    ''' </summary>
    Private Sub InsertEdgeClearanceVerifyResults_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.TopMost = False

        'Hide the window
        Hide()
        SetMinimumEdgeClearanceProperty("RestoreEZPCBQuote", "")
    End Sub

    Private Sub InsertEdgeClearanceVerifyResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddEventHandlers()
        ' Throws if OriginalLayerNumbers is Nothing or empty, so the caller must supply at least
        ' one layer.
        OriginalLayerNumber = OriginalLayerNumbers(0)
        SetLabelMessage()
        lblWarningMessage.Text = strWarningMessage
        optAcceptResultsForThisLayer.Text = "Accept edge clearance results" & vbCrLf & _
            "for layer number " & OriginalLayerNumber & "."
        optRestoreOriginal.Text = "Restore original data" & vbCrLf & _
            "for layer number " & OriginalLayerNumber & "."
        ' Sets the default choice, so if neither radio button is touched, OK reports
        ' AcceptCurrent.
        strUserChoosesTo = "AcceptCurrent"
        SetMinimumEdgeClearanceProperty("MinimizeEZPCBQuote", "")
    End Sub

    ''' <summary>
    ''' Builds the text from the backing fields, so OriginalLayerNumber and TempLayerNumber must
    ''' already hold the current pair when this is called.
    ''' </summary>
    Private Sub SetLabelMessage()
        strWarningMessage = "Smart DFM has inserted an edge" & vbCrLf & _
        "clearance on layer number " & m_OriginalLayerNumber & "." & vbCrLf & vbCrLf & _
        "The original data is shown" & vbCrLf & _
        "on layer number " & m_TempLayerNumber & "." & vbCrLf & vbCrLf & _
        "Please review the results and then" & vbCrLf & _
        "choose one of the options listed below."
    End Sub

End Class
