''' <summary>
''' Shows a vendor form whose only wired button, btnClose, does not close the form itself. On Load,
''' AddEventHandlers routes the button's clicks to one shared handler, which picks an action from
''' the clicked control's Name. A click on btnClose becomes a request through SetEZPCBQuoteProperty:
''' it raises SetEZPCBQuoteProperty_Event with the property "Close" and an empty value. Whoever
''' subscribes to that event decides what happens next.
''' </summary>
Public Class ShowVendorsAtStartUp

    Private Sub AddEventHandlers()
        AddHandler btnClose.Click, AddressOf btnButton_Click
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btn As Button
        btn = CType(sender, Button)
        ' Matching is on the control's Name text, so renaming the button in the designer makes
        ' this case stop matching, and nothing happens on the click.
        Select Case btn.Name
             Case "btnClose"
                SetEZPCBQuoteProperty("Close", "")
        End Select

    End Sub
    Private Sub ShowVendorsAtStartUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddEventHandlers()
    End Sub

    Public Event SetEZPCBQuoteProperty_Event(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

    Public Class SetEZPCBQuoteProperty_EventArgs

        Inherits System.ComponentModel.CancelEventArgs
        Private m_PropertyToSet As String
        Private m_PropertyValue As String

        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub

        ReadOnly Property PropertyToSet() As String
            Get

                Return m_PropertyToSet
            End Get
        End Property

        ReadOnly Property PropertyValue() As String
            Get

                Return m_PropertyValue
            End Get

        End Property
    End Class

    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim ea As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        ' With no subscriber, RaiseEvent does nothing, and the close request is lost.
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, ea)
    End Sub

End Class
