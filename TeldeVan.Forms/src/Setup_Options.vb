''' <summary>
''' The Options dialog. The caller sets every property before ShowDialog and listens while it is
''' open: each change is raised at once through SetEZPCBQuoteProperty_Event. OK keeps the changes
''' and Cancel leaves the caller to restore its own copies.
''' </summary>
Public Class Setup_Options

#Region "Properties"
    Private m_AutoSaveEZPCBQuoteFile As String = ""
    Private m_AutoLoadLastLoadedEZPCBQuoteFile As String = ""
    Private m_AutoCorrectDrillVoids As String = ""
    Private m_AutomaticallyMaximizeQuoteWindow As String = ""
    Private m_AutoOrManual As String = ""
    Private m_AnalyzeMyDesign As Boolean = False
    Private m_QuotePlayerStatus As String = ""
    Private m_DFMTitle As String = ""
    Private m_DFMRules As New Collection(Of String)
    Private m_StopAfter As String = ""
    Private m_StopAfterXErrors As String = ""

    ''' <summary>
    ''' "Yes" ticks the box; any other text clears it. The box sends back "Yes" or "No".
    ''' </summary>
    Public Property AutoSaveEZPCBQuoteFile() As String
        Get
            Return m_AutoSaveEZPCBQuoteFile
        End Get
        Set(ByVal value As String)
            m_AutoSaveEZPCBQuoteFile = value
            chkAutoSaveEZPCBQuoteFile.Checked = (m_AutoSaveEZPCBQuoteFile = "Yes")
        End Set
    End Property

    Public Property AutoLoadLastLoadedEZPCBQuoteFile() As String
        Get
            Return m_AutoLoadLastLoadedEZPCBQuoteFile
        End Get
        Set(ByVal value As String)
            m_AutoLoadLastLoadedEZPCBQuoteFile = value
            chkAutoLoadLastLoadedEZPCBQuoteFile.Checked = (m_AutoLoadLastLoadedEZPCBQuoteFile = "Yes")
        End Set
    End Property

    Public Property AutoCorrectDrillVoids() As String
        Get
            Return m_AutoCorrectDrillVoids
        End Get
        Set(ByVal value As String)
            m_AutoCorrectDrillVoids = value
            chkAutoCorrectDrillVoids.Checked = (m_AutoCorrectDrillVoids = "Yes")
        End Set
    End Property

    Public Property AutomaticallyMaximizeQuoteWindow() As String
        Get
            Return m_AutomaticallyMaximizeQuoteWindow
        End Get
        Set(ByVal value As String)
            m_AutomaticallyMaximizeQuoteWindow = value
            chkAutomaticallyMaximizeQuoteWindow.Checked = (m_AutomaticallyMaximizeQuoteWindow = "Yes")
        End Set
    End Property

    ''' <summary>
    ''' Only "Auto" and "Manual" move a radio button; other values are stored without changing the
    ''' display.
    ''' </summary>
    Public Property AutoOrManual() As String
        Get
            Return m_AutoOrManual
        End Get
        Set(ByVal value As String)
            m_AutoOrManual = value
            Select Case m_AutoOrManual
                Case "Auto"
                    optAutomatic.Checked = True
                Case "Manual"
                    optManual.Checked = True
            End Select
            cboStopAfter.Enabled = optAutomatic.Checked
        End Set
    End Property

    ''' <summary>
    ''' True checks the Analyze button; set AutoOrManual first, since False only unchecks it.
    ''' </summary>
    Public Property AnalyzeMyDesign() As Boolean
        Get
            Return m_AnalyzeMyDesign
        End Get
        Set(ByVal value As Boolean)
            m_AnalyzeMyDesign = value
            optAnalyzeMyDesign.Checked = m_AnalyzeMyDesign
            cboStopAfter.Enabled = optAutomatic.Checked
        End Set
    End Property

    ''' <summary>
    ''' "Initialize" or "Stop" means no quote is running; any other status keeps the user from
    ''' choosing a Stop After rule before the one in DFMTitle.
    ''' </summary>
    Public WriteOnly Property QuotePlayerStatus() As String
        Set(ByVal value As String)
            m_QuotePlayerStatus = value
        End Set
    End Property

    Public WriteOnly Property DFMTitle() As String
        Set(ByVal value As String)
            m_DFMTitle = value
        End Set
    End Property

    ''' <summary>
    ''' The rule names of the selected rule set; assigning them fills the Stop After list. Set them
    ''' before StopAfter.
    ''' </summary>
    Public Property DFMRules() As Collection(Of String)
        Get
            Return m_DFMRules
        End Get
        Set(ByVal value As Collection(Of String))
            m_DFMRules = value
            cboStopAfter.Items.Clear()
            For Each strDFMRule As String In m_DFMRules
                cboStopAfter.Items.Add(strDFMRule)
            Next
        End Set
    End Property

    ''' <summary>
    ''' A rule name not in the list selects the last rule, as the welcome control does.
    ''' </summary>
    Public Property StopAfter() As String
        Get
            Return m_StopAfter
        End Get
        Set(ByVal value As String)
            m_StopAfter = value
            If cboStopAfter.Items.Contains(m_StopAfter) Then
                cboStopAfter.SelectedItem = m_StopAfter
            ElseIf cboStopAfter.Items.Count <> 0 Then
                cboStopAfter.SelectedIndex = cboStopAfter.Items.Count - 1
                m_StopAfter = cboStopAfter.SelectedItem.ToString
            End If
        End Set
    End Property

    ''' <summary>
    ''' A whole number as text, e.g. "5000". Text that is not a number leaves the box as it is;
    ''' numbers beyond the box's range are clipped to it.
    ''' </summary>
    Public Property StopAfterXErrors() As String
        Get
            Return m_StopAfterXErrors
        End Get
        Set(ByVal value As String)
            m_StopAfterXErrors = value
            If IsNumeric(m_StopAfterXErrors) Then
                nudStopAfterXErrors.Value = Math.Min(Math.Max(CDec(m_StopAfterXErrors), nudStopAfterXErrors.Minimum), nudStopAfterXErrors.Maximum)
            End If
        End Set
    End Property
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Handlers are attached here in Load, so properties set before ShowDialog change the controls
    ''' without raising any events.
    ''' </summary>
    Private Sub Setup_Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler chkAutoSaveEZPCBQuoteFile.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkAutoLoadLastLoadedEZPCBQuoteFile.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkAutoCorrectDrillVoids.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkAutomaticallyMaximizeQuoteWindow.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler optAutomatic.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optManual.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optAnalyzeMyDesign.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler cboStopAfter.SelectedIndexChanged, AddressOf cboStopAfter_SelectedIndexChanged
        AddHandler nudStopAfterXErrors.ValueChanged, AddressOf nudStopAfterXErrors_ValueChanged
    End Sub

    ''' <summary>
    ''' Each box sends its setting, named after the box without the "chk" prefix, as "Yes" or "No".
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)
        Dim strValue As String = If(chk.Checked, "Yes", "No")
        Select Case chk.Name
            Case "chkAutoSaveEZPCBQuoteFile"
                m_AutoSaveEZPCBQuoteFile = strValue
            Case "chkAutoLoadLastLoadedEZPCBQuoteFile"
                m_AutoLoadLastLoadedEZPCBQuoteFile = strValue
            Case "chkAutoCorrectDrillVoids"
                m_AutoCorrectDrillVoids = strValue
            Case "chkAutomaticallyMaximizeQuoteWindow"
                m_AutomaticallyMaximizeQuoteWindow = strValue
        End Select
        SetEZPCBQuoteProperty(chk.Name.Substring(3), strValue)
    End Sub

    ''' <summary>
    ''' Acts only for the button gaining the check, and then sends AutoOrManual and AnalyzeMyDesign
    ''' as the welcome control does. Analyze leaves AutoOrManual as it was.
    ''' </summary>
    Private Sub optRadioButton_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim opt As RadioButton = CType(sender, RadioButton)
        If opt.Checked = True Then
            Select Case opt.Name
                Case "optAutomatic"
                    m_AutoOrManual = "Auto"
                    m_AnalyzeMyDesign = False
                Case "optManual"
                    m_AutoOrManual = "Manual"
                    m_AnalyzeMyDesign = False
                Case "optAnalyzeMyDesign"
                    m_AnalyzeMyDesign = True
            End Select
            cboStopAfter.Enabled = optAutomatic.Checked
            SetEZPCBQuoteProperty("AutoOrManual", m_AutoOrManual)
            SetEZPCBQuoteProperty("AnalyzeMyDesign", m_AnalyzeMyDesign.ToString)
        End If
    End Sub

    ''' <summary>
    ''' While a quote runs, a rule before the one now processed (DFMTitle) is refused and the
    ''' selection goes back to the running rule, which is then sent.
    ''' </summary>
    Private Sub cboStopAfter_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        m_StopAfter = cboStopAfter.SelectedItem.ToString
        Select Case m_QuotePlayerStatus
            Case "Initialize", "Stop"
                SetEZPCBQuoteProperty("StopAfter", m_StopAfter)
            Case Else
                Dim intCurrentIndex As Integer = cboStopAfter.Items.IndexOf(m_DFMTitle)
                If cboStopAfter.SelectedIndex < intCurrentIndex Then
                    MessageBox.Show("You are currently processing the following rule:" & ControlChars.NewLine & ControlChars.NewLine _
                                    & "   " & m_DFMTitle & ControlChars.NewLine & ControlChars.NewLine _
                                    & "You cannot select a previous step while the current quote is running.", _
                                    "Selection Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cboStopAfter.SelectedIndex = intCurrentIndex
                Else
                    SetEZPCBQuoteProperty("StopAfter", m_StopAfter)
                End If
        End Select
    End Sub

    Private Sub nudStopAfterXErrors_ValueChanged(ByVal sender As Object, ByVal ea As EventArgs)
        m_StopAfterXErrors = CInt(nudStopAfterXErrors.Value).ToString
        SetEZPCBQuoteProperty("StopAfterXErrors", m_StopAfterXErrors)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "SetEZPCBQuoteProperty Event Code"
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

    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    ''' <summary>
    ''' Handlers run before this returns; with no subscriber the value is dropped.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub
#End Region

End Class
