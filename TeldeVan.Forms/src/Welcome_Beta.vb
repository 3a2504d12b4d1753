' Hosts the first-step choices for a DFM quote run: the flow (automatic, manual or design
' analysis), the rule to stop after, the PCB source and the DFM rule set. The host pushes lists
' and current values in through the Friend properties, whose setters fill and select the combo
' boxes and option buttons. User changes come back through the handlers attached in Load. Those
' handlers turn display text into internal names and report each change as a string name/value
' pair by raising SetEZPCBQuoteProperty_Event. Set each list property before its matching
' selection property, because a selection is made only when its text is already in the list.
#Region " Imports "

Imports System.Collections.ObjectModel

#End Region

Public Class Welcome_Beta

#Region " Declarations "

    Private intMoreInfoPanelHeight_Collapsed As Integer = 2
    Private intMoreInfoPanelHeight_Expanded As Integer = 200

#End Region

#Region " Local variables "

    Private m_EditorName As String = ""
    Private m_AutoOrManual As String = ""
    Private m_AnalyzeMyDesign As Boolean = False
    ''' <summary>
    ''' Quote run state from the host. Only Initialize and Stop let Stop After move to any rule;
    ''' other values keep it at or after the rule named by m_DFMTitle.
    ''' </summary>
    Private m_QuotePlayerStatus As String = ""
    Private m_StopAfter As String = ""
    Private m_DFMRules As Collection(Of String) = New Collection(Of String)
    ''' <summary>
    ''' Name of the rule now being processed. The Stop After handler looks it up in the list to find
    ''' the earliest index the user may pick while a run is active.
    ''' </summary>
    Private m_DFMTitle As String = ""
    Private m_PCBVendorNames As Collection(Of String) = New Collection(Of String)
    Private m_SelectedPCBVendorDFMRuleSetNames As Collection(Of String) = New Collection(Of String)

    'Explicitly declared properties
    Private m_SelectedPCBVendorName As String = ""
    Private m_SelectedDFMRuleSetName As String = ""

    ''' <summary>
    ''' When True, selection changes in the PCB source and DFM rule set boxes are not reported. Stop
    ''' After changes are reported regardless of this flag.
    ''' </summary>
    Private m_DontRespondToComboBoxSelectedIndexChanged As Boolean = False

    Private m_OKToUploadFilesToTeldeVan As String = ""

#End Region

