' Lets the user pick a board build spec (layer count, with or without solder mask) and which hole
' and rout kinds the board has, then restores and saves those choices through an XML form report.
' LoadDFMControlFromFormReport wires the handlers once, applies rule-set visibility and a
' 4-layer-with-mask default, and then copies the Select_Specs children into the radio buttons and
' checkboxes. UpdateFormReport turns the checked radio button's name into the spec text and writes
' it and the four hole/rout flags back into Select_Specs. It also derives the board layer count
' for General_PCB_Info. The m_Contains* fields mirror the checkboxes and are kept in step by
' chkCheckBox_CheckedChanged and by the load code.
Imports system.Xml
Imports TeldeVan.EzpcbQuote.LibraryFunctions


Public Class MFGD_Select_Specs
    REM ******************************************************************************************
    REM Variables for MFGD_Select_Specs
    REM ******************************************************************************************
    Dim blnMeLoadedAlready As Boolean = False
    REM ******************************************************************************************
    REM Variables for DFMRules
    REM ******************************************************************************************
    Dim m_SelectedSpec As String = ""
    ''' <summary>
    ''' These defaults stand until a checkbox event or a report load changes them, and the update
    ''' branch of UpdateFormReport writes these fields, not the checkboxes, into an existing report.
    ''' </summary>
    Dim m_ContainsPlatedThroughHoles As Boolean = True
    Dim m_ContainsNonPlatedThroughHoles As Boolean = False
    Dim m_ContainsPlatedInternalRouts As Boolean = False
    Dim m_ContainsNonPlatedInternalRouts As Boolean = False

    REM ******************************************************************************************
    REM Routines for DFMControl Initialization
    REM ******************************************************************************************
    Private Sub AddEventHandlers()
        ' All ten spec radio buttons share one handler, which keeps a single selection across the
        ' two group boxes.
        AddHandler opt1LayerCopperOnTopWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnBottomWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnTopWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnBottomWithMask.CheckedChanged, AddressOf optRB_CheckedChanged

        AddHandler opt2LayerWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt2LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt4LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt6LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt8LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt10LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged

        ' The four hole/rout checkboxes share one handler that copies each box's state into its
        ' matching m_Contains* field.
        AddHandler chkPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
    End Sub
    ''' <summary>
    ''' The radio buttons sit in two group boxes, so WinForms only clears siblings inside one group;
    ''' this handler clears the other group by hand. Example: checking opt4LayerWithMask unchecks
    ''' the three without-mask buttons.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim opt As RadioButton = DirectCast(sender, RadioButton)
        ' Only the newly checked button acts. Setting Checked = False below raises this event
        ' again with Checked false, and this early return stops that from cascading.
        If Not opt.Checked Then
            Return
        End If
        Select Case opt.Name
            ' These three names are the without-mask buttons, so the with-mask group is cleared.
            ' Every other name is a with-mask button and clears these three instead.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False
            Case Else
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
        End Select
    End Sub
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim chk As CheckBox = DirectCast(sender, CheckBox)
        ' The dispatch is by control Name, so renaming a checkbox in the designer sends it to the
        ' Case Else alert.
        Select Case chk.Name
            Case "chkPlatedThroughHoles"
                If chk.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If chk.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If chk.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If chk.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else
                ' Raised only for a checkbox name not listed above, which means a new checkbox was
                ' wired without a case here.
                MessageBox.Show(
                    "Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    REM ******************************************************************************************
    REM Routines for Properties
    REM ******************************************************************************************
    Private ReadOnly Property SelectedSpec() As String
        Get
            Return m_SelectedSpec
        End Get
    End Property
    Private ReadOnly Property ContainsPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsPlatedThroughHoles
        End Get
    End Property
    Private ReadOnly Property ContainsNonPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsNonPlatedThroughHoles
        End Get
    End Property
    Private ReadOnly Property ContainsPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsPlatedInternalRouts
        End Get
    End Property
    Private ReadOnly Property ContainsNonPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsNonPlatedInternalRouts
        End Get
    End Property

    REM ******************************************************************************************
    REM Routines for Control events
    REM ******************************************************************************************
    Private Sub MFGD_Select_Specs_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    REM ******************************************************************************************
    REM Routines for DFMControl-specific functionality
    REM ******************************************************************************************
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The guard attaches the handlers only once; a second attach would run each handler twice
        ' per event. The default selection is set only on this first pass, so a later report load
        ' keeps the current choice unless the report overrides it.
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            PopulateControls()

            blnMeLoadedAlready = True
            ' Checked is set after AddEventHandlers, so optRB_CheckedChanged already clears any
            ' without-mask button. A SelectedSpec value read below then replaces this default.
            opt4LayerWithMask.Checked = True
        End If


        REM --------------------------------------------------------------------------------------------------------------------------------------------
        REM Get the report and starting node
        REM --------------------------------------------------------------------------------------------------------------------------------------------
        Dim DFMReport As New XmlDocument
        ' The report is fetched by form name, and the freshly constructed XmlDocument is replaced
        ' by the returned one.
        DFMReport = GetXMLDocument(XMZFormName)

        REM --------------------------------------------------------------------------------------------------------------------------------------------
        REM Get the Data from the Form Report
        REM --------------------------------------------------------------------------------------------------------------------------------------------
        Dim nodeCurrent As XmlNode
        Dim strValue As String = ""

        ' The second argument is a comma-separated node path from DFMRules down to Select_Specs.
        nodeCurrent = XMLReportFile.GetXMLNode(DFMReport, "DFMRules, Select_Specs")
        ' The code treats getting the document root back as "node not found" and leaves every
        ' control as it is.
        If nodeCurrent Is DFMReport.DocumentElement Then
            REM ''''No controls node could be found so just return
        Else
            If nodeCurrent.HasChildNodes Then
                REM ''''Now loop through the children
                For Each child As XmlNode In nodeCurrent.ChildNodes
                    Select Case child.Name
                        Case "SelectedSpec"
                            ' The stored text is the radio button name without its "opt" prefix,
                            ' as written by DetermineSelectedSpec. Checking the matching button
                            ' fires optRB_CheckedChanged, which clears the other group.
                            strValue = child.InnerText

                            Select Case strValue
                                Case "1LayerCopperOnTopWithoutMask"
                                    opt1LayerCopperOnTopWithoutMask.Checked = True
                                Case "1LayerCopperOnBottomWithoutMask"
                                    opt1LayerCopperOnBottomWithoutMask.Checked = True
                                Case "2LayerWithoutMask"
                                    opt2LayerWithoutMask.Checked = True

                                Case "1LayerCopperOnTopWithMask"
                                    opt1LayerCopperOnTopWithMask.Checked = True
                                Case "1LayerCopperOnBottomWithMask"
                                    opt1LayerCopperOnBottomWithMask.Checked = True
                                Case "2LayerWithMask"
                                    opt2LayerWithMask.Checked = True
                                Case "4LayerWithMask"
                                    opt4LayerWithMask.Checked = True
                                Case "6LayerWithMask"
                                    opt6LayerWithMask.Checked = True
                                Case "8LayerWithMask"
                                    opt8LayerWithMask.Checked = True
                                Case "10LayerWithMask"
                                    opt10LayerWithMask.Checked = True
                                Case Else
                                    ' Any unlisted or empty SelectedSpec text only shows this
                                    ' alert, and the previous selection stays checked.
                                    MessageBox.Show(
                                        "Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                        Case "ContainsPlatedThroughHoles"
                            strValue = child.InnerText
                            ' The values are compared exactly, so they must be "True" or "False"
                            ' as Boolean.ToString produces in UpdateFormReport. "true" or "1"
                            ' falls into the alert case.
                            Select Case strValue
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    ' Both the field and the checkbox are set. If the box's state
                                    ' changes, chkCheckBox_CheckedChanged also fires and writes
                                    ' the same value, so the two stay consistent either way.
                                    chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show(
                                    "Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                        Case "ContainsNonPlatedThroughHoles"
                            strValue = child.InnerText
                            Select Case strValue
                                Case "True"
                                    m_ContainsNonPlatedThroughHoles = True
                                    chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedThroughHoles = False
                                    chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show(
                                    "Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                        Case "ContainsPlatedInternalRouts"
                            strValue = child.InnerText
                            Select Case strValue
                                Case "True"
                                    m_ContainsPlatedInternalRouts = True
                                    chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsPlatedInternalRouts = False
                                    chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show(
                                    "Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                        Case "ContainsNonPlatedInternalRouts"
                            strValue = child.InnerText
                            Select Case strValue
                                Case "True"
                                    m_ContainsNonPlatedInternalRouts = True
                                    chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedInternalRouts = False
                                    chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show(
                                    "Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                    End Select
                Next
                ' The report goes back to storage only when Select_Specs had children; the
                ' missing-node and empty-node paths skip this save.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & DFMReport.InnerXml)
            End If
        End If

        REM Now set the form to run the next step 
        DFMStatus = "OK"
        ' Whether or not report data was found, the step is marked OK and the wizard may go
        ' forward: Next is enabled and Float is disabled.
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub
    ''' <summary>
    ''' Adjusts which choices are offered according to RuleSetName. "Standard" allows with-mask
    ''' boards up to 6 layers and no internal routs. "Extended" allows up to 8 layers plus routs.
    ''' "BralaRel" leaves the designer layout unchanged. Hidden checkboxes still keep and save their
    ''' Checked state.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                ' Disabling the group box disables its child radio buttons too, so without-mask
                ' specs cannot be picked, though a report can still check one in code.
                grpPCBWithoutMask.Enabled = False
                opt8LayerWithMask.Visible = False
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False
            Case "Extended"
                grpPCBWithoutMask.Enabled = False
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True
            Case "BralaRel"

            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub
    ''' <summary>
    ''' Builds the spec text from the checked radio button's name by dropping the first three
    ''' characters ("opt"). Example: opt10LayerWithMask gives "10LayerWithMask". If no button is
    ''' checked, the result is "".
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim NotManual As Boolean = False
        ' The field is cleared first, so a spec from an earlier call cannot survive when nothing
        ' is checked.
        m_SelectedSpec = ""
        Dim ctl As Control = Nothing
        Dim rb As RadioButton = Nothing
        For Each ctl In grpPCBWithoutMask.Controls
            ' The comparison uses the exact runtime type name, so controls of a RadioButton
            ' subclass would be skipped.
            If ctl.GetType().Name = "RadioButton" Then
                rb = DirectCast(ctl, RadioButton)
                If rb.Checked Then
                    m_SelectedSpec = rb.Name.Substring(3)
                    Exit For
                End If
            End If
        Next
        If Not NotManual Then
            ' The with-mask group is scanned second, so a checked button here overwrites a spec
            ' already found in the without-mask group.
            For Each ctl In grpPCBWithMask.Controls
                If ctl.GetType().Name = "RadioButton" Then
                    rb = DirectCast(ctl, RadioButton)
                    If rb.Checked Then
                        m_SelectedSpec = rb.Name.Substring(3)
                        Exit For
                    End If
                End If
            Next
        End If
        Return m_SelectedSpec
    End Function
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        ' DetermineSelectedSpec already assigns m_SelectedSpec, and this line assigns the same
        ' value again.
        m_SelectedSpec = DetermineSelectedSpec()
        REM --------------------------------------------------------------------------------------------------------------------------------------------
        REM Get the report and starting node
        REM --------------------------------------------------------------------------------------------------------------------------------------------
        Dim DFMReport As New XmlDocument
        DFMReport = GetXMLDocument(XMZFormName)
        REM --------------------------------------------------------------------------------------------------------------------------------------------
        REM Update the data for the DFMRules
        REM --------------------------------------------------------------------------------------------------------------------------------------------
        Dim nodeCurrent As XmlNode
        ' This code uses nodeCurrent directly, so it relies on GetXMLNode returning a node even
        ' when Select_Specs is absent.
        nodeCurrent = XMLReportFile.GetXMLNode(DFMReport, "DFMRules, Select_Specs")
        REM ''''If Data node doesn't exist then create it and all of its children
        If Not nodeCurrent.HasChildNodes Then
            Dim elementSelectedSpec As XmlElement = DFMReport.CreateElement("SelectedSpec")
            elementSelectedSpec.InnerText = m_SelectedSpec
            nodeCurrent.AppendChild(elementSelectedSpec)

            Dim elementContainsPlatedThroughHoles As XmlElement = DFMReport.CreateElement("ContainsPlatedThroughHoles")
            ' The flags are written as the literal strings "True"/"False", the only values
            ' LoadDFMControlFromFormReport accepts.
            If chkPlatedThroughHoles.Checked Then
                elementContainsPlatedThroughHoles.InnerText = "True"
            Else
                elementContainsPlatedThroughHoles.InnerText = "False"
            End If
            nodeCurrent.AppendChild(elementContainsPlatedThroughHoles)

            Dim elementContainsNonPlatedThroughHoles As XmlElement = DFMReport.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                elementContainsNonPlatedThroughHoles.InnerText = "True"
            Else
                elementContainsNonPlatedThroughHoles.InnerText = "False"
            End If
            nodeCurrent.AppendChild(elementContainsNonPlatedThroughHoles)

            Dim elementContainsPlatedInternalRouts As XmlElement = DFMReport.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                elementContainsPlatedInternalRouts.InnerText = "True"
            Else
                elementContainsPlatedInternalRouts.InnerText = "False"
            End If
            nodeCurrent.AppendChild(elementContainsPlatedInternalRouts)

            Dim elementContainsNonPlatedInternalRouts As XmlElement = DFMReport.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                elementContainsNonPlatedInternalRouts.InnerText = "True"
            Else
                elementContainsNonPlatedInternalRouts.InnerText = "False"
            End If
            nodeCurrent.AppendChild(elementContainsNonPlatedInternalRouts)
            REM ============================================================================================================
        Else
            REM ''''Now loop through the children
            For Each child As XmlNode In nodeCurrent.ChildNodes
                ' Existing children are overwritten in place by name. An expected child that is
                ' missing from the report is not added here, and unknown children are left alone.
                Select Case child.Name
                    Case "SelectedSpec"
                        child.InnerText = ""
                        child.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        child.InnerText = ""
                        ' Boolean.ToString yields "True" or "False", matching the exact strings
                        ' the load code parses.
                        child.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        child.InnerText = ""
                        child.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        child.InnerText = ""
                        child.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        child.InnerText = ""
                        child.InnerText = m_ContainsNonPlatedInternalRouts.ToString

                End Select
            Next
        End If

        REM --------------------------------------------------------------------------------------------------------------------------------------------
        REM Update General_PCB_Info
        REM --------------------------------------------------------------------------------------------------------------------------------------------
        nodeCurrent = XMLReportFile.GetXMLNode(DFMReport, "DFMRules, General_PCB_Info")
        ' As in the load path, getting the root back means General_PCB_Info was not found, and
        ' only the final save runs.
        If nodeCurrent Is DFMReport.DocumentElement Then
        Else
            If nodeCurrent.HasChildNodes Then
                REM ''''Now loop through the children
                Dim strCurrentLayers As String
                For Each child As XmlNode In nodeCurrent.ChildNodes
                    Select Case child.Name
                        ' The layer count is the text before the first uppercase "L" in the spec.
                        ' Examples: "10LayerWithMask" has L at index 2, giving "10" and then 10;
                        ' "1LayerCopperOnTopWithMask" gives 1.
                        Case "NumberOfBoardLayers"
                            REM Update number of current board layers
                            Dim intNumberOfBoardLayers_Location As Integer = m_SelectedSpec.IndexOf("L"c)
                            strCurrentLayers = ""
                            ' An empty spec (no button checked) has no "L", so IndexOf returns -1
                            ' and the alert below is shown. intNumberOfBoardLayers then keeps its
                            ' earlier value, and that value is still written to the node.
                            If Not intNumberOfBoardLayers_Location = -1 Then
                                strCurrentLayers = m_SelectedSpec.Substring(0, intNumberOfBoardLayers_Location)
                                Try
                                    ' CInt throws if the prefix is not numeric. The catch only
                                    ' shows the message, so the previous layer count is kept.
                                    intNumberOfBoardLayers = CInt(strCurrentLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show(
                                    "Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbNewLine &
                                    vbNewLine &
                                    "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            REM ======================================================================
                            child.InnerText = ""
                            ' After the one NumberOfBoardLayers child is written, the loop exits
                            ' and leaves any later children of General_PCB_Info untouched.
                            child.InnerText = intNumberOfBoardLayers.ToString
                            REM ======================================================================
                            Exit For
                    End Select
                Next
            End If
        End If
        ' The whole updated document is passed as "form name|XML text", and the save always
        ' happens here, even when General_PCB_Info was not found.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & DFMReport.InnerXml)
    End Sub
End Class
