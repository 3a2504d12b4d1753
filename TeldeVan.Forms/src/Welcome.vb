Public Class Welcome
    Private intMoreInfoPanelHeight_Collapsed As Integer = 2
    Private intMoreInfoPanelHeight_Expanded As Integer = 200

    Private m_EditorName As String = ""
    Friend Property EditorName() As String
        Get
            Return m_EditorName
        End Get
        Set(ByVal value As String)
            m_EditorName = value
            ' An unknown editor name is still stored, but the banner text keeps its previous
            ' value.
            Select Case m_EditorName
                Case "ViewMate"
                    lblWelcomeMessage.Text = "Welcome to ViewMate with Smart DFM"
                Case "ViewMate Deluxe"
                    lblWelcomeMessage.Text = "Welcome to ViewMate Deluxe with Smart DFM"
                Case "ViewMate Essentials"
                    lblWelcomeMessage.Text = "Welcome to ViewMate Essentials with Smart DFM"
                Case "ViewMate Pro"
                    lblWelcomeMessage.Text = "Welcome to ViewMate Pro with Smart DFM"
                Case "CAMMaster Designer"
                    lblWelcomeMessage.Text = "Welcome to CAMMaster Designer with Smart DFM"
                Case Else
                    MessageBox.Show("Additional cases need to be handled in EditorName.", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End Set
    End Property

    Private m_AutoOrManual As String = ""
    Friend Property AutoOrManual() As String
        Get
            Return m_AutoOrManual
        End Get
        Set(ByVal value As String)
            m_AutoOrManual = value
            ' Only "Auto" and "Manual" move a radio button; other values are stored without
            ' changing the display.
            Select Case m_AutoOrManual
                Case "Auto"
                    optAutomatic.Checked = True
                Case "Manual"
                    optManual.Checked = True
            End Select
        End Set
    End Property

    Private m_AnalyzeMyDesign As Boolean = False
    Friend Property AnalyzeMyDesign() As Boolean
        Get
            Return m_AnalyzeMyDesign
        End Get
        Set(ByVal value As Boolean)
            ' After Load, checking the button here also runs optRadioButton_CheckedChanged, which
            ' raises both events.
            m_AnalyzeMyDesign = value
            Select Case m_AnalyzeMyDesign
                Case True
                    optAnalyzeMyDesign.Checked = True
                    cboStopAfter.Enabled = False
                ' False only unchecks this button; set AutoOrManual to choose which other button
                ' is checked.
                Case False
                    optAnalyzeMyDesign.Checked = False
            End Select
        End Set
    End Property

    Private m_QuotePlayerStatus As String = ""

    Private m_StopAfter As String = ""
    Friend Property StopAfter() As String
        Get
            Return m_StopAfter
        End Get
        Set(ByVal value As String)
            m_StopAfter = value
            ' Set DFMRules before StopAfter, because this only matches items already in the combo
            ' box.
            If cboStopAfter.Items.Contains(m_StopAfter) Then
                cboStopAfter.SelectedItem = m_StopAfter
            Else
                'The specified stop after rule is not in the items collection.
                If cboStopAfter.Items.Count <> 0 Then
                    ' An unknown or empty stop-after value falls back to the last rule and reports
                    ' it. For example, with 5 rules, index 4 is chosen. With no rules loaded,
                    ' nothing is selected and the unknown value stays stored.
                    cboStopAfter.SelectedIndex = cboStopAfter.Items.Count - 1
                    m_StopAfter = cboStopAfter.SelectedItem.ToString
                    SetEZPCBQuoteProperty("StopAfter", m_StopAfter)
                End If
            End If
        End Set
    End Property

    Friend WriteOnly Property QuotePlayerStatus() As String
        Set(ByVal value As String)
            m_QuotePlayerStatus = value
        End Set
    End Property

    Private m_DFMRules As New ObjectModel.Collection(Of String)
    Friend Property DFMRules() As ObjectModel.Collection(Of String)
        Get
            Return m_DFMRules
        End Get
        Set(ByVal value As ObjectModel.Collection(Of String))
            ' Only assigning a new collection rebuilds the combo box. Adding to the collection
            ' returned by the getter does not.
            m_DFMRules = value
            'The collection is populated from outside the control
            'After the collection is populated, call the PopulateStopAfterComboBox.
            PopulateStopAfterComboBox()
        End Set
    End Property

    Private m_DFMTitle As String = ""
    Friend WriteOnly Property DFMTitle() As String
        Set(ByVal value As String)
            m_DFMTitle = value
        End Set
    End Property

    Private m_PCBVendorNames As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Each string in the collection is the name of a PCB vendor name.
    ''' </summary>
    Friend Property PCBVendorNames() As ObjectModel.Collection(Of String)
        Get
            Return m_PCBVendorNames
        End Get
        Set(ByVal value As ObjectModel.Collection(Of String))
            m_PCBVendorNames = value
            'The collection is populated from outside the control
        End Set
    End Property

    Private m_SelectedPCBVendorDFMRuleSetNames As New ObjectModel.Collection(Of String)
    Friend Property SelectedPCBVendorDFMRuleSetNames() As ObjectModel.Collection(Of String)
        Get
            Return m_SelectedPCBVendorDFMRuleSetNames
        End Get
        Set(ByVal value As ObjectModel.Collection(Of String))
            ' Assign this before SelectedDFMRuleSetName, because that setter only selects names
            ' already in the list.
            m_SelectedPCBVendorDFMRuleSetNames = value

            'Clear all of the items from the comboBox.
            If cboSelectedDFMRuleSet.Items.Count <> 0 Then
                cboSelectedDFMRuleSet.Items.Clear()
            End If

            'Fill the comboBox with the items from this collection.
            For Each DFMRuleSet As String In m_SelectedPCBVendorDFMRuleSetNames
                cboSelectedDFMRuleSet.Items.Add(DFMRuleSet)
            Next
        End Set
    End Property

    Private m_SelectedPCBVendorName As String = ""
    ''' <summary>
    ''' The name of the selected PCB vendor.
    ''' </summary>
    Friend WriteOnly Property SelectedPCBVendorName() As String
        Set(ByVal value As String)
            m_SelectedPCBVendorName = value

            'Check the associated radio button.  
            Select Case m_SelectedPCBVendorName
                Case "RB Design"
                    optUSQuickTurnPCBs.Checked = True
                Case "Advanced Circuits"
                    optUSFullSpecPCBs.Checked = True
                Case "RalneRio"
                    optChina.Checked = True
                Case "LeitOn GmbH"
                    optEurope.Checked = True
                Case Else
                    MessageBox.Show("Additional cases need to be handled in Welcome; SelectedPCBVendorName", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End Set
    End Property

    Private m_SelectedDFMRuleSetName As String = ""
    Friend WriteOnly Property SelectedDFMRuleSetName() As String
        Set(ByVal value As String)
            m_SelectedDFMRuleSetName = value
            'Check the associated combo box
            If cboSelectedDFMRuleSet.Items.Contains(m_SelectedDFMRuleSetName) Then
                cboSelectedDFMRuleSet.SelectedItem = m_SelectedDFMRuleSetName
            End If
        End Set
    End Property

    Private m_DontRespondToComboBoxSelectedIndexChanged As Boolean = False
    ''' <summary>
    ''' If this property is True, the cboSelectedIndexChanged event should not occur.
    ''' </summary>
    Friend Property DontRespondToComboBoxSelectedIndexChanged() As Boolean
        Get
            Return m_DontRespondToComboBoxSelectedIndexChanged
        End Get
        Set(ByVal value As Boolean)
            m_DontRespondToComboBoxSelectedIndexChanged = value
        End Set
    End Property

    Private m_OKToUploadFilesToTeldeVan As String = ""

    Private m_ShowLaunchBetaButton As String = ""
    ''' <summary>
    ''' This property is True if a 32-Bit ViewMate application exists.
    ''' </summary>
    ''' <remarks>Once the "Launch Beta" button is clicked on this screen, an XML node, LaunchBeta, is set to True which in turn launches the 32-Bit application.</remarks>
    Friend Property ShowLaunchBetaButton() As String
        Get
            Return m_ShowLaunchBetaButton
        End Get
        Set(ByVal value As String)
            m_ShowLaunchBetaButton = value
            ' Only the exact string "True" shows the button; comparison is case-sensitive.
            Select Case m_ShowLaunchBetaButton
                Case "True"
                    btnLaunchBeta.Visible = True
                Case Else
                    btnLaunchBeta.Visible = False
            End Select
        End Set
    End Property

#Region "Add Event Handlers"
    ''' <summary>
    ''' Add event handlers for the control.
    ''' </summary>
    Private Sub AddEventHandlers()
        ' Handlers are attached here in Load, not by the designer, so properties set before the
        ' control loads change the controls without raising any events.
        AddHandler btnLaunchBeta.Click, AddressOf btnButton_Click
        AddHandler cboStopAfter.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        AddHandler cboSelectedDFMRuleSet.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        AddHandler optAutomatic.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optManual.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optAnalyzeMyDesign.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optUSQuickTurnPCBs.CheckedChanged, AddressOf optPCBSource_CheckedChanged
        AddHandler optUSFullSpecPCBs.CheckedChanged, AddressOf optPCBSource_CheckedChanged
        AddHandler optChina.CheckedChanged, AddressOf optPCBSource_CheckedChanged
        AddHandler optEurope.CheckedChanged, AddressOf optPCBSource_CheckedChanged
        AddHandler lnkStep1_WhatsThis.Click, AddressOf lnkLink_Click
        AddHandler lnkMoreInfo_USQuickTurnPCBs.Click, AddressOf lnkLink_Click
        AddHandler lnkMoreInfo_NorthAmerica.Click, AddressOf lnkLink_Click
        AddHandler lnkMoreInfo_China.Click, AddressOf lnkLink_Click
        AddHandler lnkMoreInfo_Europe.Click, AddressOf lnkLink_Click
        AddHandler lnkHelpMeChoose.Click, AddressOf lnkLink_Click
    End Sub

    ''' <summary>
    ''' This function responds to clicks on the buttons in this control.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        ' Dispatch is by control Name, so renaming a control in the designer sends it to Case
        ' Else. A sender that is not a Button throws InvalidCastException.
        Dim b As Button = CType(sender, Button)
        Select Case b.Name
            Case "btnLaunchBeta"
                SetEZPCBQuoteProperty("LaunchBeta", "True")
            Case Else
                MessageBox.Show("Additional cases need to be handled in Welcome; btnButton_Click", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' This function responds to changes with the combo box in this control.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim cbo As ComboBox = CType(sender, ComboBox)
        Select Case cbo.Name
            Case "cboStopAfter"
                ' Setting the property to the item already selected only stores the value, because
                ' re-selecting the same index raises no new SelectedIndexChanged.
                StopAfter = cbo.SelectedItem.ToString

                'Only send a SetEZPCBQuoteProperty when quote not running
                Select Case m_QuotePlayerStatus
                    Case "Initialize", "Stop"
                        'The quote is not running
                        'Respond to cboxSelectionChanged
                        SetEZPCBQuoteProperty("StopAfter", m_StopAfter)
                    ' Any status other than "Initialize" or "Stop" counts as running, including
                    ' the empty default before the host sets QuotePlayerStatus.
                    Case Else
                        'The quote is running

                        'Don't let user select a step before the one that is currently
                        'running is set in m_DFMTitle

                        'Determine the index of the rule that is currently being processed 
                        'and the index of the item that the user is selecting (before it is selected).
                        Dim intCurrentIndex As Integer = cboStopAfter.Items.IndexOf(m_DFMTitle)
                        ' SelectedIndexChanged fires after the change, so this is the index the
                        ' user has already picked.
                        Dim intAboutToBeSelectedIndex As Integer = cboStopAfter.SelectedIndex
                        ' If the running rule is not in the list, IndexOf gives -1, no pick is
                        ' earlier, and every pick is accepted.
                        If intAboutToBeSelectedIndex < intCurrentIndex Then
                            MessageBox.Show("You are currently processing the following rule:" & ControlChars.NewLine & ControlChars.NewLine _
                                            & "   " & m_DFMTitle & ControlChars.NewLine & ControlChars.NewLine _
                                            & "You cannot select a previous step while the current quote is running.", _
                                            "Selection Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Resetting the index runs this handler again. That pass finds the
                            ' index equal to the current one and sends the running rule as
                            ' StopAfter. For example, running rule 3 and user picks 1: a message
                            ' shows, then the selection returns to 3 and StopAfter is sent for
                            ' item 3.
                            cboStopAfter.SelectedIndex = intCurrentIndex
                        Else
                            SetEZPCBQuoteProperty("StopAfter", m_StopAfter)
                        End If
                End Select
            Case "cboSelectedDFMRuleSet"
                'Don't respond to changes if the first DFM rule is being selected because
                'it might just be the first one in the collection.
                If DontRespondToComboBoxSelectedIndexChanged = False Then
                    m_SelectedDFMRuleSetName = cbo.SelectedItem.ToString
                    SetEZPCBQuoteProperty("SelectedDFMRuleSetName", m_SelectedDFMRuleSetName)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' This function responds to selection changes regarding the AutoOrManual radio buttons.
    ''' </summary>
    Private Sub optRadioButton_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim opt As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged fires for both the button losing and the button gaining the check; acting
        ' only on the checked one sends one set of events per change.
        If opt.Checked = True Then
            Select Case opt.Name
                Case "optAutomatic"
                    AutoOrManual = "Auto"
                    cboStopAfter.Enabled = True
                    ' The field is written directly so the AnalyzeMyDesign setter does not touch
                    ' the radio buttons or the combo box again.
                    m_AnalyzeMyDesign = False
                Case "optManual"
                    AutoOrManual = "Manual"
                    cboStopAfter.Enabled = False
                    m_AnalyzeMyDesign = False
                ' AutoOrManual is left unchanged here, so the event below reports the previous
                ' Auto or Manual value alongside AnalyzeMyDesign = True.
                Case "optAnalyzeMyDesign"
                    cboStopAfter.Enabled = False
                    m_AnalyzeMyDesign = True
            End Select
            SetEZPCBQuoteProperty("AutoOrManual", AutoOrManual)
            ' Boolean.ToString sends "True" or "False".
            SetEZPCBQuoteProperty("AnalyzeMyDesign", m_AnalyzeMyDesign.ToString)
        End If
    End Sub

    ''' <summary>
    ''' This function responds to selection changes regarding the PCB source radio buttons.
    ''' </summary>
    Private Sub optPCBSource_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim opt As RadioButton = CType(sender, RadioButton)
        If opt.Checked = True Then
            ' The vendor strings must match those in SelectedPCBVendorName so the host and the
            ' radio buttons agree.
            Select Case opt.Name
                Case "optUSQuickTurnPCBs"
                    m_SelectedPCBVendorName = "RB Design"
                Case "optUSFullSpecPCBs"
                    m_SelectedPCBVendorName = "Advanced Circuits"
                Case "optChina"
                    m_SelectedPCBVendorName = "RalneRio"
                Case "optEurope"
                    m_SelectedPCBVendorName = "LeitOn GmbH"
            End Select
            'Don't respond to changes if the first PCBVendor is being selected because
            'it might just be the first one in the collection.
            If DontRespondToComboBoxSelectedIndexChanged = False Then
                SetEZPCBQuoteProperty("SelectedPCBVendorName", m_SelectedPCBVendorName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This function responds to selection changes regarding the OK to upload files check box.
    ''' </summary>
    Private Sub chkOKToUploadFilesToTeldeVan_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)
        Select Case chk.Name
            Case "chkOKToUploadFilesToTeldeVan"
                Select Case chk.CheckState
                    Case CheckState.Checked
                        SetEZPCBQuoteProperty("OKToUploadFilesToTeldeVan", "True")
                    Case CheckState.Unchecked
                        SetEZPCBQuoteProperty("OKToUploadFilesToTeldeVan", "False")
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' This function responds to clicks on the links in this control.
    ''' </summary>
    Private Sub lnkLink_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim lnk As LinkLabel = CType(sender, LinkLabel)
        Select Case lnk.Name
            Case "lnkStep1_WhatsThis"
                ' The value is the name of a help page file for the host to display.
                SetEZPCBQuoteProperty("DisplayHelp", "Select_Smart_DFM_Flow.htm")
            Case "lnkMoreInfo_USQuickTurnPCBs"
                SetEZPCBQuoteProperty("DisplayHelp", "US_QuickTurn_PCBs.htm")
            Case "lnkMoreInfo_NorthAmerica"
                SetEZPCBQuoteProperty("DisplayHelp", "North_America.htm")
            Case "lnkMoreInfo_China"
                SetEZPCBQuoteProperty("DisplayHelp", "China.htm")
            Case "lnkMoreInfo_Europe"
                SetEZPCBQuoteProperty("DisplayHelp", "Europe.htm")
            Case "lnkHelpMeChoose"
                SetEZPCBQuoteProperty("DisplayHelp", "Selecting_DFM_Rule_Set.htm")
            Case Else
                MessageBox.Show("Additional cases need to be handled in Welcome; lnkLink_Click", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
#End Region

#Region "Welcome_Load"
    ''' <summary>
    ''' This function adds the event handlers and sets the initial state of the Stop After combo box.
    ''' </summary>
    Private Sub Welcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Call the function that sub adds the event handlers for the control.
        AddEventHandlers()

        'Make sure the default stop after value is in the combo box.
        If cboStopAfter.Items.Contains(m_StopAfter) Then
            cboStopAfter.SelectedItem = m_StopAfter
        End If

        'Default value is Automatic mode so Stop After combo box should be enabled.
        If optAutomatic.Checked = False Then
            cboStopAfter.Enabled = False
        Else
            cboStopAfter.Enabled = True
        End If
    End Sub
#End Region

#Region "PopulateStopAfterComboBox"
    ''' <summary>
    ''' Populate the Stop After combo box with strings from the DFMRules collection
    ''' </summary>
    Private Sub PopulateStopAfterComboBox()
        'Clear all of the items from the comboBox.
        If cboStopAfter.Items.Count <> 0 Then
            cboStopAfter.Items.Clear()
        End If

        'Fill the comboBox with the items from this collection.
        For Each DFMRule As String In m_DFMRules
            cboStopAfter.Items.Add(DFMRule)
        Next
    End Sub
#End Region

#Region "SetEZPCBQuoteProperty Event Code"
    ''' <summary>
    ''' Class that maintains the values for the SetEZPCBQuoteProperty event.
    ''' </summary>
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

    ''' <summary>
    ''' Raise an event to set this property into the XML file.
    ''' </summary>
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    ''' <summary>
    ''' Set the specified property.
    ''' </summary>
    ''' <param name="PropertyToSet">What to set</param>
    ''' <param name="PropertyValue">The new value of the property</param>
    Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        'Now there was an action; raise the appropriate event.
        Dim e = New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        ' Handlers run synchronously before this returns; with no subscribers nothing happens.
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub
#End Region


End Class