#Region " Class properties "

    ''' <summary>
    ''' Each of the four known editor names sets a matching welcome line. Any other value is still
    ''' stored, but it leaves the label unchanged and shows an error box.
    ''' </summary>
    Friend Property EditorName() As String
        Get
            Return m_EditorName
        End Get
        Set(ByVal Value As String)
            m_EditorName = Value
            Select Case m_EditorName
                Case "ViewMate"
                    lblWelcomeMessage.Text = "Welcome to ViewMate with Smart DFM"
                Case "ViewMate Deluxe"
                    lblWelcomeMessage.Text = "Welcome to ViewMate Deluxe with Smart DFM"
                Case "ViewMate Essentials"
                    lblWelcomeMessage.Text = "Welcome to ViewMate Essentials with Smart DFM"
                Case "ViewMate Pro"
                    lblWelcomeMessage.Text = "Welcome to ViewMate Pro with Smart DFM"
                Case Else
                    MessageBox.Show("Additional cases need to be handled in EditorName.", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Only Auto and Manual check an option; other values are stored without touching the buttons.
    ''' After Load, checking a button runs optRadioButton_CheckedChanged, which reassigns this
    ''' property with the same text and reports the mode. No further event follows, because the
    ''' button is already checked.
    ''' </summary>
    Friend Property AutoOrManual() As String
        Get
            Return m_AutoOrManual
        End Get
        Set(ByVal Value As String)
            m_AutoOrManual = Value
            Select Case m_AutoOrManual
                Case "Auto"
                    optAutomatic.Checked = True
                Case "Manual"
                    optManual.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' True checks the analysis option and disables Stop After. False only unchecks it, so no other
    ''' option becomes checked and Stop After keeps its enabled state.
    ''' </summary>
    Friend Property AnalyzeMyDesign() As Boolean
        Get
            Return m_AnalyzeMyDesign
        End Get
        Set(ByVal Value As Boolean)
            m_AnalyzeMyDesign = Value
            Select Case m_AnalyzeMyDesign
                Case True
                    optAnalyzeMyDesign.Checked = True
                    cboStopAfter.Enabled = False
                Case False
                    optAnalyzeMyDesign.Checked = False
            End Select
        End Set
    End Property

    Friend WriteOnly Property QuotePlayerStatus() As String
        Set(ByVal Value As String)
            m_QuotePlayerStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the value first, then selects it if the list holds it. Setting DFMRules later refills
    ''' the list and drops this selection, so set DFMRules first.
    ''' </summary>
    Friend Property StopAfter() As String
        Get
            Return m_StopAfter
        End Get
        Set(ByVal Value As String)
            m_StopAfter = Value
            If cboStopAfter.Items.Contains(m_StopAfter) Then
                cboStopAfter.SelectedItem = m_StopAfter
            Else
                'Stop After's value is invalid. Set it to something that works.
                If cboStopAfter.Items.Count = 0 Then Exit Property

                ' Falls back to the last rule and reports it. Example: with list A, B, C and value
                ' X, this selects C, stores C and raises StopAfter=C. With an empty list the raw
                ' value stays stored and nothing is selected or raised. After Load, this selection
                ' change also runs the combo handler, which may report StopAfter again.
                cboStopAfter.SelectedIndex = cboStopAfter.Items.Count - 1
                m_StopAfter = cboStopAfter.SelectedItem.ToString
                Me.SetEZPCBQuoteProperty("StopAfter", m_StopAfter)
            End If
        End Set
    End Property

    Friend Property DFMRules() As Collection(Of String)
        Get
            Return m_DFMRules
        End Get
        Set(ByVal Value As Collection(Of String))
            m_DFMRules = Value
            ' Replacing the rules rebuilds the Stop After list from the new collection, which
            ' clears any current selection.
            Call PopulateStopAfterComboBox()
        End Set
    End Property

    Friend WriteOnly Property DFMTitle() As String
        Set(ByVal Value As String)
            m_DFMTitle = Value
        End Set
    End Property

    Friend Property PCBVendorNames() As Collection(Of String)
        Get
            Return m_PCBVendorNames
        End Get
        Set(ByVal Value As Collection(Of String))
            m_PCBVendorNames = Value
            ' Rebuilds the PCB source list, turning each known vendor name into the region label
            ' the user sees. Unknown vendors show an error box and get no entry, so the list
            ' follows the input order without them.
            If cboSelectedPCBSource.Items.Count <> 0 Then cboSelectedPCBSource.Items.Clear()
            For Each PVN As String In m_PCBVendorNames
                Select Case PVN
                    Case "RalneRio"
                        cboSelectedPCBSource.Items.Add("China")
                    Case "Advanced Circuits"
                        cboSelectedPCBSource.Items.Add("North America")
                    Case "LeitOn GmbH"
                        cboSelectedPCBSource.Items.Add("Europe")
                    Case "TouchPad"
                        cboSelectedPCBSource.Items.Add("TouchPad")
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in Welcome_Beta; PCBVendorNames", "Alert To Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            Next
        End Set
    End Property

    Friend Property SelectedPCBVendorDFMRuleSetNames() As Collection(Of String)
        Get
            Return m_SelectedPCBVendorDFMRuleSetNames
        End Get
        Set(ByVal Value As Collection(Of String))
            m_SelectedPCBVendorDFMRuleSetNames = Value
            ' Replaces the rule set list as a whole. The previous selection is lost and must be
            ' restored through SelectedDFMRuleSetName.
            If cboSelectedDFMRuleSet.Items.Count <> 0 Then cboSelectedDFMRuleSet.Items.Clear()
            For Each str As String In m_SelectedPCBVendorDFMRuleSetNames
                cboSelectedDFMRuleSet.Items.Add(str)
            Next
        End Set
    End Property

    ' "Selected vendor" means the vendor for the currently selected PCB source
    Friend WriteOnly Property SelectedPCBVendorName() As String
        Set(ByVal Value As String)
            m_SelectedPCBVendorName = Value

            ' Whether we update the combobox or not...
            
            ' ...convert the value to something the user understands.
            Dim strPCBSourceForDisplay As String = ""
            ' Uses the same vendor-to-label mapping as PCBVendorNames. Keep it in step with that
            ' setter and with the reverse mapping in cboComboBox_SelectedIndexChanged.
            Select Case m_SelectedPCBVendorName
                Case "RalneRio"
                    strPCBSourceForDisplay = "China"
                Case "Advanced Circuits"
                    strPCBSourceForDisplay = "North America"
                Case "LeitOn GmbH"
                    strPCBSourceForDisplay = "Europe"
                Case "TouchPad"
                    strPCBSourceForDisplay = "TouchPad"
            End Select

            ' If the PCB source is not in the combo box list (it is a freeware setup that does not have that vendor for example)
            If cboSelectedPCBSource.Items.Contains(strPCBSourceForDisplay) = False Then
                ' The field keeps the new vendor name even though the box still shows the earlier
                ' choice.
                MessageBox.Show("Could not select " & strPCBSourceForDisplay, "PCB Source Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                cboSelectedPCBSource.SelectedItem = strPCBSourceForDisplay
            End If

        End Set
    End Property
    Friend WriteOnly Property SelectedDFMRuleSetName() As String
        Set(ByVal Value As String)
            ' Unlike the vendor setter, a name missing from the list is stored silently and leaves
            ' the selection as it was.
            m_SelectedDFMRuleSetName = Value

            ' Whether we update the combobox or not...

            If cboSelectedDFMRuleSet.Items.Contains(m_SelectedDFMRuleSetName) = True Then
                cboSelectedDFMRuleSet.SelectedItem = m_SelectedDFMRuleSetName
            End If


        End Set
    End Property

    Friend Property DontRespondToComboBoxSelectedIndexChanged() As Boolean
        Get
            Return m_DontRespondToComboBoxSelectedIndexChanged
        End Get
        Set(ByVal Value As Boolean)
            m_DontRespondToComboBoxSelectedIndexChanged = Value
        End Set
    End Property

#End Region

#Region " Private methods "

    ''' <summary>
    ''' Called from Load, so properties set before the control loads change the boxes and buttons
    ''' without raising any report. The three combos share one handler and the option buttons share
    ''' another, each dispatched by control Name.
    ''' </summary>
    Private Sub AddEventHandlers()

        AddHandler cboStopAfter.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        AddHandler cboSelectedPCBSource.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        AddHandler cboSelectedDFMRuleSet.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged

        AddHandler optAutomatic.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optManual.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optAnalyzeMyDesign.CheckedChanged, AddressOf optRadioButton_CheckedChanged

        AddHandler lnkStep1_WhatsThis.Click, AddressOf lnkLink_Click
        AddHandler lnkHelpMeChoose_PCBSource.Click, AddressOf lnkLink_Click
        AddHandler lnkHelpMeChoose_DFMRuleSet.Click, AddressOf lnkLink_Click


    End Sub

    ''' <summary>
    ''' Dispatches on the sender's Name. Renaming a control therefore leaves its branch unmatched,
    ''' and its changes do nothing here.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim cbo As ComboBox = CType(sender, ComboBox)
        Dim index As Integer
        Select Case cbo.Name
            Case "cboStopAfter"
                ' Going through StopAfter rather than the field keeps m_StopAfter and the box in
                ' step. The value is already in the list, so the setter just reselects it.
                StopAfter = cbo.SelectedItem.ToString
                Select Case m_QuotePlayerStatus
                    Case "Initialize", "Stop"
                        Call SetEZPCBQuoteProperty("StopAfter", m_StopAfter)
                    Case Else
                        ' Example: with rules A, B, C, D and m_DFMTitle = C, index is 2. Picking A
                        ' (0) shows the message and resets to index 2, which re-enters this
                        ' handler with C; since 2 is not below 2, it reports StopAfter=C. If the
                        ' title is not in the list, IndexOf gives -1 and every choice is reported.
                        index = cboStopAfter.Items.IndexOf(m_DFMTitle)
                        Select Case cboStopAfter.SelectedIndex
                            Case Is < index
                                MessageBox.Show("You are currently processing the following rule:" & vbNewLine & vbNewLine & "   " & m_DFMTitle & vbNewLine & vbNewLine & "You cannot select a previous step while the current quote is running.", "Selection Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                cboStopAfter.SelectedIndex = index
                            Case Else
                                Call SetEZPCBQuoteProperty("StopAfter", m_StopAfter)
                        End Select
                End Select
            Case "cboSelectedPCBSource"
                If Not m_DontRespondToComboBoxSelectedIndexChanged Then
                    ' Reverse of the vendor-to-label mapping. An unknown label shows an error box,
                    ' and the previously stored vendor name is reported instead.
                    Select Case cbo.SelectedItem.ToString
                        Case "China"
                            m_SelectedPCBVendorName = "RalneRio"
                        Case "North America"
                            m_SelectedPCBVendorName = "Advanced Circuits"
                        Case "Europe"
                            m_SelectedPCBVendorName = "LeitOn GmbH"
                        Case "TouchPad"
                            m_SelectedPCBVendorName = "TouchPad"
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in Welcome_Beta; cboComboBox_SelectedIndexChanged", "Alert To Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                    SetEZPCBQuoteProperty("SelectedPCBVendorName", m_SelectedPCBVendorName)
                End If

            Case "cboSelectedDFMRuleSet"
                If Not m_DontRespondToComboBoxSelectedIndexChanged Then
                    ' Rule set names are shown as they are, so no translation is needed before
                    ' reporting.
                    m_SelectedDFMRuleSetName = cbo.SelectedItem.ToString
                    Me.SetEZPCBQuoteProperty("SelectedDFMRuleSetName", m_SelectedDFMRuleSetName)
                End If
        End Select
    End Sub

    Private Sub optRadioButton_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim rdo As RadioButton = CType(sender, RadioButton)
        ' Switching options raises CheckedChanged on both the old and the new button. Returning on
        ' the unchecked one makes each switch report once.
        If Not rdo.Checked Then Return
        Select Case rdo.Name
            Case "optAutomatic"
                AutoOrManual = "Auto"
                cboStopAfter.Enabled = True
                m_AnalyzeMyDesign = False
            Case "optManual"
                AutoOrManual = "Manual"
                cboStopAfter.Enabled = False
                m_AnalyzeMyDesign = False
            ' Analysis mode leaves AutoOrManual untouched, so the report below repeats the last
            ' Auto or Manual choice alongside AnalyzeMyDesign=True.
            Case "optAnalyzeMyDesign"
                cboStopAfter.Enabled = False
                m_AnalyzeMyDesign = True
        End Select
        ' Both values are sent on every switch; Boolean.ToString yields True or False.
        Me.SetEZPCBQuoteProperty("AutoOrManual", AutoOrManual)
        Me.SetEZPCBQuoteProperty("AnalyzeMyDesign", m_AnalyzeMyDesign.ToString)
    End Sub

    Private Sub chkOKToUploadFilesToTeldeVan_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)
        Select Case chk.Name
            Case "chkOKToUploadFilesToTeldeVan"
                ' Only Checked and Unchecked report; an Indeterminate state raises nothing.
                Select Case chk.CheckState
                    Case CheckState.Checked
                        Call SetEZPCBQuoteProperty("OKToUploadFilesToTeldeVan", "True")
                    Case CheckState.Unchecked
                        Call SetEZPCBQuoteProperty("OKToUploadFilesToTeldeVan", "False")
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Help pages are not opened here. The handler raises DisplayHelp with the page file name for
    ''' the subscriber to act on.
    ''' </summary>
    Private Sub lnkLink_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim lnk As LinkLabel = CType(sender, LinkLabel)
        Select Case lnk.Name
            Case "lnkStep1_WhatsThis"
                SetEZPCBQuoteProperty("DisplayHelp", "Select_Smart_DFM_Flow.htm")
            Case "lnkHelpMeChoose_PCBSource"
                SetEZPCBQuoteProperty("DisplayHelp", "Selecting_PCB_Source.htm")
            Case "lnkHelpMeChoose_DFMRuleSet"
                SetEZPCBQuoteProperty("DisplayHelp", "Selecting_DFM_Rule_Set.htm")
            Case Else
                MessageBox.Show("Additional cases need to be handled in Welcome; lnkLink_Click", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub Welcome_Beta_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        AddEventHandlers()
        ' Reapplies the stored Stop After value, which may have arrived before DFMRules filled the
        ' list. Handlers are now attached, so a changed selection is reported through
        ' cboComboBox_SelectedIndexChanged.
        If cboStopAfter.Items.Contains(m_StopAfter) Then
            cboStopAfter.SelectedItem = m_StopAfter
        End If
        ' Stop After is editable only in automatic mode, matching the enabling in
        ' optRadioButton_CheckedChanged.
        If optAutomatic.Checked = False Then
            cboStopAfter.Enabled = False
        Else
            cboStopAfter.Enabled = True
        End If
    End Sub

#End Region

#Region " Public methods "

    Private Sub PopulateStopAfterComboBox()
        ' Clears before adding, so repeated DFMRules assignments do not append duplicates. Item
        ' order follows the collection.
        If cboStopAfter.Items.Count <> 0 Then cboStopAfter.Items.Clear()
        For Each str As String In m_DFMRules
            cboStopAfter.Items.Add(str)
        Next
    End Sub

    ''' <summary>
    ''' Carries one setting as a name/value string pair. Both parts are fixed at construction and
    ''' read-only afterwards.
    ''' </summary>
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Private m_PropertyToSet As String
        Private m_PropertyValue As String

        Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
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

    ''' <summary>
    ''' Subscribers receive this control as the sender, plus the pair.
    ''' </summary>
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    ''' <summary>
    ''' Every setting change in this control goes out through this method. With no subscriber
    ''' attached, RaiseEvent does nothing, so changes made before the host subscribes are not
    ''' delivered.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue))
    End Sub

#End Region

End Class
