' Hosts a window that steps through the errors and warnings of the DFM rule named in its title,
' one item per step. The owner fills two parallel collections before Load: error markers
' ('|'-separated) and label details. It also sets the counts and the temp folder. Load then places
' the matching detail panel and shows the first item. Each step advances the 1-based
' intErrorNumber, makes the item's layer visible, updates the panel and message label, and raises
' WF_DFMResults_Event with comma-separated commands. Replies come back through ProcessDFMResults,
' and property changes go out through SetEZPCBQuoteProperty_Event. For the drill-tools rule the
' lists are filtered while open and restored on closing.
Imports System.Collections.ObjectModel
Imports System.IO

''' <summary>
''' Every decision in this form keys on Me.Text, so the owner must set the title to one of the exact
''' "DFM Errors - ..." strings tested below. Any other title reaches the programmer alerts in
''' ActivatePanel and ShowMyNextError.
''' </summary>
Public Class frmShowNextError
    ''' <summary>
    ''' Carries one outbound request: EnableInterface holds "Yes", "No" or an empty string in this
    ''' form's calls. DFMRule holds a comma-separated command whose first token names the action. It
    ''' derives from CancelEventArgs, but this form does not read Cancel after raising the event.
    ''' </summary>
    Public Class WF_DFMResults_EventArgs
        Inherits System.ComponentModel.CancelEventArgs

        ''' <summary>
        ''' Set once in the constructor and exposed read-only, so a handler cannot change the
        ''' request it receives.
        ''' </summary>
        Private m_EnableInterface As String
        Private m_DFMRule As String

        Public Sub New(ByVal EnableInterface As String, ByVal DFMRule As String)
            Me.m_EnableInterface = EnableInterface
            Me.m_DFMRule = DFMRule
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
    ''' <summary>
    ''' Name/value pair sent to the owner. The names used here are "Location" (value "X | Y"),
    ''' "SelectedDFMRuleName" and "RecalculateErrorMargins" (value "title | value").
    ''' </summary>
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Private m_PropertyToSet As String
        Private m_PropertyValue As String

        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            Me.m_PropertyToSet = PropertyToSet
            Me.m_PropertyValue = PropertyValue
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
    ''' Signature of SetEZPCBQuoteProperty_Event; handlers receive this form as sender.
    ''' </summary>
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
    ''' <summary>
    ''' Signature of WF_DFMResults_Event, the single channel for every command this form sends
    ''' outward.
    ''' </summary>
    Public Delegate Sub WF_DFMResults_EventHandler(ByVal sender As Object, ByVal e As WF_DFMResults_EventArgs)

    ''' <summary>
    ''' Reply lines from the "GetF10LayerNames" command, each read by GetLayerNumberOf as "number,
    ''' name, type" split on commas. It is replaced on each reply and stays cached between calls.
    ''' </summary>
    Dim cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' One panel per rule, created with the form and reused for its lifetime. ActivatePanel
    ''' reparents the one matching the title into pnlDetails_Top, so any state a panel keeps
    ''' survives collapsing and re-expanding the details.
    ''' </summary>
    Dim pnlHoleSpacing As New ShowNextError_HoleSpacing
    Dim pnlIntersectingHoles As New ShowNextError_IntersectingHoles
    Dim pnlOutlineIsUnbrokenPath As New ShowNextError_OutlineIsUnbrokenPath
    Dim pnlOnlyNCTools As New ShowNextError_OnlyNCTools
    Dim pnlMinimumTraceWidth As New ShowNextError_MinimumTraceWidth
    Dim pnlMinimumSpacing As New ShowNextError_MinimumSpacing
    Dim pnlMinimumEdgeClearance As New ShowNextError_MinimumEdgeClearance
    Dim pnlDrillVoids As New ShowNextError_DrillVoids
    Dim pnlMinimumDrillClearance As New ShowNextError_MinimumDrillClearance
    Dim pnlMinimumDrillPad As New ShowNextError_MinimumDrillPad
    Dim pnlMinimumCharacterSpacing As New ShowNextError_MinimumCharacterSpacing
    Dim pnlMinimumCharacterThickness As New ShowNextError_MinimumCharacterThickness

    ''' <summary>
    ''' Layer number last sent with "SetLayerVisibility, Only". ShowMyNextError compares against it
    ''' so consecutive items on the same layer do not resend the command. It starts empty, so the
    ''' first item always sends it.
    ''' </summary>
    Dim strErrorLayerNumber As String = ""
    Dim strSelectedPCBVendor As String = ""

    ''' <summary>
    ''' Field used both as the label text built for the current item and as the loop variable of
    ''' several For Each loops in other methods. Any of those loops overwrites it.
    ''' </summary>
    Dim strNextError As String = ""
    Dim astrNextErrorDetails() As String
    ''' <summary>
    ''' 1-based position of the shown item in both m_cstrErrorMarkers and m_cstrLabelDetails; the
    ''' collections are indexed with intErrorNumber - 1. Zero means nothing has been shown yet, so
    ''' the first step lands on 1. Panels can set it directly through "SetErrorNumber".
    ''' </summary>
    Dim intErrorNumber As Integer = 0
    ''' <summary>
    ''' Range from the cost-type panels' GetStartIndex/GetEndIndex. A start of -1 means the selected
    ''' cost type has no items.
    ''' </summary>
    Dim intStartIndex As Integer = 0
    Dim intEndIndex As Integer = 0
    ''' <summary>
    ''' The "x of y" pair shown to the user: the position within the chosen kind (errors or
    ''' warnings) and the total of that kind.
    ''' </summary>
    Dim intCurrentValue As Integer = 0
    Dim intFinalValue As Integer = 0
    Dim strDFMMessage As String = ""
    Dim strErrorMarker As String = ""
    Dim astrErrorMarkerParts() As String

    ''' <summary>
    ''' Used only to write ErrorMarkers.txt for the cost-type rules; it receives the tier quantities
    ''' and TempDirectory first.
    ''' </summary>
    Dim m_DFMUC As DFMUserControl = New DFMUserControl

    ''' <summary>
    ''' Full, unfiltered copies of the marker and label lists, kept while the drill-tools rule shows
    ''' only one category. SeparateCollections filters from these, and FormClosing writes them back
    ''' into the owner's collections.
    ''' </summary>
    Dim cstrCopyOfErrors As New Collection(Of String)
    Dim cstrCopyOfLabelDetails As New Collection(Of String)
    Dim intLoop As Integer = 0
    ''' <summary>
    ''' Collapsed and expanded window heights. Load recomputes both from the screen DPI in
    ''' SetVerticalSizes, so values assigned through the properties before Load are replaced.
    ''' </summary>
    Dim m_VerticalSize_Small As Integer = 61
    Dim m_VerticalSize_Large As Integer = 425
    Dim m_OpenExpanded As Boolean = False


    Dim m_cstrDFMResults As New Collection(Of String)

    ''' <summary>
    ''' Background colours for the count labels: the first for a zero count, the second for errors,
    ''' the third for warnings.
    ''' </summary>
    Dim m_clrZeroErrorsOrWarnings As Color = Color.FromArgb(&H80, &HFF, &H80)
    Dim m_clrErrors As Color = Color.FromArgb(&HFF, &H80, &H80)
    Dim m_clrWarnings As Color = Color.FromArgb(&HFF, &HFF, &H80)


    ''' <summary>
    ''' 1-based inclusive range that the checkbox-driven rules cycle through in ShowMyNextError; it
    ''' is recomputed on every step from the checkbox states.
    ''' </summary>
    Private m_StartIndex As Integer = 0
    Private m_EndIndex As Integer = 0
    ''' <summary>
    ''' Parallel to m_cstrErrorMarkers: entry i describes marker i. Both are assigned by reference
    ''' through their properties, so the Clear/Add calls in SeparateCollections and FormClosing
    ''' change the owner's own collection objects.
    ''' </summary>
    Private m_cstrLabelDetails As Collection(Of String) = New Collection(Of String)
    Private m_cstrErrorMarkers As Collection(Of String) = New Collection(Of String)
    ''' <summary>
    ''' Totals supplied by the owner. Warnings follow the errors in the collections, so positions
    ''' 1..ErrorCount are errors and ErrorCount+1..ErrorCount+WarningCount are warnings.
    ''' </summary>
    Private m_ErrorCount As Integer = 0
    Private m_WarningCount As Integer = 0
    ''' <summary>
    ''' Per-cost-tier counts used only by the trace-width and spacing rules. Those rules treat tiers
    ''' cumulatively, so "MediumCost" displays highest plus medium.
    ''' </summary>
    Private m_ErrorCount_LowestCost As Integer = 0
    Private m_ErrorCount_MediumCost As Integer = 0
    Private m_ErrorCount_HighestCost As Integer = 0
    Private m_WarningCount_LowestCost As Integer = 0
    Private m_WarningCount_MediumCost As Integer = 0
    Private m_WarningCount_HighestCost As Integer = 0
    ''' <summary>
    ''' Folder that receives HolesToDelete.txt and HolesToAdd.txt, joined with a backslash. It is
    ''' also handed to every panel that takes markers and to m_DFMUC.
    ''' </summary>
    Private m_TempDirectory As String = ""
    ''' <summary>
    ''' Cost tier handed to the trace-width and spacing panels on activation: "", "LowestCost",
    ''' "MediumCost" or "HighestCost".
    ''' </summary>
    Private m_SelectedCostType As String = ""
    Private m_SelectedDFMRuleName As String = ""
    ''' <summary>
    ''' Saved window position as "X | Y". Load splits it on '|' and converts both parts with CInt.
    ''' </summary>
    Private m_MyLocation As String = ""

    Dim cstrDrillInfo As New Collection(Of String)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Property VerticalSize_Small() As Integer
        Get
            Return m_VerticalSize_Small
        End Get
        Set(ByVal Value As Integer)
            m_VerticalSize_Small = Value
        End Set
    End Property

    Public Property VerticalSize_Large() As Integer
        Get
            Return m_VerticalSize_Large
        End Get
        Set(ByVal Value As Integer)
            m_VerticalSize_Large = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, Load clicks the show/hide button so the window opens at the expanded height with
    ''' its panel active.
    ''' </summary>
    Public Property OpenExpanded() As Boolean
        Get
            Return m_OpenExpanded
        End Get
        Set(ByVal Value As Boolean)
            m_OpenExpanded = Value
        End Set
    End Property

    ''' <summary>
    ''' An empty value is stored as "100 | 100", so assigning "" gives a default position. If the
    ''' property is never assigned, the field stays empty and Load keeps the designer's position.
    ''' </summary>
    Public Property MyLocation() As String
        Get
            Return m_MyLocation
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                m_MyLocation = "100 | 100"
            Else
                m_MyLocation = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned by reference; this form itself does not read it.
    ''' </summary>
    Public Property DFMResultsCollection() As Collection(Of String)
        Get
            Return m_cstrDFMResults
        End Get
        Set(ByVal Value As Collection(Of String))
            m_cstrDFMResults = Value
        End Set
    End Property

    ''' <summary>
    ''' The same object the owner passes in is used, and later cleared or refilled, here; no copy is
    ''' made.
    ''' </summary>
    Public Property LabelDetailsCollection() As Collection(Of String)
        Get
            Return m_cstrLabelDetails
        End Get
        Set(ByVal value As Collection(Of String))
            m_cstrLabelDetails = value
        End Set
    End Property

    ''' <summary>
    ''' Also handed by reference to several detail panels in ActivatePanel, so they and this form
    ''' share one marker list.
    ''' </summary>
    Public Property ErrorMarkersCollection() As Collection(Of String)
        Get
            Return m_cstrErrorMarkers
        End Get
        Set(ByVal value As Collection(Of String))
            m_cstrErrorMarkers = value
        End Set
    End Property

    ''' <summary>
    ''' Total errors, compared against zero throughout to decide between "No Errors" displays and
    ''' stepping.
    ''' </summary>
    Public Property ErrorCount() As Integer
        Get
            Return m_ErrorCount
        End Get
        Set(ByVal value As Integer)
            m_ErrorCount = value
        End Set
    End Property

    Public Property ErrorCount_LowestCost() As Integer
        Get
            Return m_ErrorCount_LowestCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorCount_LowestCost = value
        End Set
    End Property

    Public Property ErrorCount_MediumCost() As Integer
        Get
            Return m_ErrorCount_MediumCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorCount_MediumCost = value
        End Set
    End Property

    Public Property ErrorCount_HighestCost() As Integer
        Get
            Return m_ErrorCount_HighestCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorCount_HighestCost = value
        End Set
    End Property

    Public Property WarningCount() As Integer
        Get
            Return m_WarningCount
        End Get
        Set(ByVal value As Integer)
            m_WarningCount = value
        End Set
    End Property

    Public Property WarningCount_LowestCost() As Integer
        Get
            Return m_WarningCount_LowestCost
        End Get
        Set(ByVal value As Integer)
            m_WarningCount_LowestCost = value
        End Set
    End Property

    Public Property WarningCount_MediumCost() As Integer
        Get
            Return m_WarningCount_MediumCost
        End Get
        Set(ByVal value As Integer)
            m_WarningCount_MediumCost = value
        End Set
    End Property

    Public Property WarningCount_HighestCost() As Integer
        Get
            Return m_WarningCount_HighestCost
        End Get
        Set(ByVal value As Integer)
            m_WarningCount_HighestCost = value
        End Set
    End Property

    ''' <summary>
    ''' Expected to be a folder path without a trailing backslash, because "\HolesToDelete.txt" is
    ''' appended directly.
    ''' </summary>
    Public Property TempDirectory() As String
        Get
            Return m_TempDirectory
        End Get
        Set(ByVal value As String)
            m_TempDirectory = value
        End Set
    End Property

    Public Property SelectedCostType() As String
        Get
            Return m_SelectedCostType
        End Get
        Set(ByVal value As String)
            m_SelectedCostType = value
        End Set
    End Property

    ''' <summary>
    ''' Sent back to the owner unchanged by the update button and by a panel's "ReCheck" request.
    ''' </summary>
    Public Property SelectedDFMRuleName() As String
        Get
            Return m_SelectedDFMRuleName
        End Get
        Set(ByVal value As String)
            m_SelectedDFMRuleName = value
        End Set
    End Property

    ''' <summary>
    ''' Called by the owner after it has changed the counts or lists. It sets the next step back to
    ''' the first item when errors remain. For the drill-tools rule it also re-copies and re-filters
    ''' the lists, then shows the next item.
    ''' </summary>
    Public Sub UpdateErrorAndWarningCountAndContinue()

        'The counting changes have already been made by the form that calls this form.
        If ErrorCount <> 0 Then
            ' With intErrorNumber at 0, the stepping code below lands on the first item of
            ' whatever range applies. When ErrorCount is 0 the old number is kept, and
            ' ShowMyNextError takes the "no errors" path if warnings are also 0.
            intErrorNumber = 0
        End If

        Select Case Me.Text
            Case "DFM Errors - Only Drill Tools On Drill Layers"
                'If a drill layer has non-PTH or non-Unmapped tools, ALL tools on that layer will get deleted
                If m_cstrErrorMarkers.Count = 0 Then
                    ' An empty marker list shows "No Errors" first, but the code still continues
                    ' below and rebuilds the copies.
                    pnlOnlyNCTools.UpdateLabels("No Errors")
                End If

                'Copy the ErrorCollection to cstrCopyOfErrors and clean it up
                If cstrCopyOfErrors.Count <> 0 Then
                    ' The copies are rebuilt from the current lists, which become the new baseline
                    ' that SeparateCollections filters and FormClosing restores.
                    cstrCopyOfErrors.Clear()
                End If
                If cstrCopyOfLabelDetails.Count <> 0 Then
                    cstrCopyOfLabelDetails.Clear()
                End If
                For Each strNextError In m_cstrErrorMarkers
                    cstrCopyOfErrors.Add(strNextError)
                Next
                For Each strNextError In m_cstrLabelDetails
                    cstrCopyOfLabelDetails.Add(strNextError)
                Next

                ' The panel's current category decides which subset of the rebuilt copies becomes
                ' the working list.
                Dim strErrorTypeToDisplay As String = pnlOnlyNCTools.ErrorTypeToDisplay
                SeparateCollections(strErrorTypeToDisplay)
        End Select
        ' Runs for every title after the block above, so the display reflects the updated counts
        ' immediately.
        ShowMyNextError(Me.Text)

    End Sub
    ''' <summary>
    ''' Called once from Load. All six toolbar buttons share tsbButton_Click, which dispatches on
    ''' the button's Name. Calling this method again would attach duplicate handlers and act twice
    ''' per click.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler tsbShowNext.Click, AddressOf tsbButton_Click
        AddHandler tsbZoomIn.Click, AddressOf tsbButton_Click
        AddHandler tsbZoomOut.Click, AddressOf tsbButton_Click
        AddHandler tsbZoomHome.Click, AddressOf tsbButton_Click
        AddHandler tsbUpdateErrors.Click, AddressOf tsbButton_Click
        AddHandler tsbShowHideDetails.Click, AddressOf tsbButton_Click
        AddHandler Me.MouseEnter, AddressOf Me_MouseEnter
        AddHandler tsTop.MouseEnter, AddressOf tsTop_MouseEnter

    End Sub

    Public Event WF_DFMResults_Event As WF_DFMResults_EventHandler
    ''' <summary>
    ''' RaiseEvent runs the handlers before returning. Later code reads replies (cstrLayerNames,
    ''' cstrDrillInfo) straight after raising, so it relies on a handler passing the reply to
    ''' ProcessDFMResults within this call.
    ''' </summary>
    Public Sub WF_DFMResults(ByVal EnableInterface As String, ByVal DFMRule As String)
        ' Raise a DFMResults event.
        Dim DFMResultsArgs As New WF_DFMResults_EventArgs(EnableInterface, DFMRule)
        RaiseEvent WF_DFMResults_Event(Me, DFMResultsArgs)
    End Sub
    ''' <summary>
    ''' Relays a detail panel's request outward unchanged, so panels reach the listener through this
    ''' form.
    ''' </summary>
    Private Sub ShowNextError_EventRaised(ByVal sender As Object, ByVal e As ShowNextError.WaitFor_DFMResults_EventArgs)
        WF_DFMResults(e.EnableInterface, e.DFMRule)
    End Sub

    ''' <summary>
    ''' DirectCast requires the sender to be a ToolStripButton. Dispatch is by control Name, so
    ''' renaming a button in the designer sends its clicks to the Case Else alert.
    ''' </summary>
    Private Sub tsbButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim tsb As ToolStripButton = DirectCast(sender, ToolStripButton)
        Select Case tsb.Name
            Case "tsbShowNext"
                Dim strTitle As String = Me.Text
                ShowMyNextError(strTitle)
            Case "tsbZoomIn"
                ' The three zoom buttons send one "ZoomIn" command whose second token is True,
                ' False or Home; ProcessDFMResults ignores its reply.
                WF_DFMResults("No", "ZoomIn, True")
            Case "tsbZoomOut"
                WF_DFMResults("No", "ZoomIn, False")
            Case "tsbZoomHome"
                WF_DFMResults("No", "ZoomIn, Home")
            Case "tsbUpdateErrors"
                ' The update button forwards the current rule name to the owner through the
                ' property event rather than re-stepping here.
                SetEZPCBQuoteProperty("SelectedDFMRuleName", SelectedDFMRuleName)
            Case "tsbShowHideDetails"
                Dim intHeight As Integer

                ' The button's ImageIndex doubles as the expand state: 4 (set in
                ' AssignToolStripButtonImages) means collapsed and 5 means expanded. Changing
                ' those images also changes this test.
                If tsbShowHideDetails.ImageIndex = 4 Then
                    tsbShowHideDetails.ImageIndex = 5
                    intHeight = m_VerticalSize_Large
                    Me.Height = intHeight
                    ' Expanding re-runs ActivatePanel so the panel receives the latest counts.
                    ' Collapsing only shrinks the window and leaves the panel in place.
                    ActivatePanel(Me.Text)
                Else
                    tsbShowHideDetails.ImageIndex = 4
                    intHeight = m_VerticalSize_Small
                    Me.Height = intHeight
                End If
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmShowNextError; tsbButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Select
    End Sub

    ''' <summary>
    ''' Refreshing and focusing on mouse entry lets the toolbar respond without an extra click to
    ''' activate the window.
    ''' </summary>
    Private Sub Me_MouseEnter(ByVal sender As Object, ByVal ea As EventArgs)
        Me.Refresh()
        Me.Focus()
    End Sub

    Private Sub tsTop_MouseEnter(ByVal sender As Object, ByVal ea As EventArgs)
        Me.Refresh()
        tsTop.Focus()
    End Sub
    ''' <summary>
    ''' Clears the details area, then docks the panel for the current title into it. It pushes that
    ''' panel's counts, markers and temp folder, and colours its count labels. Three titles ("Drill
    ''' Data Is Correct Size", "Only Preset Sizes", "Hole Density") have empty cases and leave the
    ''' area empty.
    ''' </summary>
    Private Sub ActivatePanel(ByVal strTitle As String)
        ' Clear only detaches the child panels; they are fields and are reattached on a later
        ' activation.
        If Me.pnlDetails_Top.Controls.Count <> 0 Then Me.pnlDetails_Top.Controls.Clear()

        Select Case strTitle
            Case "DFM Errors - Outline Is Unbroken Path"
                pnlOutlineIsUnbrokenPath.Parent = pnlDetails_Top
                pnlOutlineIsUnbrokenPath.Dock = DockStyle.Fill

                pnlOutlineIsUnbrokenPath.BringToFront()


                ' This panel receives only ErrorCount; warnings and markers are not passed to it.
                pnlOutlineIsUnbrokenPath.ErrorCount = ErrorCount
                If ErrorCount = 0 Then
                    pnlOutlineIsUnbrokenPath.UpdateLabels("No Errors")
                End If
            ' For this rule the first activation also copies and filters the lists.
            ' AlreadyBeenActivated guards that block, so the SetMainFormProperty handler is added
            ' once without the remove-then-add used for other panels.
            Case "DFM Errors - Only Drill Tools On Drill Layers"
                pnlOnlyNCTools.Parent = pnlDetails_Top
                pnlOnlyNCTools.Dock = DockStyle.Fill
                pnlOnlyNCTools.BringToFront()
                pnlOnlyNCTools.ErrorCount = ErrorCount
                If pnlOnlyNCTools.ErrorCount = 0 Then
                    pnlOnlyNCTools.UpdateLabels("No Errors")
                    Me.lblDFM_Message.Text = ""
                Else
                    ' IMPORTANT NOTE: THIS IF STATEMENT REQUIRES NO SEPARATION 
                    ' WHEN EXECUTED AFTER PROCESSING IS COMPLETED BY THE MasterController
                    If pnlOnlyNCTools.AlreadyBeenActivated = False Then
                        AddHandler pnlOnlyNCTools.SetMainFormProperty_Event, AddressOf SetMainFormProperty_EventRaised_FromShowNextError
                        ' The copies are reset to the full lists before filtering, so they hold
                        ' every category, not a subset left from earlier.
                        If cstrCopyOfErrors.Count <> 0 Then
                            cstrCopyOfErrors.Clear()
                        End If
                        If cstrCopyOfLabelDetails.Count <> 0 Then
                            cstrCopyOfLabelDetails.Clear()
                        End If
                        If Me.m_cstrErrorMarkers.Count = 0 Then
                            pnlOnlyNCTools.UpdateLabels("No Errors Found")
                        Else
                            For Each strNextError In m_cstrErrorMarkers
                                cstrCopyOfErrors.Add(strNextError)
                            Next
                            For Each strNextError In m_cstrLabelDetails
                                cstrCopyOfLabelDetails.Add(strNextError)
                            Next

                            ' The panel's chosen category selects the subset; SeparateCollections
                            ' also sets the panel's per-category counts.
                            Dim strErrorTypeToDisplay As String = pnlOnlyNCTools.ErrorTypeToDisplay
                            SeparateCollections(strErrorTypeToDisplay)
                        End If
                        ' Set even when the list was empty, so a later activation skips this
                        ' block.
                        pnlOnlyNCTools.AlreadyBeenActivated = True
                    End If


                End If
            Case "DFM Errors - Drill Data Is Correct Size"

            Case "DFM Errors - Only Preset Sizes"

            Case "DFM Errors - Hole Spacing"
                ' Hole Spacing wires only the results relay; this panel's property event is not
                ' connected here.
                pnlHoleSpacing.Parent = pnlDetails_Top
                pnlHoleSpacing.Dock = DockStyle.Fill
                RemoveHandler pnlHoleSpacing.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlHoleSpacing.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                pnlHoleSpacing.BringToFront()

                pnlHoleSpacing.ErrorCount = ErrorCount
                pnlHoleSpacing.WarningCount = WarningCount
                ' The panel receives the same marker collection object, not a copy.
                pnlHoleSpacing.ErrorMarkersCollection = ErrorMarkersCollection
                pnlHoleSpacing.TempDirectory = TempDirectory
                If ErrorCount = 0 And WarningCount = 0 Then
                    pnlHoleSpacing.UpdateLabels("No Errors or Warnings")
                End If

            ' Intersecting Holes gets no counts, markers or handlers; it only receives label text
            ' later from ShowMyNextError.
            Case "DFM Errors - Intersecting Holes"
                pnlIntersectingHoles.Parent = pnlDetails_Top
                pnlIntersectingHoles.Dock = DockStyle.Fill

                pnlIntersectingHoles.BringToFront()


                If ErrorCount = 0 Then
                    pnlIntersectingHoles.UpdateLabels("No Errors")
                End If
            Case "DFM Errors - Hole Density"


            ' The counts and cost type are pushed before the panel is reparented and wired. The
            ' label code below reads pnlMinimumTraceWidth.SelectedCostType, so it sees the value
            ' just assigned.
            Case "DFM Errors - Minimum Trace Width"
                pnlMinimumTraceWidth.ErrorCount = ErrorCount
                pnlMinimumTraceWidth.ErrorCount_LowestCost = ErrorCount_LowestCost
                pnlMinimumTraceWidth.ErrorCount_MediumCost = ErrorCount_MediumCost
                pnlMinimumTraceWidth.ErrorCount_HighestCost = ErrorCount_HighestCost
                pnlMinimumTraceWidth.WarningCount = WarningCount
                pnlMinimumTraceWidth.WarningCount_LowestCost = WarningCount_LowestCost
                pnlMinimumTraceWidth.WarningCount_MediumCost = WarningCount_MediumCost
                pnlMinimumTraceWidth.WarningCount_HighestCost = WarningCount_HighestCost
                pnlMinimumTraceWidth.ErrorMarkersCollection = ErrorMarkersCollection
                pnlMinimumTraceWidth.TempDirectory = TempDirectory
                pnlMinimumTraceWidth.SelectedCostType = m_SelectedCostType
                pnlMinimumTraceWidth.Parent = pnlDetails_Top
                pnlMinimumTraceWidth.Dock = DockStyle.Fill
                ' ActivatePanel runs again each time the details open, so each handler is
                ' removed before it is added and stays attached once.
                RemoveHandler pnlMinimumTraceWidth.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlMinimumTraceWidth.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                RemoveHandler pnlMinimumTraceWidth.SetMainFormProperty_Event, AddressOf SetMainFormProperty_EventRaised_FromShowNextError
                AddHandler pnlMinimumTraceWidth.SetMainFormProperty_Event, AddressOf SetMainFormProperty_EventRaised_FromShowNextError

                pnlMinimumTraceWidth.BringToFront()


                'Update the error labels
                If ErrorCount <> 0 Then
                    Select Case (pnlMinimumTraceWidth.SelectedCostType)
                        ' An empty cost type is displayed as the highest tier. For example, with
                        ' ErrorCount_HighestCost 1 the label reads "1 Error", and with 2 it reads
                        ' "2 Errors".
                        Case "", "HighestCost" 'Probably the first time this started running for this session.
                            If ErrorCount_HighestCost <> 0 Then
                                pnlMinimumTraceWidth.lblErrors.BackColor = m_clrErrors
                                If ErrorCount_HighestCost = 1 Then
                                    pnlMinimumTraceWidth.lblErrors.Text = ErrorCount_HighestCost.ToString & " Error"
                                Else
                                    pnlMinimumTraceWidth.lblErrors.Text = ErrorCount_HighestCost.ToString & " Errors"
                                End If
                            Else
                                ' With no items in the chosen tier only the colour changes; the
                                ' label keeps whatever text it already had.
                                pnlMinimumTraceWidth.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                        Case "LowestCost"
                            If ErrorCount_LowestCost <> 0 Then
                                pnlMinimumTraceWidth.lblErrors.BackColor = m_clrErrors
                                If ErrorCount_LowestCost = 1 Then
                                    pnlMinimumTraceWidth.lblErrors.Text = ErrorCount.ToString & " Error"
                                Else
                                    pnlMinimumTraceWidth.lblErrors.Text = ErrorCount.ToString & " Errors"
                                End If
                            Else
                                pnlMinimumTraceWidth.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                        ' Tiers are cumulative: "MediumCost" shows highest plus medium. For
                        ' example, 2 highest and 3 medium give "5 Errors". The singular test looks
                        ' only at the medium count.
                        Case "MediumCost"
                            If ErrorCount_MediumCost <> 0 Then
                                pnlMinimumTraceWidth.lblErrors.BackColor = m_clrErrors
                                If ErrorCount_MediumCost = 1 Then
                                    pnlMinimumTraceWidth.lblErrors.Text = (ErrorCount_HighestCost + ErrorCount_MediumCost).ToString & " Error"
                                Else
                                    pnlMinimumTraceWidth.lblErrors.Text = (ErrorCount_HighestCost + ErrorCount_MediumCost).ToString & " Errors"
                                End If
                            Else
                                pnlMinimumTraceWidth.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                    End Select
                Else
                    ' With no errors at all the label gets both the zero colour and an explicit "0
                    ' Errors".
                    pnlMinimumTraceWidth.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumTraceWidth.lblErrors.Text = "0 Errors"
                End If
                ' Warnings follow the same tier rules as errors, with the warning colour and the
                ' warning counts.
                If WarningCount <> 0 Then
                    Select Case (pnlMinimumTraceWidth.SelectedCostType)
                        Case "", "HighestCost" 'Probably the first time this started running for this session.
                            If WarningCount_HighestCost <> 0 Then
                                pnlMinimumTraceWidth.lblWarnings.BackColor = m_clrWarnings
                                If WarningCount_HighestCost = 1 Then
                                    pnlMinimumTraceWidth.lblWarnings.Text = WarningCount_HighestCost.ToString & " Warning"
                                Else
                                    pnlMinimumTraceWidth.lblWarnings.Text = WarningCount_HighestCost.ToString & " Warnings"
                                End If
                            Else
                                pnlMinimumTraceWidth.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                        Case "LowestCost"
                            If WarningCount_LowestCost <> 0 Then
                                pnlMinimumTraceWidth.lblWarnings.BackColor = m_clrWarnings
                                If WarningCount_LowestCost = 1 Then
                                    pnlMinimumTraceWidth.lblWarnings.Text = WarningCount.ToString & " Warning"
                                Else
                                    pnlMinimumTraceWidth.lblWarnings.Text = WarningCount.ToString & " Warnings"
                                End If
                            Else
                                pnlMinimumTraceWidth.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                        Case "MediumCost"
                            If WarningCount_MediumCost <> 0 Then
                                pnlMinimumTraceWidth.lblWarnings.BackColor = m_clrWarnings
                                If WarningCount_MediumCost = 1 Then
                                    pnlMinimumTraceWidth.lblWarnings.Text = (WarningCount_HighestCost + WarningCount_MediumCost).ToString & " Warning"
                                Else
                                    pnlMinimumTraceWidth.lblWarnings.Text = (WarningCount_HighestCost + WarningCount_MediumCost).ToString & " Warnings"
                                End If
                            Else
                                pnlMinimumTraceWidth.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                    End Select
                Else
                    pnlMinimumTraceWidth.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumTraceWidth.lblWarnings.Text = "0 Warnings"
                End If

                ' Both totals at zero replace the panel's detail text with a single message.
                If ErrorCount = 0 And WarningCount = 0 Then
                    pnlMinimumTraceWidth.UpdateLabels("No Errors or Warnings")
                End If

            ' Minimum Spacing mirrors the trace-width block line for line, including the
            ' cumulative tiers, so a change to one usually belongs in both.
            Case "DFM Errors - Minimum Spacing"
                pnlMinimumSpacing.ErrorCount = ErrorCount
                pnlMinimumSpacing.ErrorCount_LowestCost = ErrorCount_LowestCost
                pnlMinimumSpacing.ErrorCount_MediumCost = ErrorCount_MediumCost
                pnlMinimumSpacing.ErrorCount_HighestCost = ErrorCount_HighestCost
                pnlMinimumSpacing.WarningCount = WarningCount
                pnlMinimumSpacing.WarningCount_LowestCost = WarningCount_LowestCost
                pnlMinimumSpacing.WarningCount_MediumCost = WarningCount_MediumCost
                pnlMinimumSpacing.WarningCount_HighestCost = WarningCount_HighestCost
                pnlMinimumSpacing.ErrorMarkersCollection = ErrorMarkersCollection
                pnlMinimumSpacing.TempDirectory = TempDirectory
                pnlMinimumSpacing.SelectedCostType = m_SelectedCostType
                pnlMinimumSpacing.Parent = pnlDetails_Top
                pnlMinimumSpacing.Dock = DockStyle.Fill
                RemoveHandler pnlMinimumSpacing.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlMinimumSpacing.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                RemoveHandler pnlMinimumSpacing.SetMainFormProperty_Event, AddressOf SetMainFormProperty_EventRaised_FromShowNextError
                AddHandler pnlMinimumSpacing.SetMainFormProperty_Event, AddressOf SetMainFormProperty_EventRaised_FromShowNextError

                pnlMinimumSpacing.BringToFront()


                'Update the error labels
                If ErrorCount <> 0 Then
                    Select Case (pnlMinimumSpacing.SelectedCostType)
                        Case "", "HighestCost" 'Probably the first time this started running for this session.
                            If ErrorCount_HighestCost <> 0 Then
                                pnlMinimumSpacing.lblErrors.BackColor = m_clrErrors
                                If ErrorCount_HighestCost = 1 Then
                                    pnlMinimumSpacing.lblErrors.Text = ErrorCount_HighestCost.ToString & " Error"
                                Else
                                    pnlMinimumSpacing.lblErrors.Text = ErrorCount_HighestCost.ToString & " Errors"
                                End If
                            Else
                                pnlMinimumSpacing.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                        Case "LowestCost"
                            If ErrorCount_LowestCost <> 0 Then
                                pnlMinimumSpacing.lblErrors.BackColor = m_clrErrors
                                If ErrorCount_LowestCost = 1 Then
                                    pnlMinimumSpacing.lblErrors.Text = ErrorCount.ToString & " Error"
                                Else
                                    pnlMinimumSpacing.lblErrors.Text = ErrorCount.ToString & " Errors"
                                End If
                            Else
                                pnlMinimumSpacing.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                        Case "MediumCost"
                            If ErrorCount_MediumCost <> 0 Then
                                pnlMinimumSpacing.lblErrors.BackColor = m_clrErrors
                                If ErrorCount_MediumCost = 1 Then
                                    pnlMinimumSpacing.lblErrors.Text = (ErrorCount_HighestCost + ErrorCount_MediumCost).ToString & " Error"
                                Else
                                    pnlMinimumSpacing.lblErrors.Text = (ErrorCount_HighestCost + ErrorCount_MediumCost).ToString & " Errors"
                                End If
                            Else
                                pnlMinimumSpacing.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                    End Select
                Else
                    pnlMinimumSpacing.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumSpacing.lblErrors.Text = "0 Errors"
                End If
                If WarningCount <> 0 Then
                    Select Case (pnlMinimumSpacing.SelectedCostType)
                        Case "", "HighestCost" 'Probably the first time this started running for this session.
                            If WarningCount_HighestCost <> 0 Then
                                pnlMinimumSpacing.lblWarnings.BackColor = m_clrWarnings
                                If WarningCount_HighestCost = 1 Then
                                    pnlMinimumSpacing.lblWarnings.Text = WarningCount_HighestCost.ToString & " Warning"
                                Else
                                    pnlMinimumSpacing.lblWarnings.Text = WarningCount_HighestCost.ToString & " Warnings"
                                End If
                            Else
                                pnlMinimumSpacing.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                        Case "LowestCost"
                            If WarningCount_LowestCost <> 0 Then
                                pnlMinimumSpacing.lblWarnings.BackColor = m_clrWarnings
                                If WarningCount_LowestCost = 1 Then
                                    pnlMinimumSpacing.lblWarnings.Text = WarningCount.ToString & " Warning"
                                Else
                                    pnlMinimumSpacing.lblWarnings.Text = WarningCount.ToString & " Warnings"
                                End If
                            Else
                                pnlMinimumSpacing.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                        Case "MediumCost"
                            If WarningCount_MediumCost <> 0 Then
                                pnlMinimumSpacing.lblWarnings.BackColor = m_clrWarnings
                                If WarningCount_MediumCost = 1 Then
                                    pnlMinimumSpacing.lblWarnings.Text = (WarningCount_HighestCost + WarningCount_MediumCost).ToString & " Warning"
                                Else
                                    pnlMinimumSpacing.lblWarnings.Text = (WarningCount_HighestCost + WarningCount_MediumCost).ToString & " Warnings"
                                End If
                            Else
                                pnlMinimumSpacing.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                            End If
                    End Select
                Else
                    pnlMinimumSpacing.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumSpacing.lblWarnings.Text = "0 Warnings"
                End If

                If ErrorCount = 0 And WarningCount = 0 Then
                    pnlMinimumSpacing.UpdateLabels("No Errors or Warnings")
                End If
            ' Character thickness has no cost tiers: the labels show the plain totals, e.g. "1
            ' Error" or "3 Errors", with singular only for exactly 1.
            Case "DFM Errors - Minimum Character Thickness"
                pnlMinimumCharacterThickness.Parent = pnlDetails_Top
                pnlMinimumCharacterThickness.Dock = DockStyle.Fill
                RemoveHandler pnlMinimumCharacterThickness.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlMinimumCharacterThickness.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised

                pnlMinimumCharacterThickness.BringToFront()


                pnlMinimumCharacterThickness.ErrorCount = ErrorCount
                pnlMinimumCharacterThickness.WarningCount = WarningCount
                pnlMinimumCharacterThickness.ErrorMarkersCollection = ErrorMarkersCollection
                pnlMinimumCharacterThickness.TempDirectory = TempDirectory
                If ErrorCount <> 0 Then
                    pnlMinimumCharacterThickness.lblErrors.BackColor = m_clrErrors
                    If ErrorCount = 1 Then
                        pnlMinimumCharacterThickness.lblErrors.Text = ErrorCount.ToString & " Error"
                    Else
                        pnlMinimumCharacterThickness.lblErrors.Text = ErrorCount.ToString & " Errors"
                    End If
                Else
                    pnlMinimumCharacterThickness.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumCharacterThickness.lblErrors.Text = "0 Errors"
                End If
                If WarningCount <> 0 Then
                    pnlMinimumCharacterThickness.lblWarnings.BackColor = m_clrWarnings
                    If WarningCount = 1 Then
                        pnlMinimumCharacterThickness.lblWarnings.Text = WarningCount.ToString & " Warning"
                    Else
                        pnlMinimumCharacterThickness.lblWarnings.Text = WarningCount.ToString & " Warnings"
                    End If
                Else
                    pnlMinimumCharacterThickness.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumCharacterThickness.lblWarnings.Text = "0 Warnings"
                End If

                If ErrorCount = 0 And WarningCount = 0 Then
                    pnlMinimumCharacterThickness.UpdateLabels("No Errors or Warnings")
                End If
            ' Two titles share one panel; ShowMyNextError later sets its MSorMW property from the
            ' title before each update.
            Case "DFM Errors - Minimum Character Spacing", "DFM Errors - Minimum Web"
                pnlMinimumCharacterSpacing.Parent = pnlDetails_Top
                pnlMinimumCharacterSpacing.Dock = DockStyle.Fill
                RemoveHandler pnlMinimumCharacterSpacing.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlMinimumCharacterSpacing.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised

                pnlMinimumCharacterSpacing.BringToFront()


                pnlMinimumCharacterSpacing.ErrorCount = ErrorCount
                pnlMinimumCharacterSpacing.WarningCount = WarningCount
                pnlMinimumCharacterSpacing.ErrorMarkersCollection = ErrorMarkersCollection
                pnlMinimumCharacterSpacing.TempDirectory = TempDirectory
                If ErrorCount <> 0 Then
                    pnlMinimumCharacterSpacing.lblErrors.BackColor = m_clrErrors
                    If ErrorCount = 1 Then
                        pnlMinimumCharacterSpacing.lblErrors.Text = ErrorCount.ToString & " Error"
                    Else
                        pnlMinimumCharacterSpacing.lblErrors.Text = ErrorCount.ToString & " Errors"
                    End If
                Else
                    pnlMinimumCharacterSpacing.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumCharacterSpacing.lblErrors.Text = "0 Errors"
                End If
                If WarningCount <> 0 Then
                    pnlMinimumCharacterSpacing.lblWarnings.BackColor = m_clrWarnings
                    If WarningCount = 1 Then
                        pnlMinimumCharacterSpacing.lblWarnings.Text = WarningCount.ToString & " Warning"
                    Else
                        pnlMinimumCharacterSpacing.lblWarnings.Text = WarningCount.ToString & " Warnings"
                    End If
                Else
                    pnlMinimumCharacterSpacing.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumCharacterSpacing.lblWarnings.Text = "0 Warnings"
                End If

                If ErrorCount = 0 And WarningCount = 0 Then
                    pnlMinimumCharacterSpacing.UpdateLabels("No Errors or Warnings")
                End If
            ' The three drill rules (voids, drill clearance, annular ring) receive counts and
            ' markers but no label colouring here. Their "No Errors" text comes from
            ' ShowMyNextError.
            Case "DFM Errors - Drill Voids"
                pnlDrillVoids.Parent = pnlDetails_Top
                pnlDrillVoids.Dock = DockStyle.Fill
                RemoveHandler pnlDrillVoids.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlDrillVoids.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised

                pnlDrillVoids.BringToFront()


                pnlDrillVoids.ErrorCount = ErrorCount
                pnlDrillVoids.WarningCount = WarningCount
                pnlDrillVoids.ErrorMarkersCollection = ErrorMarkersCollection
                pnlDrillVoids.TempDirectory = TempDirectory

            Case "DFM Errors - Minimum Drill Clearance"
                pnlMinimumDrillClearance.Parent = pnlDetails_Top
                pnlMinimumDrillClearance.Dock = DockStyle.Fill
                RemoveHandler pnlMinimumDrillClearance.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlMinimumDrillClearance.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised

                pnlMinimumDrillClearance.BringToFront()


                pnlMinimumDrillClearance.ErrorCount = ErrorCount
                pnlMinimumDrillClearance.WarningCount = WarningCount
                pnlMinimumDrillClearance.ErrorMarkersCollection = ErrorMarkersCollection
                pnlMinimumDrillClearance.TempDirectory = TempDirectory

            ' The annular-ring title is served by pnlMinimumDrillPad.
            Case "DFM Errors - Minimum Annular Ring"
                pnlMinimumDrillPad.Parent = pnlDetails_Top
                pnlMinimumDrillPad.Dock = DockStyle.Fill
                RemoveHandler pnlMinimumDrillPad.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlMinimumDrillPad.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised

                pnlMinimumDrillPad.BringToFront()


                pnlMinimumDrillPad.ErrorCount = ErrorCount
                pnlMinimumDrillPad.WarningCount = WarningCount
                pnlMinimumDrillPad.ErrorMarkersCollection = ErrorMarkersCollection
                pnlMinimumDrillPad.TempDirectory = TempDirectory


            ' Edge clearance colours its labels from the plain totals, like character thickness.
            Case "DFM Errors - Minimum Edge Clearance"
                pnlMinimumEdgeClearance.Parent = pnlDetails_Top
                pnlMinimumEdgeClearance.Dock = DockStyle.Fill
                RemoveHandler pnlMinimumEdgeClearance.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised
                AddHandler pnlMinimumEdgeClearance.WaitFor_DFMResults_Event, AddressOf ShowNextError_EventRaised

                pnlMinimumEdgeClearance.BringToFront()

                pnlMinimumEdgeClearance.ErrorCount = ErrorCount
                pnlMinimumEdgeClearance.WarningCount = WarningCount
                pnlMinimumEdgeClearance.ErrorMarkersCollection = ErrorMarkersCollection
                pnlMinimumEdgeClearance.TempDirectory = TempDirectory

                If ErrorCount <> 0 Then
                    pnlMinimumEdgeClearance.lblErrors.BackColor = m_clrErrors
                    If ErrorCount = 1 Then
                        pnlMinimumEdgeClearance.lblErrors.Text = ErrorCount.ToString & " Error"
                    Else
                        pnlMinimumEdgeClearance.lblErrors.Text = ErrorCount.ToString & " Errors"
                    End If
                Else
                    pnlMinimumEdgeClearance.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumEdgeClearance.lblErrors.Text = "0 Errors"
                End If
                If WarningCount <> 0 Then
                    pnlMinimumEdgeClearance.lblWarnings.BackColor = m_clrWarnings
                    If WarningCount = 1 Then
                        pnlMinimumEdgeClearance.lblWarnings.Text = WarningCount.ToString & " Warning"
                    Else
                        pnlMinimumEdgeClearance.lblWarnings.Text = WarningCount.ToString & " Warnings"
                    End If
                Else
                    pnlMinimumEdgeClearance.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                    pnlMinimumEdgeClearance.lblWarnings.Text = "0 Warnings"
                End If

                If ErrorCount = 0 And WarningCount = 0 Then
                    pnlMinimumEdgeClearance.UpdateLabels("No Errors or Warnings")
                End If

            ' An unknown title leaves the details area empty after the alert, because it was
            ' cleared at the top.
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmShowNextError; ActivatePanel;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Select

    End Sub
    ''' <summary>
    ''' Advances to and displays the next item. It picks intErrorNumber by rule family: cost-type
    ''' rules use the panel range, plain rules cycle all items, and checkbox rules use the checked
    ''' kinds. It then reads the marker, adjusts layer visibility, updates the panel and message,
    ''' and sends the marker as a command.
    ''' </summary>
    Private Sub ShowMyNextError(ByVal strTitle As String)
        ' With both totals zero no marker is read, so empty collections are acceptable on this
        ' path.
        If ErrorCount = 0 And WarningCount = 0 Then
            Me.tstbNumberOfErrors.Text = "No Errors or Warnings"
            Me.lblDFM_Message.Text = ""
            ' This branch tests Me.Text while the rest uses strTitle; every caller passes Me.Text,
            ' so they agree.
            Select Case Me.Text
                Case "DFM Errors - Hole Spacing"
                    pnlHoleSpacing.UpdateLabels("No Errors")
                Case "DFM Errors - Intersecting Holes"
                    pnlIntersectingHoles.UpdateLabels("No Errors")
                Case "DFM Errors - Outline Is Unbroken Path"
                    pnlOutlineIsUnbrokenPath.UpdateLabels("No Errors")
                Case "DFM Errors - Only Drill Tools On Drill Layers"
                    pnlOnlyNCTools.UpdateLabels("No Errors")
                Case "DFM Errors - Minimum Trace Width"
                    pnlMinimumTraceWidth.UpdateLabels("No Errors or Warnings")
                Case "DFM Errors - Minimum Spacing"
                    pnlMinimumSpacing.UpdateLabels("No Errors or Warnings")
                Case "DFM Errors - Minimum Edge Clearance"
                    pnlMinimumEdgeClearance.UpdateLabels("No Errors or Warnings")
                Case "DFM Errors - Drill Voids"
                    pnlDrillVoids.UpdateLabels("No Errors")
                Case "DFM Errors - Minimum Drill Clearance"
                    pnlMinimumDrillClearance.UpdateLabels("No Errors")
                Case "DFM Errors - Minimum Annular Ring"
                    pnlMinimumDrillPad.UpdateLabels("No Errors")
                Case "DFM Errors - Minimum Character Thickness"
                    pnlMinimumCharacterThickness.UpdateLabels("No Errors or Warnings")
                Case "DFM Errors - Minimum Character Spacing", "DFM Errors - Minimum Web"
                    pnlMinimumCharacterSpacing.UpdateLabels("No Errors or Warnings")
                Case Else
                    MessageBox.Show("Additional cases need to be handled in frmShowNextError; ShowMyNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Select
        Else
            Select Case strTitle
                Case "DFM Errors - Minimum Trace Width"
                    ' The tier quantities go to m_DFMUC before CreateErrorMarkerFile, which is
                    ' given the range to write.
                    m_DFMUC.ErrorQty_LowestCost = ErrorCount_LowestCost
                    m_DFMUC.ErrorQty_MediumCost = ErrorCount_MediumCost
                    m_DFMUC.ErrorQty_HighestCost = ErrorCount_HighestCost
                    m_DFMUC.WarningQty_LowestCost = WarningCount_LowestCost
                    m_DFMUC.WarningQty_MediumCost = WarningCount_MediumCost
                    m_DFMUC.WarningQty_HighestCost = WarningCount_HighestCost
                    m_DFMUC.TempDirectory = TempDirectory

                    ' No cost type chosen yet: the highest-cost option is checked before the range
                    ' is read.
                    If pnlMinimumTraceWidth.SelectedCostType = "" Then
                        pnlMinimumTraceWidth.optHighestCostErrors.Checked = True
                    End If
                    intStartIndex = pnlMinimumTraceWidth.GetStartIndex()

                    'Me.ErrorCount and Me.WarningCount have already accounted for the SelectedCostType
                    If intStartIndex = -1 Then
                        ' Currently this can only happen when "No Errors" and a Warning Type is checked.
                        If pnlMinimumTraceWidth.optErrors.Checked Then
                            pnlMinimumTraceWidth.lblErrors.Text = "0 Errors"
                            Me.tstbNumberOfErrors.Text = "No Errors"
                        Else
                            pnlMinimumTraceWidth.lblWarnings.Text = "0 Warnings"
                            Me.tstbNumberOfErrors.Text = "No Warnings"
                        End If
                        pnlMinimumTraceWidth.UpdateLabels("No Errors Associated With Selected Cost Type")
                        Me.lblDFM_Message.Text = ""
                        ' Nothing matches the cost type: markers are hidden with "ShowErrors,
                        ' False", and the method returns before any marker is read, so
                        ' intErrorNumber is left unchanged.
                        WF_DFMResults("", "ShowErrors, False")
                        Return
                    Else
                        intEndIndex = pnlMinimumTraceWidth.GetEndIndex()
                        ' Only the markers in the panel's range go into ErrorMarkers.txt. The file
                        ' name is then sent with "ShowErrors, True" so the listener can load it.
                        m_DFMUC.CreateErrorMarkerFile(ErrorMarkersCollection, intStartIndex, intEndIndex, "ErrorMarkers.txt")
                        WF_DFMResults("", "ShowErrors, True, ErrorMarkers.txt")
                        'This can happen if all of a certain error has been exhausted
                        If intErrorNumber > intEndIndex Then
                            ' The wrap treats the range as 0-based indices, so intErrorNumber runs
                            ' from intStartIndex+1 to intEndIndex+1. For example, with start 3 and
                            ' end 5 the number goes 0→4, 4→5, 5→6, and 6 wraps to 4.
                            intErrorNumber = intStartIndex + 1
                        ElseIf intErrorNumber < intStartIndex Then
                            intErrorNumber = intStartIndex + 1
                        Else
                            intErrorNumber += 1
                        End If
                        If pnlMinimumTraceWidth.optErrors.Checked Then
                            intCurrentValue = intErrorNumber
                        Else
                            ' Warnings sit after all errors, so subtracting ErrorCount gives the
                            ' warning's own position. For example, ErrorCount 5 and intErrorNumber
                            ' 7 show warning 2.
                            intCurrentValue = intErrorNumber - ErrorCount
                        End If
                        Select Case (pnlMinimumTraceWidth.SelectedCostType)
                            Case "LowestCost"
                                'Me.ErrorCount and Me.WarningCount have already accounted for the SelectedCostType
                                If pnlMinimumTraceWidth.optErrors.Checked Then
                                    intFinalValue = ErrorCount
                                Else
                                    intFinalValue = WarningCount
                                End If
                            ' Cumulative tier total. For example, 2 highest and 3 medium errors
                            ' give "x of 5 Errors".
                            Case "MediumCost"
                                If pnlMinimumTraceWidth.optErrors.Checked Then
                                    intFinalValue = ErrorCount_HighestCost + ErrorCount_MediumCost
                                Else
                                    intFinalValue = WarningCount_HighestCost + WarningCount_MediumCost
                                End If
                            Case "HighestCost"
                                If pnlMinimumTraceWidth.optErrors.Checked Then
                                    intFinalValue = ErrorCount_HighestCost
                                Else
                                    intFinalValue = WarningCount_HighestCost
                                End If
                            ' A cost type other than the three names, including an empty one,
                            ' reaches this alert and intFinalValue keeps its previous value.
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in frmShowMyNextError; ShowMyNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        End Select
                        strNextError = LabelDetailsCollection(intErrorNumber - 1)
                        ' The panel receives the label entry with "| x of y" appended, e.g. "...|
                        ' 3 of 5".
                        strNextError &= "| " & intCurrentValue & " of " & intFinalValue.ToString

                        If pnlMinimumTraceWidth.optErrors.Checked Then
                            Me.tstbNumberOfErrors.Text = intCurrentValue & " of " & intFinalValue.ToString & " Errors"
                        Else
                            Me.tstbNumberOfErrors.Text = intCurrentValue & " of " & intFinalValue.ToString & " Warnings"
                        End If
                    End If
                ' Minimum Spacing repeats the trace-width stepping exactly with its own panel.
                Case "DFM Errors - Minimum Spacing"
                    m_DFMUC.ErrorQty_LowestCost = ErrorCount_LowestCost
                    m_DFMUC.ErrorQty_MediumCost = ErrorCount_MediumCost
                    m_DFMUC.ErrorQty_HighestCost = ErrorCount_HighestCost
                    m_DFMUC.WarningQty_LowestCost = WarningCount_LowestCost
                    m_DFMUC.WarningQty_MediumCost = WarningCount_MediumCost
                    m_DFMUC.WarningQty_HighestCost = WarningCount_HighestCost
                    m_DFMUC.TempDirectory = TempDirectory

                    If pnlMinimumSpacing.SelectedCostType = "" Then
                        pnlMinimumSpacing.optHighestCostErrors.Checked = True
                    End If
                    intStartIndex = pnlMinimumSpacing.GetStartIndex()

                    'Me.ErrorCount and Me.WarningCount have already accounted for the SelectedCostType
                    If intStartIndex = -1 Then
                        If pnlMinimumSpacing.optErrors.Checked Then
                            pnlMinimumSpacing.lblErrors.Text = "0 Errors"
                            Me.tstbNumberOfErrors.Text = "No Errors"
                        Else
                            pnlMinimumSpacing.lblWarnings.Text = "0 Warnings"
                            Me.tstbNumberOfErrors.Text = "No Warnings"
                        End If
                        pnlMinimumSpacing.UpdateLabels("No Errors Associated With Selected Cost Type")
                        Me.lblDFM_Message.Text = ""
                        WF_DFMResults("", "ShowErrors, False")
                        Return
                    Else
                        intEndIndex = pnlMinimumSpacing.GetEndIndex()
                        m_DFMUC.CreateErrorMarkerFile(ErrorMarkersCollection, intStartIndex, intEndIndex, "ErrorMarkers.txt")
                        WF_DFMResults("", "ShowErrors, True, ErrorMarkers.txt")
                        'This can happen if all of a certain error has been exhausted
                        If intErrorNumber > intEndIndex Then
                            intErrorNumber = intStartIndex + 1
                        ElseIf intErrorNumber < intStartIndex Then
                            intErrorNumber = intStartIndex + 1
                        Else
                            intErrorNumber += 1
                        End If
                        If pnlMinimumSpacing.optErrors.Checked Then
                            intCurrentValue = intErrorNumber
                        Else
                            intCurrentValue = intErrorNumber - ErrorCount
                        End If
                        Select Case (pnlMinimumSpacing.SelectedCostType)
                            Case "LowestCost"
                                'Me.ErrorCount and Me.WarningCount have already accounted for the SelectedCostType
                                If pnlMinimumSpacing.optErrors.Checked Then
                                    intFinalValue = ErrorCount
                                Else
                                    intFinalValue = WarningCount
                                End If
                            Case "MediumCost"
                                If pnlMinimumSpacing.optErrors.Checked Then
                                    intFinalValue = ErrorCount_HighestCost + ErrorCount_MediumCost
                                Else
                                    intFinalValue = WarningCount_HighestCost + WarningCount_MediumCost
                                End If
                            Case "HighestCost"
                                If pnlMinimumSpacing.optErrors.Checked Then
                                    intFinalValue = ErrorCount_HighestCost
                                Else
                                    intFinalValue = WarningCount_HighestCost
                                End If
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in frmShowMyNextError; ShowMyNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        End Select
                        strNextError = LabelDetailsCollection(intErrorNumber - 1)
                        strNextError &= "| " & intCurrentValue & " of " & intFinalValue.ToString

                        If pnlMinimumSpacing.optErrors.Checked Then
                            Me.tstbNumberOfErrors.Text = intCurrentValue & " of " & intFinalValue.ToString & " Errors"
                        Else
                            Me.tstbNumberOfErrors.Text = intCurrentValue & " of " & intFinalValue.ToString & " Warnings"
                        End If
                    End If
                Case Else
                    ' Rules without warnings cycle through every item in order. For example, with
                    ' 3 markers the number goes 0→1→2→3, and then 3 wraps to 1.
                    If WarningCount = 0 Then
                        Select Case strTitle
                            ' An empty title changes nothing here, so the lookup below uses the
                            ' current intErrorNumber.
                            Case ""
                            Case Else
                                If intErrorNumber < m_cstrErrorMarkers.Count Then
                                    intErrorNumber += 1
                                Else
                                    intErrorNumber = 1
                                End If
                                intCurrentValue = intErrorNumber
                                intFinalValue = LabelDetailsCollection.Count
                        End Select

                        strNextError = LabelDetailsCollection(intErrorNumber - 1)
                        strNextError &= "| " & intCurrentValue & " of " & intFinalValue.ToString
                        Me.tstbNumberOfErrors.Text = intCurrentValue & " of " & intFinalValue.ToString & " Errors"
                    Else
                        ' Only four titles handle warnings. Any other title with warnings leaves
                        ' intErrorNumber unchanged, and the strNextError read before the method's
                        ' shared block is the value from the previous step.
                        Select Case strTitle
                            Case "DFM Errors - Minimum Character Thickness"

                                If pnlMinimumCharacterThickness.chkShowWarnings.CheckState = CheckState.Unchecked Then
                                    ' Warnings hidden: the range is the errors only,
                                    ' 1..ErrorCount.
                                    m_StartIndex = 1
                                    m_EndIndex = ErrorCount
                                Else
                                    If pnlMinimumCharacterThickness.chkShowErrors.CheckState = CheckState.Checked Then
                                        ' Both kinds shown: the range covers every item,
                                        ' 1..ErrorCount+WarningCount.
                                        m_StartIndex = 1
                                        m_EndIndex = ErrorCount + WarningCount
                                    Else
                                        ' For warnings only, the range starts at the first
                                        ' warning. A number below it is set to the last error, so
                                        ' the increment below lands on the first warning. Example:
                                        ' 4 errors and 3 warnings give a range of 5 to 7; from 0
                                        ' the number is set to 4 and then shows 5, i.e. "1 of 3
                                        ' Warnings", and 7 is followed by 5.
                                        m_StartIndex = ErrorCount + 1
                                        m_EndIndex = ErrorCount + WarningCount
                                        If intErrorNumber < m_StartIndex Then
                                            intErrorNumber = ErrorCount
                                        End If
                                    End If
                                End If
                                ' Below the range end the number increments; at or past it, it
                                ' restarts at the range start. For example, errors only with
                                ' ErrorCount 4 goes 4→1.
                                If intErrorNumber < m_EndIndex Then
                                    intErrorNumber += 1
                                Else
                                    intErrorNumber = m_StartIndex
                                End If

                                strNextError = LabelDetailsCollection(intErrorNumber - 1)
                                ' Positions above ErrorCount are warnings and are numbered from 1
                                ' among the warnings. For example, ErrorCount 4 and position 6
                                ' show "2 of 3 Warnings".
                                If intErrorNumber > ErrorCount Then
                                    strNextError &= "| " & intErrorNumber - ErrorCount & " of " & WarningCount.ToString & " Warnings"
                                    Me.tstbNumberOfErrors.Text = (intErrorNumber - ErrorCount) & " of " & WarningCount.ToString & " Warnings"
                                Else
                                    strNextError &= "| " & intErrorNumber & " of " & ErrorCount.ToString & " Errors"
                                    Me.tstbNumberOfErrors.Text = intErrorNumber & " of " & ErrorCount.ToString & " Errors"
                                End If
                            ' Same range and numbering logic as character thickness, driven by the
                            ' character-spacing panel's checkboxes.
                            Case "DFM Errors - Minimum Character Spacing", "DFM Errors - Minimum Web"

                                If pnlMinimumCharacterSpacing.chkShowWarnings.CheckState = CheckState.Unchecked Then
                                    m_StartIndex = 1
                                    m_EndIndex = ErrorCount
                                Else
                                    If pnlMinimumCharacterSpacing.chkShowErrors.CheckState = CheckState.Checked Then
                                        m_StartIndex = 1
                                        m_EndIndex = ErrorCount + WarningCount
                                    Else
                                        m_StartIndex = ErrorCount + 1
                                        m_EndIndex = ErrorCount + WarningCount
                                        If intErrorNumber < m_StartIndex Then
                                            intErrorNumber = ErrorCount
                                        End If
                                    End If
                                End If
                                If intErrorNumber < m_EndIndex Then
                                    intErrorNumber += 1
                                Else
                                    intErrorNumber = m_StartIndex
                                End If

                                strNextError = LabelDetailsCollection(intErrorNumber - 1)
                                If intErrorNumber > ErrorCount Then
                                    strNextError &= "| " & intErrorNumber - ErrorCount & " of " & WarningCount.ToString & " Warnings"
                                    Me.tstbNumberOfErrors.Text = (intErrorNumber - ErrorCount) & " of " & WarningCount.ToString & " Warnings"
                                Else
                                    strNextError &= "| " & intErrorNumber & " of " & ErrorCount.ToString & " Errors"
                                    Me.tstbNumberOfErrors.Text = intErrorNumber & " of " & ErrorCount.ToString & " Errors"
                                End If

                            ' Same range and numbering logic, driven by the edge-clearance panel's
                            ' checkboxes.
                            Case "DFM Errors - Minimum Edge Clearance"

                                If pnlMinimumEdgeClearance.chkShowWarnings.CheckState = CheckState.Unchecked Then
                                    m_StartIndex = 1
                                    m_EndIndex = ErrorCount
                                Else
                                    If pnlMinimumEdgeClearance.chkShowErrors.CheckState = CheckState.Checked Then
                                        m_StartIndex = 1
                                        m_EndIndex = ErrorCount + WarningCount
                                    Else
                                        m_StartIndex = ErrorCount + 1
                                        m_EndIndex = ErrorCount + WarningCount
                                        If intErrorNumber < m_StartIndex Then
                                            intErrorNumber = ErrorCount
                                        End If
                                    End If
                                End If
                                If intErrorNumber < m_EndIndex Then
                                    intErrorNumber += 1
                                Else
                                    intErrorNumber = m_StartIndex
                                End If

                                strNextError = LabelDetailsCollection(intErrorNumber - 1)
                                If intErrorNumber > ErrorCount Then
                                    strNextError &= "| " & intErrorNumber - ErrorCount & " of " & WarningCount.ToString & " Warnings"
                                    Me.tstbNumberOfErrors.Text = (intErrorNumber - ErrorCount) & " of " & WarningCount.ToString & " Warnings"
                                Else
                                    strNextError &= "| " & intErrorNumber & " of " & ErrorCount.ToString & " Errors"
                                    Me.tstbNumberOfErrors.Text = intErrorNumber & " of " & ErrorCount.ToString & " Errors"
                                End If

                            ' Same range and numbering logic, driven by the hole-spacing panel's
                            ' checkboxes.
                            Case "DFM Errors - Hole Spacing"
                                If pnlHoleSpacing.chkShowWarnings.CheckState = CheckState.Unchecked Then
                                    m_StartIndex = 1
                                    m_EndIndex = ErrorCount
                                Else
                                    If pnlHoleSpacing.chkShowErrors.CheckState = CheckState.Checked Then
                                        m_StartIndex = 1
                                        m_EndIndex = ErrorCount + WarningCount
                                    Else
                                        m_StartIndex = ErrorCount + 1
                                        m_EndIndex = ErrorCount + WarningCount
                                        If intErrorNumber < m_StartIndex Then
                                            intErrorNumber = ErrorCount
                                        End If
                                    End If
                                End If
                                If intErrorNumber < m_EndIndex Then
                                    intErrorNumber += 1
                                Else
                                    intErrorNumber = m_StartIndex
                                End If

                                strNextError = LabelDetailsCollection(intErrorNumber - 1)
                                If intErrorNumber > ErrorCount Then
                                    strNextError &= "| " & intErrorNumber - ErrorCount & " of " & WarningCount.ToString & " Warnings"
                                    Me.tstbNumberOfErrors.Text = (intErrorNumber - ErrorCount) & " of " & WarningCount.ToString & " Warnings"
                                Else
                                    strNextError &= "| " & intErrorNumber & " of " & ErrorCount.ToString & " Errors"
                                    Me.tstbNumberOfErrors.Text = intErrorNumber & " of " & ErrorCount.ToString & " Errors"
                                End If
                        End Select
                    End If
            End Select

            ' From here every rule shares one path. intErrorNumber must be between 1 and the
            ' marker count, or the collection indexer throws ArgumentOutOfRangeException.
            strErrorMarker = Me.m_cstrErrorMarkers(intErrorNumber - 1)
            'The data in the form of: LayerNumber, ElementType, LayerType, ErrorType |at left and Position | above
            Dim astrErrorMarkerParts() As String = strErrorMarker.Split(CChar("|"))

            'Show corresponding layer or layers
            If astrErrorMarkerParts(1).Trim <> strErrorLayerNumber Then
                ' The second '|' field is the layer number. The visibility command is sent only
                ' when it differs from the last one.
                strErrorLayerNumber = astrErrorMarkerParts(1).Trim
                ' "Only" shows just this layer, hiding the others.
                WF_DFMResults("", "SetLayerVisibility, Only, " & strErrorLayerNumber)
            End If

            Select Case strTitle
                Case "DFM Errors - Drill Voids", "DFM Errors - Minimum Drill Clearance", "DFM Errors - Minimum Annular Ring"
                    ' The layer names are read from cstrLayerNames right after this request, so
                    ' the reply must arrive through ProcessDFMResults before RaiseEvent returns.
                    WF_DFMResults("", "GetF10LayerNames")
                    Dim strLayer As String = ""
                    Dim astrLayerName() As String

                    astrLayerName = Me.LabelDetailsCollection(intErrorNumber - 1).Split(CChar("|"))
                    ' The label's first field picks the drill layer. Any other text leaves
                    ' strLayer empty, so the "On" command below carries an empty layer number.
                    Select Case astrLayerName(0).Trim
                        Case "Plated Drills"
                            strLayer = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                        Case "NonPlated Drills"
                            strLayer = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                    End Select
                    ' "On" adds the drill layer to the one already shown by "Only", so the item
                    ' and its drill layer appear together.
                    WF_DFMResults("", "SetLayerVisibility, On, " & strLayer)

            End Select


            Select Case strTitle
                Case "DFM Errors - Outline Is Unbroken Path"
                    pnlOutlineIsUnbrokenPath.UpdateLabels(strNextError)
                Case "DFM Errors - Only Drill Tools On Drill Layers"
                    pnlOnlyNCTools.UpdateLabels((strNextError))
                Case "DFM Errors - Drill Data Is Correct Size"

                Case "DFM Errors - Only Preset Sizes"


                Case "DFM Errors - Hole Spacing"
                    ' Panels that show both counts receive them again before the label text,
                    ' because the counts may have changed since activation.
                    pnlHoleSpacing.ErrorCount = ErrorCount
                    pnlHoleSpacing.WarningCount = WarningCount
                    pnlHoleSpacing.UpdateLabels((strNextError))
                Case "DFM Errors - Intersecting Holes"
                    pnlIntersectingHoles.UpdateLabels((strNextError))
                Case "DFM Errors - Hole Density"


                Case "DFM Errors - Minimum Trace Width"
                    pnlMinimumTraceWidth.ErrorCount = ErrorCount
                    pnlMinimumTraceWidth.WarningCount = WarningCount
                    pnlMinimumTraceWidth.UpdateLabels((strNextError))
                Case "DFM Errors - Minimum Spacing"
                    pnlMinimumSpacing.ErrorCount = ErrorCount
                    pnlMinimumSpacing.WarningCount = WarningCount
                    pnlMinimumSpacing.UpdateLabels((strNextError))

                Case "DFM Errors - Drill Voids"
                    pnlDrillVoids.UpdateLabels((strNextError))
                Case "DFM Errors - Minimum Drill Clearance"
                    pnlMinimumDrillClearance.UpdateLabels((strNextError))

                Case "DFM Errors - Minimum Annular Ring"
                    pnlMinimumDrillPad.UpdateLabels((strNextError))
                Case "DFM Errors - Minimum Edge Clearance"
                    pnlMinimumEdgeClearance.UpdateLabels((strNextError))
                Case "DFM Errors - Minimum Character Thickness"
                    pnlMinimumCharacterThickness.ErrorCount = ErrorCount
                    pnlMinimumCharacterThickness.WarningCount = WarningCount
                    pnlMinimumCharacterThickness.UpdateLabels((strNextError))
                Case "DFM Errors - Minimum Character Spacing", "DFM Errors - Minimum Web"
                    pnlMinimumCharacterSpacing.ErrorCount = ErrorCount
                    pnlMinimumCharacterSpacing.WarningCount = WarningCount
                    'The following conditional Code is required so that Web information can be properly passed to Vision Module
                    Select Case strTitle
                        Case "DFM Errors - Minimum Character Spacing"
                            pnlMinimumCharacterSpacing.MSorMW = "MCS"
                        Case "DFM Errors - Minimum Web"
                            pnlMinimumCharacterSpacing.MSorMW = "MW"
                    End Select
                    pnlMinimumCharacterSpacing.UpdateLabels((strNextError))
                Case Else
                    MessageBox.Show("Additional cases need to be handled in frmShowNextError; ShowMyNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Select
            ' The message comes from the same marker, after its fixed leading fields.
            strDFMMessage = ExtractDFMMessageFromShowNextErrorCommand(m_cstrErrorMarkers.Item(intErrorNumber - 1))
            UpdateDFMMessage(strDFMMessage)

            Dim strSelectedErrorMarker As String = Me.m_cstrErrorMarkers(intErrorNumber - 1)

            ' The marker itself becomes a command: every '|' is turned into ',' so the listener
            ' can split it the same way as other commands.
            strSelectedErrorMarker = strSelectedErrorMarker.Replace("|", ",")
            WF_DFMResults("No", strSelectedErrorMarker)

        End If
    End Sub

    ''' <summary>
    ''' Sorts the full copies into four categories by each label's first field, keeping marker i
    ''' with label i. It records the category counts on the panel and then replaces the working
    ''' lists with one category. Labels whose first field is none of the four are dropped. The
    ''' copies must have the same count, because label indexes are used for markers.
    ''' </summary>
    Private Sub SeparateCollections(ByVal strErrorTypeToDisplay As String)
        Dim cstrNotNCErrors As New Collection(Of String)
        Dim cstrUnmappedErrors As New Collection(Of String)
        Dim cstrPTHErrors As New Collection(Of String)
        Dim cstrNTHErrors As New Collection(Of String)

        Dim cstrNotNCErrorMarkers As New Collection(Of String)
        Dim cstrUnmappedErrorMarkers As New Collection(Of String)
        Dim cstrPTHErrorMarkers As New Collection(Of String)
        Dim cstrNTHErrorMarkers As New Collection(Of String)

        Dim strCostType As String = ""
        Dim strCostTypeHold As String = ""

        ' With empty copies the working lists are left as they are, but the status update below
        ' still runs.
        If cstrCopyOfLabelDetails.Count <> 0 Then
            For intIndex As Integer = 0 To cstrCopyOfLabelDetails.Count - 1
                strNextError = cstrCopyOfLabelDetails(intIndex)
                astrNextErrorDetails = strNextError.Split(CChar("|"))

                strCostType = astrNextErrorDetails(0).Trim
                Select Case strCostType
                    Case "NotNC"
                        cstrNotNCErrors.Add(strNextError)
                        ' Same index into the marker copy. For example, labels [PTH, NotNC, PTH]
                        ' with markers [a, b, c] give PTH markers [a, c].
                        cstrNotNCErrorMarkers.Add(cstrCopyOfErrors(intIndex))
                    Case "Unmapped"
                        cstrUnmappedErrors.Add(strNextError)
                        cstrUnmappedErrorMarkers.Add(cstrCopyOfErrors(intIndex))
                    Case "PTH"
                        cstrPTHErrors.Add(strNextError)
                        cstrPTHErrorMarkers.Add(cstrCopyOfErrors(intIndex))
                    Case "NTH"
                        cstrNTHErrors.Add(strNextError)
                        cstrNTHErrorMarkers.Add(cstrCopyOfErrors(intIndex))
                End Select
            Next
            ' The panel's four category counts come from this split, so they reflect the full
            ' copies rather than the working list.
            pnlOnlyNCTools.NotNCErrorCount = cstrNotNCErrorMarkers.Count
            pnlOnlyNCTools.UnmappedErrorCount = cstrUnmappedErrorMarkers.Count
            pnlOnlyNCTools.PlatedDrillsErrorCount = cstrPTHErrorMarkers.Count
            pnlOnlyNCTools.NonPlatedDrillsErrorCount = cstrNTHErrorMarkers.Count

            'Then clean the original collections out and place the appropriate error into a new (working) collection.
            Me.m_cstrErrorMarkers.Clear()
            ' Clearing empties the owner's own collections; FormClosing writes the full copies
            ' back into them.
            Me.m_cstrLabelDetails.Clear()
            Select Case strErrorTypeToDisplay
                Case "NotNC"
                    For Each strNextError In cstrNotNCErrors
                        Me.m_cstrLabelDetails.Add(strNextError)
                    Next
                    For Each strNextError In cstrNotNCErrorMarkers
                        Me.m_cstrErrorMarkers.Add(strNextError)
                    Next
                Case "Unmapped"
                    For Each strNextError In cstrUnmappedErrors
                        Me.m_cstrLabelDetails.Add(strNextError)
                    Next
                    For Each strNextError In cstrUnmappedErrorMarkers
                        Me.m_cstrErrorMarkers.Add(strNextError)
                    Next
                ' The panel's category names differ from the label codes: "PlatedDrills" takes the
                ' "PTH" bucket and "NonPlatedDrills" the "NTH" bucket.
                Case "PlatedDrills"
                    For Each strNextError In cstrPTHErrors
                        Me.m_cstrLabelDetails.Add(strNextError)
                    Next
                    For Each strNextError In cstrPTHErrorMarkers
                        Me.m_cstrErrorMarkers.Add(strNextError)
                    Next
                Case "NonPlatedDrills"
                    For Each strNextError In cstrNTHErrors
                        Me.m_cstrLabelDetails.Add(strNextError)
                    Next
                    For Each strNextError In cstrNTHErrorMarkers
                        Me.m_cstrErrorMarkers.Add(strNextError)
                    Next
                ' An unknown category leaves both working lists empty after the alert.
                Case Else
                    MessageBox.Show("Additional cases need to be handled in frmShowNextError; SeparateDrillErrors;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Select

        End If
        ' Runs after every split, so an empty chosen category can move the panel to one that has
        ' items.
        UpdateOnlyNCToolsStatus()
    End Sub

    ''' <summary>
    ''' Acts only when the working list is empty. It picks the first category with items, in the
    ''' order NotNC, Unmapped, PlatedDrills, NonPlatedDrills, then enables and checks that
    ''' category's option. It does not re-split the lists itself.
    ''' </summary>
    Private Sub UpdateOnlyNCToolsStatus()
        If Me.m_cstrErrorMarkers.Count = 0 Then
            Dim strErrorType As String = ""
            If pnlOnlyNCTools.NotNCErrorCount > 0 Then
                strErrorType = "NotNC"
                pnlOnlyNCTools.ErrorTypeToDisplay = strErrorType
                'Reenable the buttons during deletes or single updates because this control's radio buttons start as disabled
                pnlOnlyNCTools.optNotNCErrors.Enabled = True

                pnlOnlyNCTools.optNotNCErrors.Checked = True
            ElseIf pnlOnlyNCTools.UnmappedErrorCount > 0 Then
                strErrorType = "Unmapped"
                pnlOnlyNCTools.ErrorTypeToDisplay = strErrorType
                'Reenable the buttons during deletes or single updates because this control's radio buttons start as disabled
                pnlOnlyNCTools.optUnmappedErrors.Enabled = True

                pnlOnlyNCTools.optUnmappedErrors.Checked = True
            ElseIf pnlOnlyNCTools.PlatedDrillsErrorCount > 0 Then
                strErrorType = "PlatedDrills"
                pnlOnlyNCTools.ErrorTypeToDisplay = strErrorType
                'Reenable the buttons during deletes or single updates because this control's radio buttons start as disabled
                pnlOnlyNCTools.optPlatedErrors.Enabled = True

                pnlOnlyNCTools.optPlatedErrors.Checked = True
            ElseIf pnlOnlyNCTools.NonPlatedDrillsErrorCount > 0 Then
                strErrorType = "NonPlatedDrills"
                pnlOnlyNCTools.ErrorTypeToDisplay = strErrorType
                'Reenable the buttons during deletes or single updates because this control's radio buttons start as disabled
                pnlOnlyNCTools.optNonPlatedErrors.Enabled = True

                pnlOnlyNCTools.optNonPlatedErrors.Checked = True
            Else
                ' All four categories are empty, so the panel shows "No Errors" and keeps its
                ' current category.
                pnlOnlyNCTools.UpdateLabels("No Errors")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The message is the marker text after a fixed number of '|' fields: five when the third field
    ''' is "Position", otherwise seven. The offset is the sum of those field lengths plus one per
    ''' separator. Because Substring works on the original string, any '|' inside the message is
    ''' kept.
    ''' </summary>
    Private Function ExtractDFMMessageFromShowNextErrorCommand(ByVal strErrorMarker As String) As String
        Dim strDFMMessage As String = ""
        Dim intLength As Integer = 0
        astrErrorMarkerParts = strErrorMarker.Split(CChar("|"))

        ' Example: "a|b|Position|c|d|msg" gives lengths 1+1+8+1+1 plus 5 separators = 17, and
        ' Substring(17) returns "msg".
        If astrErrorMarkerParts(2).Trim = "Position" Then
            ' Extract the CDATA (the DFMMessage) from the ErrorMarker and return it...
            intLength = astrErrorMarkerParts(0).Length + _
                        astrErrorMarkerParts(1).Length + _
                        astrErrorMarkerParts(2).Length + _
                        astrErrorMarkerParts(3).Length + _
                        astrErrorMarkerParts(4).Length + 5
        Else
            ' Extract the CDATA (the DFMMessage) from the ErrorMarker and return it...
            intLength = astrErrorMarkerParts(0).Length + _
                       astrErrorMarkerParts(1).Length + _
                       astrErrorMarkerParts(2).Length + _
                       astrErrorMarkerParts(3).Length + _
                       astrErrorMarkerParts(4).Length + _
                       astrErrorMarkerParts(5).Length + _
                       astrErrorMarkerParts(6).Length + 7
        End If
        ' A marker with fewer fields throws IndexOutOfRangeException above. A marker with no text
        ' or separator after the last counted field makes the offset pass the end, and Substring
        ' throws ArgumentOutOfRangeException.
        strDFMMessage = strErrorMarker.Substring(intLength)
        Return strDFMMessage
    End Function

    Private Sub UpdateDFMMessage(ByVal strDFMMessage As String)
        lblDFM_Message.Text = strDFMMessage
    End Sub

    ''' <summary>
    ''' Image index 4 here is also the collapsed state that tsbButton_Click tests, so this must run
    ''' before any click is performed.
    ''' </summary>
    Private Sub AssignToolStripButtonImages()
        tsTop.ImageList = imglstDFMErrors
        tsbShowNext.ImageIndex = 0
        tsbZoomIn.ImageIndex = 1
        tsbZoomOut.ImageIndex = 2
        tsbUpdateErrors.ImageIndex = 3
        tsbShowHideDetails.ImageIndex = 4
    End Sub

    ''' <summary>
    ''' Entry point for replies to commands this form sent; the command name is the first comma
    ''' token, or the whole argument when there is no comma. Only "GetF10LayerNames" and
    ''' "OnlyNCTools" store their reply text; the other listed names are acknowledged with no
    ''' action.
    ''' </summary>
    Public Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strCommand As String = ""
        Dim astrCommands() As String
        If DoDFM_EventArgument.IndexOf(CChar(",")) <> -1 Then
            astrCommands = DoDFM_EventArgument.Split(CChar(","))
            strCommand = astrCommands(0).Trim
        Else
            strCommand = DoDFM_EventArgument
        End If
        Select Case strCommand
            Case "ZoomIn"
                ' ZoomIn and ZoomOut are handled in MasterController by the called function ShowErrors.
                Return
            Case "GetF10LayerNames"
                ' The old list is cleared and then replaced by a new collection built from the
                ' reply.
                If Me.cstrLayerNames.Count <> 0 Then
                    Me.cstrLayerNames.Clear()
                End If
                Me.cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "OnlyNCTools"
                If cstrDrillInfo.Count <> 0 Then
                    cstrDrillInfo.Clear()
                End If
                ' Read by ChangePlatingStatusOfHoles right after it sends "OnlyNCTools", one hole
                ' per line.
                cstrDrillInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "MinimizeEZPCBQuote", "RestoreEZPCBQuote", "SetLayerVisibility", "ShowNextError", "ShowErrors", "DeleteHoles", "InsertElements", "TransferHoles"
                Return
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmShowNextError; ProcessDFMResults", "Alert To Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Select
    End Sub

    ''' <summary>
    ''' The order matters. Sizes come first so the height below uses them. Handlers and button
    ''' images must be in place before PerformClick, so the click reaches tsbButton_Click and finds
    ''' ImageIndex 4 meaning collapsed.
    ''' </summary>
    Private Sub frmShowNextError_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SetVerticalSizes()
        AddEventHandlers()
        AssignToolStripButtonImages()
        Me.Height = m_VerticalSize_Small

        If Me.pnlDetails_Top.Controls.Count <> 0 Then Me.pnlDetails_Top.Controls.Clear()
        ' This request is sent on every load, before any count is checked.
        WF_DFMResults("No", "MinimizeEZPCBQuote")
        ' With nothing to show, no panel is activated and the window stays collapsed and empty.
        If ErrorCount = 0 And WarningCount = 0 Then
            Me.tstbNumberOfErrors.Text = "No Errors or Warnings"
            Me.lblDFM_Message.Text = ""
        Else
            If MyLocation <> "" Then
                Try
                    ' The saved text must be "X | Y" with integer parts. A bad value shows the
                    ' exception message and leaves the window where it is.
                    Dim astrLocation() As String = MyLocation.Split(CChar("|"))
                    Dim strX As String = astrLocation(0).Trim
                    Dim strY As String = astrLocation(1).Trim
                    Dim ptSavedLocation As New Point
                    ptSavedLocation.X = CInt(strX)
                    ptSavedLocation.Y = CInt(strY)
                    Me.Location = ptSavedLocation
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
            ' The click expands the window and activates the panel; ActivatePanel then runs again
            ' below, whatever the expand state.
            If OpenExpanded Then
                tsbShowHideDetails.PerformClick()
            End If
            ActivatePanel(Me.Text)
            ' intErrorNumber starts at 0, so this first call shows the first item of the
            ' applicable range.
            ShowMyNextError(Me.Text)

        End If
    End Sub
    ''' <summary>
    ''' Picks the two heights from the horizontal DPI rounded to an integer: 96 or less gives
    ''' 61/400, up to 120 gives 66/500, and above that 70/575. For example, 144 DPI gives 70 and
    ''' 575.
    ''' </summary>
    Private Sub SetVerticalSizes()
        Dim g As Graphics = CreateGraphics()
        Dim DpiX As Single = g.DpiX
        Dim intDpiX As Integer = CInt(DpiX)
        If intDpiX <= 96 Then
            m_VerticalSize_Small = 61
            m_VerticalSize_Large = 400
        ElseIf intDpiX > 96 And intDpiX <= 120 Then
            m_VerticalSize_Small = 66
            m_VerticalSize_Large = 500
        ElseIf intDpiX > 120 Then
            m_VerticalSize_Small = 70
            m_VerticalSize_Large = 575
        End If
    End Sub

    ''' <summary>
    ''' Finds a layer number in the cached layer list in two passes. First it matches the requested
    ''' name against the second comma field. Failing that, it maps the name to a three-letter type
    ''' and matches the third field. The first field of the first matching line is returned, e.g.
    ''' "7, PlatedDrills, PTH" gives "7". No match gives "".
    ''' </summary>
    Private Function GetLayerNumberOf(ByVal strLayerName As String, ByVal cstrLayerNames As Collection(Of String)) As String
        'Used to get the layer number when the drill layer id is passed into this function.
        'Prerequisite is a call to get a copy of the layernames from the DFM side of the program.
        Dim strLayerNumber As String = ""
        Dim strLayerType As String = ""
        Select Case strLayerName
            Case "Drill"
                strLayerType = "DRI"
            Case "PlatedDrills"
                strLayerType = "PTH"
            Case "NonPlatedDrills"
                strLayerType = "NTH"
            Case "BoardOutline"
                strLayerType = "BOL"
            Case "TopCopper"
                strLayerType = "CPU"
            Case "TopSilkScreen"
                strLayerType = "SKU"
            Case "TopSolderMask"
                strLayerType = "MSU"
            Case "BottomSolderMask"
                strLayerType = "MSL"
            Case "BottomSilkScreen"
                strLayerType = "SKL"
            Case "BottomCopper"
                strLayerType = "CPL"
            Case Else
                strLayerType = ""
        End Select
        Dim strLayerInfo() As String
        Dim strLayerInput As String = ""
        Dim strLayerTypeFound As String = ""
        For Each strInput As String In cstrLayerNames
            strLayerInput = strInput
            strLayerInfo = strLayerInput.Split(CChar(","))
            ' Lines need at least two comma fields here and three in the second pass, or the array
            ' index throws.
            If strLayerInfo(1).Trim = strLayerName Then
                strLayerNumber = strLayerInfo(0).Trim
                Return strLayerNumber
            End If
        Next
        ' The first loop returns on any match, so reaching this point means no name matched; the
        ' type pass runs only for names in the list above.
        If strLayerNumber = "" Then
            If strLayerType <> "" Then
                For Each strInput As String In cstrLayerNames
                    strLayerInput = strInput
                    strLayerInfo = strLayerInput.Split(CChar(","))
                    strLayerTypeFound = strLayerInfo(2).Trim
                    If strLayerTypeFound = strLayerType Then
                        strLayerNumber = strLayerInfo(0).Trim
                        Return strLayerNumber
                    End If
                Next
            End If
        End If
        Return strLayerNumber
    End Function

    ''' <summary>
    ''' Splits the reply on line feeds and trims each part, which also removes a carriage return
    ''' before each line feed. Only one trailing empty entry is dropped. For example, "a\r\nb\r\n"
    ''' gives [a, b], and an empty reply gives an empty collection.
    ''' </summary>
    Private Function ReadDFMResultsFile(ByVal strReturnedFromVMEZQ As String) As Collection(Of String)
        Dim cstrDFMResults As New Collection(Of String)

        ' Copy the Individual Lines of the returned text to the cstrDFMResults collection
        Dim strResults() As String = strReturnedFromVMEZQ.Split(CChar(vbLf))

        For i As Integer = 0 To strResults.GetUpperBound(0)
            cstrDFMResults.Add(strResults(i).Trim)
        Next
        If cstrDFMResults.Count > 0 Then
            Dim i As Integer = cstrDFMResults.Count - 1
            If cstrDFMResults(i) = "" Then
                cstrDFMResults.RemoveAt((i))
            End If
        End If
        Return cstrDFMResults
    End Function

    ''' <summary>
    ''' Re-splits the copies by the drill-tools panel's current category and then steps.
    ''' intErrorNumber is not reset, so the step continues from the old position within the new
    ''' list.
    ''' </summary>
    Private Sub RebuildCollections(ByVal strFormName As String)
        Select Case strFormName
            Case "TeldeVan.DFMControls.ShowNextError_OnlyNCTools"
                Dim strErrorTypeToDisplay As String = pnlOnlyNCTools.ErrorTypeToDisplay
                SeparateCollections(strErrorTypeToDisplay)
                Dim strTitle As String = Me.Text
                ShowMyNextError(strTitle)
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' Writes the full copies back into the owner's collections so the drill-tools filtering does
    ''' not persist past closing. It then reports the position in the same "X | Y" form that
    ''' MyLocation parses, and finally sends the restore request and the "Yes" request.
    ''' </summary>
    Private Sub frmShowNextError_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If cstrCopyOfErrors.Count <> 0 Then
            'Clean up the errorMarkers collection first and then copy data back from cstrCopyOfErrors.
            If Me.ErrorMarkersCollection.Count <> 0 Then
                Me.ErrorMarkersCollection.Clear()
            End If
            ' The copies are emptied after restoring, so a second close finds nothing to copy
            ' back.
            For Each strNextError In cstrCopyOfErrors
                Me.ErrorMarkersCollection.Add(strNextError)
            Next
            cstrCopyOfErrors.Clear()
        End If
        If cstrCopyOfLabelDetails.Count <> 0 Then
            'Clean up the LabelDetails collection first and then copy data back from cstrCopyOfLabelDetails.
            If Me.LabelDetailsCollection.Count <> 0 Then
                Me.LabelDetailsCollection.Clear()
            End If
            For Each strNextError In cstrCopyOfLabelDetails
                Me.LabelDetailsCollection.Add(strNextError)
            Next
            cstrCopyOfLabelDetails.Clear()
        End If

        Dim ptLocation As New Point
        ptLocation = Me.Location
        SetEZPCBQuoteProperty("Location", ptLocation.X.ToString & " | " & ptLocation.Y.ToString)

        WF_DFMResults("No", "RestoreEZPCBQuote")
        WF_DFMResults("Yes", "")

    End Sub
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler
    ''' <summary>
    ''' Raised synchronously like WF_DFMResults; the owner's handler runs before this returns.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        ' Raise a SetEZPCBQuoteProperty event.
        Dim SetEZPCBQuoteProperty_Args As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, SetEZPCBQuoteProperty_Args)
    End Sub

    ''' <summary>
    ''' Handles requests from the detail panels wired in ActivatePanel, dispatching on
    ''' PropertyToSet.
    ''' </summary>
    Private Sub SetMainFormProperty_EventRaised_FromShowNextError(ByVal sender As Object, ByVal e As ShowNextError.SetMainFormProperty_EventArgs)

        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue
        Select Case strPropertyToSet
            Case "SetErrorNumber"
                Try
                    ' The panel sets the position used by the next step. A non-numeric value shows
                    ' the exception message and keeps the previous position.
                    intErrorNumber = CInt(strPropertyValue)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "Rebuild Collections"
                ' The rebuild is chosen by sender.ToString(), so the sending panel must return
                ' exactly "TeldeVan.DFMControls.ShowNextError_OnlyNCTools"; any other text does
                ' nothing.
                RebuildCollections(sender.ToString)

            Case "TransferHoles"
                Dim strXFerHolesFromWhere As String = ""
                Dim strXFerHolesFrom_Layer As String = ""
                Dim strXFerHolesTo_Layer As String = ""

                ' Layer names are requested only when none are cached; otherwise the earlier reply
                ' is reused.
                If cstrLayerNames.Count = 0 Then
                    WF_DFMResults("", "GetF10LayerNames")
                End If
                Dim strPlatedDrills_Layer As String = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                Dim strNonPlatedDrills_Layer As String = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                Select Case strPropertyValue
                    ' "PTHonNTHtoPTH" moves plated holes off the non-plated layer onto the plated
                    ' layer; "NTHonPTHtoNTH" does the reverse.
                    Case "PTHonNTHtoPTH"
                        strXFerHolesFromWhere = "PTH"
                        strXFerHolesFrom_Layer = strNonPlatedDrills_Layer
                        strXFerHolesTo_Layer = strPlatedDrills_Layer
                    Case "NTHonPTHtoNTH"
                        strXFerHolesFromWhere = "NTH"
                        strXFerHolesFrom_Layer = strPlatedDrills_Layer
                        strXFerHolesTo_Layer = strNonPlatedDrills_Layer
                End Select
                Dim strImproperOptionSelected As String = ""
                ' Only the target layer is checked. A value other than the two names also leaves
                ' it empty, and then the message box shows empty text.
                If strXFerHolesTo_Layer = "" Then
                    'The target drill layer was not selected during the "Select Specs" DFM Rule.
                    strImproperOptionSelected = ""
                    Select Case strPropertyValue
                        Case "PTHonNTHtoPTH"
                            strImproperOptionSelected = "You are trying to move ""Plated"" holes from " & _
                            "the ""NonPlated"" drill layer to the ""Plated"" drill layer.  However, during the " & _
                            """Select Specs"" DFM Rule the ""Plated Through Holes"" option was not selected." & _
                            vbNewLine & vbNewLine & _
                            "The current operation cannot be completed. You have two options:" & vbNewLine & vbNewLine & _
                            "   1. Restart your quote and choose the" & vbNewLine & _
                            "      ""Plated Though Holes"" option during the " & vbNewLine & _
                            "      ""Select Specs"" DFM Rule." & vbNewLine & vbNewLine & _
                            "   2. Choose the option to map the ""Plated"" holes" & vbNewLine & _
                            "      to ""NonPlated"" holes."

                        Case "NTHonPTHtoNTH"
                            strImproperOptionSelected = "You are trying to move ""NonPlated"" holes from " & _
                            "the ""Plated"" drill layer to the ""NonPlated"" drill layer.  However, during the " & _
                            """Select Specs"" DFM Rule the ""NonPlated Through Holes"" option was not selected." & _
                            vbNewLine & vbNewLine & _
                            "The current operation cannot be completed. You have two options:" & vbNewLine & vbNewLine & _
                            "   1. Restart your quote and choose the" & vbNewLine & _
                            "      ""NonPlated Though Holes"" option during the " & vbNewLine & _
                            "      ""Select Specs"" DFM Rule." & vbNewLine & vbNewLine & _
                            "   2. Choose the option to map the ""NonPlated"" holes" & vbNewLine & _
                            "      to ""Plated"" holes."

                    End Select
                    MessageBox.Show(strImproperOptionSelected, "Option Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Return
                End If
                ' Both the source and target drill layers are shown before the transfer is
                ' requested.
                WF_DFMResults("", "SetLayerVisibility, Only, " & _
                              strXFerHolesFrom_Layer & ", " & strXFerHolesTo_Layer)
                ' The command carries the hole kind, the source layer number and the target layer
                ' number, in that order.
                WF_DFMResults("", "TransferHoles, " & _
                                strXFerHolesFromWhere & ", " & _
                                strXFerHolesFrom_Layer & ", " & _
                                strXFerHolesTo_Layer)
            Case "ChangePlatingStatusOfHoles"
                Dim strChangeHolesFromWhere As String = ""
                Dim strChangeHoles_Layer As String = ""

                If cstrLayerNames.Count = 0 Then
                    WF_DFMResults("", "GetF10LayerNames")
                End If
                Dim strPlatedDrills_Layer As String = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                Dim strNonPlatedDrills_Layer As String = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                ' "NTHonPTHtoPTH" works on the plated layer and relabels its non-plated holes;
                ' "PTHonNTHtoNTH" does the reverse on the non-plated layer. Deletion and
                ' re-insertion both use this one layer.
                Select Case strPropertyValue
                    Case "NTHonPTHtoPTH"
                        strChangeHolesFromWhere = "NTH"
                        strChangeHoles_Layer = strPlatedDrills_Layer
                    Case "PTHonNTHtoNTH"
                        strChangeHolesFromWhere = "PTH"
                        strChangeHoles_Layer = strNonPlatedDrills_Layer
                End Select

                ' The holes to change come back as the reply to this request in cstrDrillInfo,
                ' read immediately after.
                WF_DFMResults("", "OnlyNCTools, " & _
                                strChangeHoles_Layer & ", " & _
                                strChangeHolesFromWhere)

                Dim strHoleSpecs As String = ""
                Dim strHoleParts As String = ""
                Dim strDrillLayer As String = ""
                Dim strX As String = ""
                Dim strY As String = ""
                Dim strDrillSize As String = ""
                Dim astrHoleSpecs As New ArrayList
                Dim cstrHolesToDelete As New Collection(Of String)
                Dim cstrHolesToAdd As New Collection(Of String)
                Dim astrHoleParts() As String
                Dim strHoleSpecsToAdd As String = ""


                ' With no reply lines nothing is deleted or added, which also keeps
                ' astrHoleSpecs(0) below from being read on an empty list.
                If cstrDrillInfo.Count <> 0 Then
                    Select Case strChangeHolesFromWhere
                        Case "PTH"
                            ' The label written for re-inserted holes is the opposite of the kind
                            ' being changed: holes changed from "PTH" are re-inserted as
                            ' "Non-plated".
                            strDrillLayer = "Non-plated"
                        Case "NTH"
                            strDrillLayer = "Plated"
                    End Select

                    For intLoop = 0 To cstrDrillInfo.Count - 1
                        strHoleSpecs = cstrDrillInfo(intLoop)
                        ' Each reply line is read as comma fields: X at index 1, Y at 2 and drill
                        ' size at 3. The value read from index 0 is later overwritten.
                        strHoleParts = strHoleSpecs.Split(CChar(","))(0).Trim
                        strX = strHoleSpecs.Split(CChar(","))(1).Trim
                        strY = strHoleSpecs.Split(CChar(","))(2).Trim
                        strDrillSize = strHoleSpecs.Split(CChar(","))(3).Trim
                        ' The sort key starts with the size text, so sorting puts equal sizes next
                        ' to each other, e.g. "10 | X1, Y1".
                        astrHoleSpecs.Add(strDrillSize & " | " & "X" & strX & ", " & "Y" & strY)
                        ' One insert command per hole, carrying the new plating label and the same
                        ' layer it is deleted from.
                        strHoleSpecsToAdd = "Hole, True, " & strDrillSize & ", " & strDrillLayer & ", " & "X" & strX & ", " & "Y" & strY & ", " & strChangeHoles_Layer
                        cstrHolesToAdd.Add(strHoleSpecsToAdd)
                    Next

                    Dim strCurrentDrillSize As String = ""
                    Dim strCommandSet As String = ""

                    'Build a collection that has all the drills grouped together
                    astrHoleSpecs.Sort()
                    ' The first sorted entry's size opens the first group.
                    strHoleSpecs = CStr(astrHoleSpecs(0))
                    strHoleParts = strHoleSpecs.Split(CChar("|"))(0).Trim
                    ' Consecutive equal sizes are joined into one group. For example, sorted ["10
                    ' | X1, Y1", "10 | X2, Y2", "12 | X3, Y3"] give "10 | X1, Y1 | X2, Y2" and "12
                    ' | X3, Y3".
                    For intLoop = 0 To astrHoleSpecs.Count - 1
                        strHoleSpecs = CStr(astrHoleSpecs(intLoop))
                        strCurrentDrillSize = strHoleSpecs.Split(CChar("|"))(0).Trim
                        If strCurrentDrillSize = strHoleParts Then
                            If strCommandSet = "" Then
                                strCommandSet = strHoleSpecs
                            Else
                                strCommandSet = strCommandSet & " | " & strHoleSpecs.Split(CChar("|"))(1).Trim
                            End If
                        Else
                            cstrHolesToDelete.Add(strCommandSet)
                            strCommandSet = strHoleSpecs
                            strHoleParts = strCurrentDrillSize

                        End If
                        'A single hole forms the only group.
                        If astrHoleSpecs.Count = 1 Then
                            ' With a single hole the group is added inside the loop, and the check
                            ' after the loop skips it so it is not added twice.
                            cstrHolesToDelete.Add(strCommandSet)
                        End If
                    Next
                    'Add the final group.
                    If astrHoleSpecs.Count > 1 Then
                        ' The last group is still open when the loop ends, so it is added here.
                        cstrHolesToDelete.Add(strCommandSet)
                    End If

                    'Set up and call the DFMCode section for deleting holes.
                    Dim strHolesToDeleteFile As String = TempDirectory & "\HolesToDelete.txt"
                    For Each strHoleSpecs In cstrHolesToDelete
                        ' The same file is rewritten for each size group. The listener must
                        ' consume each "DeleteHoles" request before the next group overwrites the
                        ' file.
                        Dim objHolesToDeleteStream As New StreamWriter(strHolesToDeleteFile)
                        astrHoleParts = strHoleSpecs.Split(CChar("|"))
                        strDrillSize = astrHoleParts(0).Trim
                        ' Index 0 is the size; the rest are coordinate pairs such as "X1, Y1",
                        ' written one per line.
                        For intLoop = 1 To astrHoleParts.GetUpperBound(0)
                            objHolesToDeleteStream.WriteLine(astrHoleParts(intLoop).Trim)
                        Next
                        objHolesToDeleteStream.Close()
                        ' Each delete request names the size, the layer and the full file path.
                        WF_DFMResults("", "DeleteHoles, " & strDrillSize & ", " & strChangeHoles_Layer & ", " & _
                        strHolesToDeleteFile)
                    Next

                    Dim strHolesToAddFile As String = TempDirectory & "\HolesToAdd.txt"
                    ' All inserts go into one file, written after every delete has been requested.
                    Dim ObjHolesToAddStream As New StreamWriter(strHolesToAddFile)
                    For Each strHoleSpecs In cstrHolesToAdd
                        ObjHolesToAddStream.WriteLine(strHoleSpecs)
                    Next
                    ObjHolesToAddStream.Close()


                    ' Unlike the delete request, the insert request carries only the file name,
                    ' without its folder.
                    WF_DFMResults("", "InsertElements, " & Path.GetFileName(strHolesToAddFile))
                End If


            ' Lets a panel trigger the same step as the Show Next button.
            Case "ShowNextError"
                Dim strTitle As String = Me.Text
                ShowMyNextError(strTitle)
            Case "RecalculateErrorMargins" 'Used when Number Of Drills to be mapped has been updated
                ' The title is prefixed so the owner knows which rule the new value belongs to,
                ' e.g. "DFM Errors - Hole Spacing | value".
                SetEZPCBQuoteProperty("RecalculateErrorMargins", Me.Text & " | " & strPropertyValue)
            Case "ReCheck"
                ' Same request as the update button, sent on a panel's behalf.
                SetEZPCBQuoteProperty("SelectedDFMRuleName", SelectedDFMRuleName)
            Case Else
                ' An unknown request shows the alert and changes nothing.
                MessageBox.Show("Additional cases need to be handled in frmShowNextError; SetMainFormProperty_EventRaised_FromShowNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Select
    End Sub


End Class
