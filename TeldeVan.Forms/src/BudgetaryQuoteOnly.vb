' A dialog that offers "send my file" or "quote only" and reports its settings to its owner by
' raising SetEZPCBQuoteProperty_Event, rather than storing them itself. The owner sets
' DontShowBudgetaryQuoteOnly; its setter syncs the checkbox, and the handler attached on Load
' copies the box's state back into the same field. Either button passes that field back out
' through the event before closing.
Imports System.ComponentModel
Public Class BudgetaryQuoteOnly
    Private m_DontShowBudgetaryQuoteOnly As String = ""
    Friend Property DontShowBudgetaryQuoteOnly As String
        Get
            Return m_DontShowBudgetaryQuoteOnly
        End Get
        Set(ByVal value As String)
            m_DontShowBudgetaryQuoteOnly = value
            ' Only the exact, case-sensitive text "True" ticks the box; "true" or an empty string
            ' leaves it unticked, while the field keeps the raw text.
            Select Case m_DontShowBudgetaryQuoteOnly
                Case "True"
                    chkDontShowAgain.Checked = True
                Case Else
                    chkDontShowAgain.Checked = False
            End Select
        End Set
    End Property
    ''' <summary>
    ''' The handler is wired here, not with Handles, so setting the property before Load changes the
    ''' box without running the handler.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler chkDontShowAgain.CheckedChanged, AddressOf chkDontShowAgain_CheckedChanged

    End Sub
    Private Sub chkDontShowAgain_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim cb As CheckBox = CType(sender, CheckBox)

        Select Case cb.Name
            Case "chkDontShowAgain"
                ' An Indeterminate state matches neither case and leaves the field as it was.
                Select Case cb.CheckState
                    Case CheckState.Checked
                        m_DontShowBudgetaryQuoteOnly = "True"
                    Case CheckState.Unchecked
                        m_DontShowBudgetaryQuoteOnly = "False"
                End Select
                Exit Select
        End Select
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendToTeldeVan.Click
        DialogResult = Windows.Forms.DialogResult.OK
        SetEZPCBQuoteProperty("DontShowBudgetaryQuoteOnly", m_DontShowBudgetaryQuoteOnly)
        ' An empty value is sent here; what it means is up to whoever handles the event.
        SetEZPCBQuoteProperty("SendMyFileToTeldeVan", "")
        Me.Close()

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuoteOnly.Click
        DialogResult = Windows.Forms.DialogResult.Ignore
        SetEZPCBQuoteProperty("DontShowBudgetaryQuoteOnly", m_DontShowBudgetaryQuoteOnly)
        Me.Close()
    End Sub

    Private Sub BudgetaryQuoteOnly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddEventHandlers()
        ' With the box hidden, the field normally keeps whatever value the owner set, and both
        ' buttons send that value back unchanged.
        chkDontShowAgain.Visible = False
    End Sub

    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)

        Dim c As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)

        ' With no subscribers, RaiseEvent does nothing, so the settings go nowhere.
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, c)
    End Sub
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits CancelEventArgs
        Dim m_PropertyToSet As String
        Dim m_PropertyValue As String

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
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

End Class
