' Shows a warning dialog saying that copper closer to the PCB edge than the outer and inner
' minimum clearances will be removed, and records whether the user wants to see it again. The
' caller sets MinimumEdgeClearance_Outer and MinimumEdgeClearance_Inner before the form loads,
' because Load reads them once to build the message. The checkbox flips a "True"/"False" flag. OK
' passes that flag out through SetMinimumEdgeClearanceProperty_Event and closes with
' DialogResult.OK, while Cancel closes without raising the event.
Imports System.ComponentModel

Public Class InsertEdgeClearanceWarning

#Region "Custom Events"
#Region "SetMinimumEdgeClearanceProperty"
    ''' <summary>
    ''' Carries a setting name and its value, both as strings, from the dialog to whoever handles
    ''' the event.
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

    Public Delegate Sub SetMinimumEdgeClearanceProperty_EventHandler(ByVal sender As Object, ByVal e As SetMinimumEdgeClearanceProperty_EventArgs)

    Public Event SetMinimumEdgeClearanceProperty_Event As SetMinimumEdgeClearanceProperty_EventHandler

    ''' <summary>
    ''' RaiseEvent runs any subscribed handlers before this returns; with no subscribers nothing
    ''' happens and the choice is not stored.
    ''' </summary>
    Public Sub SetMinimumEdgeClearanceProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetMinimumEdgeClearanceProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetMinimumEdgeClearanceProperty_Event(Me, e)
    End Sub
#End Region
#End Region

#Region "Class Level Variables"
    ''' <summary>
    ''' Holds "True" or "False" as text; Load resets it to "True", the checkbox changes it, and OK
    ''' sends it out.
    ''' </summary>
    Dim strShowInsertEdgeClearanceWarning As String = ""
    Dim strWarningMessage As String = ""

    ''' <summary>
    ''' Read only in Load, so a value set after the form has loaded will not appear in the message.
    ''' </summary>
    Private m_MinimumEdgeClearance_Outer As String = ""
    Private m_MinimumEdgeClearance_Inner As String = ""
#End Region

#Region "Control EventHandling Methods"
    Private Sub AddEventHandlers()
        AddHandler Me.btnOK.Click, AddressOf Me.btn_Button_Click
        AddHandler Me.btnCancel.Click, AddressOf Me.btn_Button_Click
        AddHandler Me.chkDontShowAgain.CheckedChanged, AddressOf Me.chkCB_CheckedChanged
    End Sub
#Region "EventHandlers - Button Click"
    Private Sub btn_Button_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        ' Dispatches on the control's Name, so renaming either button in the designer silently
        ' drops it into Case Else.
        Select Case btn.Name
            Case "btnOK"
                'Save "Don't Show Again" information
                SetMinimumEdgeClearanceProperty("ShowInsertEdgeClearanceWarning", strShowInsertEdgeClearanceWarning)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Case "btnCancel"
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            Case Else

        End Select
    End Sub

#End Region
#Region "EventHandlers - CheckBox CheckedChanged"
    Private Sub chkCB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim cb As CheckBox = CType(sender, CheckBox)
        If cb.Checked Then
            ' The value is the inverse of the box: ticking "don't show again" stores "False" for
            ' ShowInsertEdgeClearanceWarning.
            strShowInsertEdgeClearanceWarning = "False"
        Else
            strShowInsertEdgeClearanceWarning = "True"
        End If
    End Sub

#End Region

#End Region

#Region "Constructors and Destructors"
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Properties"
    Friend Property MinimumEdgeClearance_Outer() As String
        Set(ByVal value As String)
            m_MinimumEdgeClearance_Outer = value
        End Set
        Get
            Return m_MinimumEdgeClearance_Outer
        End Get
    End Property
    Friend Property MinimumEdgeClearance_Inner() As String
        Set(ByVal value As String)
            m_MinimumEdgeClearance_Inner = value
        End Set
        Get
            Return m_MinimumEdgeClearance_Inner
        End Get
    End Property
#End Region
#Region "Form Methods"
    Private Sub InsertEdgeClearanceWarning_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Call AddEventHandlers to add all EventHandler methods to controls on the form
        Call AddEventHandlers()

        ' Starts each load showing the warning, so the stored value becomes "False" only if the
        ' checkbox changes after this point.
        strShowInsertEdgeClearanceWarning = "True"
        ' With Outer set to "0.25mm" and Inner set to "0.5mm", the two indented lines read "
        ' 0.25mm on Outer Layers" and "  0.5mm on Inner Layers".
        strWarningMessage = "Warning!" + ControlChars.NewLine + ControlChars.NewLine + _
                        "Smart DFM  will remove all copper" + ControlChars.NewLine + _
                        "that is located less than:" + ControlChars.NewLine + ControlChars.NewLine + _
                        "  " + m_MinimumEdgeClearance_Outer + " on Outer Layers" + ControlChars.NewLine + _
                        "  " + m_MinimumEdgeClearance_Inner + " on Inner Layers" + ControlChars.NewLine + ControlChars.NewLine + _
                        "from the edge of your PCB." + ControlChars.NewLine + ControlChars.NewLine + _
                        "Please check your PCB to ensure" + ControlChars.NewLine + _
                        "that no vital information is" + ControlChars.NewLine + _
                        "removed by this process."
        Me.lblWarningMessage.Text = strWarningMessage

    End Sub
#End Region

End Class
