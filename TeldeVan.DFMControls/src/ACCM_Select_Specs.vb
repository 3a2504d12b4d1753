' Lets the user pick one board build spec from two groups of radio buttons, or a layer count from
' a combo box, plus four hole and rout check boxes, and keeps that choice in the Select_Specs
' section of an XML form report. LoadDFMControlFromFormReport wires the handlers once, shapes the
' controls by RuleSetName, defaults to the 4-layer masked option and then restores any saved
' values from the report. The change handlers clear the other sources of a choice whenever one is
' made, and they copy the check boxes into module-level fields. UpdateFormReport turns the current
' choice into a spec string through DetermineSelectedSpec and writes it and the four flags back.
' It then derives the board layer count for General_PCB_Info and saves the document.
Imports System.Xml

Public Class ACCM_Select_Specs
    Inherits DFMUserControl

    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport. Without it, a second load would
    ''' attach every handler again, so each change would run its handler twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' All controls share three handlers that branch on the sender's Name, so a renamed or added
    ''' control falls into their Case Else branches. These handlers must be attached before any
    ''' Checked value is set in code, or that setting will not clear the other controls.
    ''' </summary>
    Private Sub AddEventHandlers()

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

        AddHandler chkPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged

        AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged

    End Sub

    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)

        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        Dim strRB As String


        ' Only the button that became checked acts here. The buttons this handler unchecks
        ' re-enter with Checked False and leave at once, so the cascade stops after one level.
        If rb.Checked = False Then
            Exit Sub
        End If

        strRB = rb.Name
        ' Radio buttons only clear siblings in their own container, so the buttons of the other
        ' group box have to be cleared by hand.
        Select Case strRB

            ' The three without-mask buttons land here, and the combo is not reset on this path.
            ' Any other name, including all seven with-mask buttons, goes to Case Else.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"

                ' uncheck all From the with mask group cause only one radiobutton's value will be passed globally.
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False

            Case Else

                ' uncheck all From the non mask mask group cause only one radiobutton's value will be passed globally.
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False

                ' set advanced layer count cbo to N/A without running its handler, which would check the 4-layer option
                RemoveHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
                ' For example, checking opt6LayerWithMask while the combo shows a layer count puts
                ' the combo back to N/A without running its handler, so the 6-layer button stays
                ' checked and DetermineSelectedSpec yields 6LayerWithMask. The handler is attached
                ' again right after, so later picks on the combo still clear the radio buttons.
                cboAdvancedLayerCount.SelectedItem = "N/A"
                AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        End Select

    End Sub

    ''' <summary>
    ''' Copies each check box state into its m_Contains field. UpdateFormReport writes those fields,
    ''' not the check boxes, when the report nodes already exist. Matching is by control Name, so a
    ''' new check box needs its own Case here.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)

        Dim chk As CheckBox = DirectCast(sender, CheckBox)
        Dim strChk As String = chk.Name

        Select Case strChk

            Case "chkPlatedThroughHoles"
                ' Set module level variables first
                If chk.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If

            Case "chkNonPlatedThroughHoles"
                ' Set module level variables first
                If chk.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If

            Case "chkPlatedInternalRouts"
                ' Set module level variables first
                If chk.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If

            Case "chkNonPlatedInternalRouts"
                ' Set module level variables first
                If chk.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If

            ' Reached by a sender wired to this handler whose Name has no Case above; no field
            ' changes then.
            Case Else

                ' Prevents code from completing
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

    ''' <summary>
    ''' Picking a layer count clears every radio button, so DetermineSelectedSpec falls through to
    ''' the combo value. Picking "N/A" checks the 4-layer option instead.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)

        ' The optRB_CheckedChanged handler detaches this handler while it resets the combo to N/A,
        ' so that reset never reaches this method.
        Dim cbo As ComboBox = DirectCast(sender, ComboBox)
        Dim strCbo As String = cbo.Name
        Dim strAdvancedLayerCount As String
        Dim rb As RadioButton = Nothing
        Dim ctrl As Control

        Select Case strCbo

            Case "cboAdvancedLayerCount"

                ' The combo must have a selection at this point, because ToString is called on
                ' SelectedItem directly.
                strAdvancedLayerCount = cboAdvancedLayerCount.SelectedItem.ToString

                Select Case strAdvancedLayerCount

                    Case "N/A"

                        ' check opt4LayerWithMask as default
                        opt4LayerWithMask.Checked = True

                    Case Else

                        ' uncheck all controls in both groupboxes
                        opt1LayerCopperOnTopWithoutMask.Checked = False
                        opt1LayerCopperOnBottomWithoutMask.Checked = False
                        opt2LayerWithoutMask.Checked = False
                        ' Each button cleared here runs optRB_CheckedChanged, which returns at
                        ' once because Checked is False. Only controls whose runtime type name is
                        ' exactly RadioButton are matched, so a subclass of RadioButton would be
                        ' skipped.
                        For Each ctrl In grpPCBWithMask.Controls
                            Select Case ctrl.GetType.Name
                                Case "RadioButton"
                                    rb = DirectCast(ctrl, RadioButton)
                                    rb.Checked = False
                            End Select
                        Next

                End Select

            ' A combo with any other name is ignored silently, unlike an unknown check box, which
            ' raises a message.
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Holds the spec string last produced by DetermineSelectedSpec, such as 4LayerWithMask or 12
    ''' Layer. UpdateFormReport also reads it to derive the board layer count.
    ''' </summary>
    Dim m_SelectedSpec As String = ""
    ''' <summary>
    ''' Plated through holes start as True and the other three flags as False. After that, only the
    ''' check box handler and LoadDFMControlFromFormReport change them.
    ''' </summary>
    Dim m_ContainsPlatedThroughHoles As Boolean = True
    Dim m_ContainsNonPlatedThroughHoles As Boolean = False
    Dim m_ContainsPlatedInternalRouts As Boolean = False
    Dim m_ContainsNonPlatedInternalRouts As Boolean = False

    ''' <summary>
    ''' These are read-only views of the fields above; the rest of the class reads and writes the
    ''' fields directly.
    ''' </summary>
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

#End Region

    Private Sub ACCM_Select_Specs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

#Region "FloatLoad"
    ''' <summary>
    ''' Restores the page from the report every time it runs, but does the setup only on the first
    ''' call.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        ' Handlers are attached before the 4-layer default is checked, so that default runs
        ' optRB_CheckedChanged and the combo is set to N/A.
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            ' Read in any property values
            PopulateControls()
            blnMeLoadedAlready = True
            ' 4 layer option as default
            opt4LayerWithMask.Checked = True
        End If
        ' Load this back into the form
        Dim XMLDoc As New XmlDocument
        ' The new XmlDocument above is replaced by the one GetXMLDocument returns for this form.
        ' Edits below apply to that object and are saved back as its InnerXml.
        XMLDoc = GetXMLDocument(XMZFormName)
        Dim strSelectedSpec As String = ""
        Dim XMLNode As System.Xml.XmlNode
        Dim strTempString As String

        XMLNode = XMLReportFile.GetXMLNode(XMLDoc, "DFMRules, Select_Specs")
        ' Check if XMLReport has additional data to set fields on the form.
        ' if the returned node is the DocumentElement, then we do not have data
        ' saved from the DFMControl.
        If XMLNode IsNot XMLDoc.DocumentElement Then
            ' Check to make sure there are child elements (could be an empty element)
            If XMLNode.HasChildNodes Then
                ' Get all child elements, assign to child node object
                For Each objChildNode As System.Xml.XmlNode In XMLNode.ChildNodes
                    ' Each item is a child of Select_Specs
                    ' Check for each specific child.
                    Select Case objChildNode.Name
                        ' Children are applied in document order, so if the same child appears
                        ' twice the later one wins. Saved spec values are the option names without
                        ' their opt prefix, as DetermineSelectedSpec writes them. Checking a
                        ' button also fires optRB_CheckedChanged, which clears the other group.
                        Case "SelectedSpec"
                            strSelectedSpec = objChildNode.InnerText
                            ' Select Case handles different possible values
                            Select Case strSelectedSpec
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
                                    ' For 12 Layer, the six characters of " Layer" are cut from a
                                    ' length of 8, leaving 12, which is then looked up among the
                                    ' combo items. Selecting it runs the combo handler, which
                                    ' clears all radio buttons.
                                    If strSelectedSpec.EndsWith(" Layer") Then
                                        ' Saved from the advanced layer count combo, e.g. "12 Layer"
                                        cboAdvancedLayerCount.SelectedItem = strSelectedSpec.Substring(0, strSelectedSpec.Length - " Layer".Length)
                                    Else
                                        ' Prevents code from completing
                                        MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If

                            End Select
                        Case "ContainsPlatedThroughHoles"
                            strTempString = objChildNode.InnerText
                            ' Only the exact strings True and False are accepted, which matches
                            ' what Boolean.ToString writes in UpdateFormReport. Setting the check
                            ' box also runs its handler, which sets the same field again.
                            Select Case strTempString
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    chkPlatedThroughHoles.Checked = False
                                Case Else
                                    ' Prevents code from completing
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedThroughHoles"
                            strTempString = objChildNode.InnerText
                            Select Case strTempString
                                Case "True"
                                    m_ContainsNonPlatedThroughHoles = True
                                    chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedThroughHoles = False
                                    chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    ' Prevents code from completing
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsPlatedInternalRouts"
                            strTempString = objChildNode.InnerText
                            Select Case strTempString
                                Case "True"
                                    m_ContainsPlatedInternalRouts = True
                                    chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsPlatedInternalRouts = False
                                    chkPlatedInternalRouts.Checked = False
                                Case Else
                                    ' Prevents code from completing
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedInternalRouts"
                            strTempString = objChildNode.InnerText
                            Select Case strTempString
                                Case "True"
                                    m_ContainsNonPlatedInternalRouts = True
                                    chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedInternalRouts = False
                                    chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    ' Prevents code from completing
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                    End Select
                Next ' objChildNode.

                ' Save changes
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XMLDoc.InnerXml)
            End If 'hasXMLData
        End If 'isDocumentElement

        ' If made it this far, this DFMControl is OK
        DFMStatus = "OK"
        ' Advance to the next page.
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        ' Prevent the user from navigating backwards to this page
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Standard hides the 10-layer option and both internal rout boxes, Extended shows them, and
    ''' both hide the combo and its label. Advanced only shows the combo and its label and leaves
    ''' the other controls as they are.
    ''' </summary>
    Private Sub PopulateControls()


        ' Show correct group for the selected service type
        Select Case RuleSetName
            Case "Standard"

                ' only show 1, 2, 4, 6, and 8 layer, i.e. sans 10 layer option and sans advanced layer count
                grpPCBWithoutMask.Enabled = True
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False

                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False

            Case "Extended"

                ' only show 1, 2, 4, 6, 8 & 10 layer, i.e. sans  advanced layer count
                grpPCBWithoutMask.Enabled = True
                opt10LayerWithMask.Visible = True
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True

                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False

            Case "Advanced"

                ' only show advanced layer count

                lblAdvanced.Visible = True
                cboAdvancedLayerCount.Visible = True

            ' Any other rule set name leaves every control unchanged and raises an error message.
            Case Else
                ' Should never reach this step due to validation
                ' Prevents code from completing
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub
#End Region

#Region "StartDFMStep"
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        ' Not used for a float data control

    End Sub
#End Region

#Region "UpdateFormReport"
    ''' <summary>
    ''' Builds the spec string in a fixed order of precedence: the first checked button in the
    ''' without-mask group, then the first in the with-mask group, then the combo value. The spec is
    ''' the button name minus its three-character opt prefix, so opt8LayerWithMask gives
    ''' 8LayerWithMask. With no button checked and the combo at 12, the result is 12 Layer. The
    ''' result is also stored in m_SelectedSpec.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String

        Dim blnIsSelected As Boolean = False
        Dim rb As RadioButton = Nothing
        Dim ctrl As Control

        ' The value is cleared first so that no stale value survives, and every path below sets it
        ' again.
        m_SelectedSpec = ""

        ' Scan order follows the Controls collection, so if two buttons were somehow checked, the
        ' first one found wins.
        For Each ctrl In grpPCBWithoutMask.Controls
            Select Case ctrl.GetType.Name
                Case "RadioButton"
                    rb = DirectCast(ctrl, RadioButton)
                    If rb.Checked = True Then

                        m_SelectedSpec = rb.Name.Substring(3)

                        blnIsSelected = True

                        Exit For

                    End If
            End Select
        Next

        If blnIsSelected <> True Then
            For Each ctrl In grpPCBWithMask.Controls
                Select Case ctrl.GetType.Name
                    Case "RadioButton"
                        rb = DirectCast(ctrl, RadioButton)
                        If rb.Checked = True Then

                            m_SelectedSpec = rb.Name.Substring(3)

                            blnIsSelected = True

                            Exit For

                        End If
                End Select
            Next
        End If

        ' With no button checked, the combo must hold a selection, because SelectedItem is read
        ' with ToString. Picking N/A in the combo checks a button, so reaching here means a count
        ' other than N/A was picked.
        If blnIsSelected <> True Then
            m_SelectedSpec = cboAdvancedLayerCount.SelectedItem.ToString & " Layer"
        End If

        Return m_SelectedSpec

    End Function

    ''' <summary>
    ''' Writes the current choice into Select_Specs and then refreshes NumberOfBoardLayers in
    ''' General_PCB_Info from it. The whole document is then saved through the property call at the
    ''' end.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        ' First determine which spec was selected and set module-level variable
        m_SelectedSpec = DetermineSelectedSpec()

        ' Get XMLDocument object from XML_All property of EZPCBQuote 
        Dim XMLDoc As New XmlDocument
        XMLDoc = GetXMLDocument(XMZFormName)
        Dim strNewText As String

        ' Get the Select_Specs node
        Dim XMLNode As System.Xml.XmlNode
        XMLNode = XMLReportFile.GetXMLNode(XMLDoc, "DFMRules, Select_Specs")

        'Add child node to Select_Specs node of report based on form data if it doesn't already exist
        If Not XMLNode.HasChildNodes Then
            Dim strChildNode As String
            strChildNode = "SelectedSpec"
            Dim xmleChildNode As XmlElement = XMLDoc.CreateElement(strChildNode)
            xmleChildNode.InnerText = m_SelectedSpec
            XMLNode.AppendChild(xmleChildNode)

            strChildNode = "ContainsPlatedThroughHoles"

            Dim xmleChildNode1 As XmlElement = XMLDoc.CreateElement(strChildNode)

            ' This branch reads the check boxes directly. The update branch below reads the
            ' m_Contains fields kept in step by chkCheckBox_CheckedChanged.
            If chkPlatedThroughHoles.Checked Then
                xmleChildNode1.InnerText = "True"
            Else
                xmleChildNode1.InnerText = "False"
            End If
            XMLNode.AppendChild(xmleChildNode1)

            strChildNode = "ContainsNonPlatedThroughHoles"

            Dim xmleChildNode2 As XmlElement = XMLDoc.CreateElement(strChildNode)

            If chkNonPlatedThroughHoles.Checked Then
                xmleChildNode2.InnerText = "True"
            Else
                xmleChildNode2.InnerText = "False"
            End If

            XMLNode.AppendChild(xmleChildNode2)

            strChildNode = "ContainsPlatedInternalRouts"

            Dim xmleChildNode3 As XmlElement = XMLDoc.CreateElement(strChildNode)

            If chkPlatedInternalRouts.Checked Then
                xmleChildNode3.InnerText = "True"
            Else
                xmleChildNode3.InnerText = "False"
            End If

            XMLNode.AppendChild(xmleChildNode3)

            strChildNode = "ContainsNonPlatedInternalRouts"

            Dim xmleChildNode4 As XmlElement = XMLDoc.CreateElement(strChildNode)

            If chkNonPlatedInternalRouts.Checked Then
                xmleChildNode4.InnerText = "True"
            Else
                xmleChildNode4.InnerText = "False"
            End If

            XMLNode.AppendChild(xmleChildNode4)

        Else

            'look for child node.  If exists, update with current data from user interface
            For Each objChildNode As System.Xml.XmlNode In XMLNode.ChildNodes

                ' Check for each specific child.
                Select Case objChildNode.Name
                    Case "SelectedSpec"
                        objChildNode.InnerText = "" ' Erase any old data from the NODE
                        objChildNode.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        objChildNode.InnerText = "" ' Erase any old data from the NODE
                        objChildNode.InnerText = m_ContainsPlatedThroughHoles.ToString()
                    Case "ContainsNonPlatedThroughHoles"
                        objChildNode.InnerText = "" ' Erase any old data from the NODE
                        objChildNode.InnerText = m_ContainsNonPlatedThroughHoles.ToString()
                    Case "ContainsPlatedInternalRouts"
                        objChildNode.InnerText = "" ' Erase any old data from the NODE
                        objChildNode.InnerText = m_ContainsPlatedInternalRouts.ToString()
                    Case "ContainsNonPlatedInternalRouts"
                        objChildNode.InnerText = "" ' Erase any old data from the NODE
                        objChildNode.InnerText = m_ContainsNonPlatedInternalRouts.ToString()
                End Select
            Next
        End If

        ' GetXMLNode returns the document element when the section is absent, so the identity test
        ' below skips the layer update in that case.
        XMLNode = XMLReportFile.GetXMLNode(XMLDoc, "DFMRules, General_PCB_Info")

        If XMLNode IsNot XMLDoc.DocumentElement Then
            ' Check to make sure there are child elements (could be an empty element)
            If XMLNode.HasChildNodes Then
                For Each objChildNode As System.Xml.XmlNode In XMLNode.ChildNodes
                    ' Check for each specific child.
                    Select Case objChildNode.Name
                        ' The layer count is the text before the first capital L: 4LayerWithMask
                        ' gives 4, 1LayerCopperOnTopWithoutMask gives 1, and 12 Layer gives "12 "
                        ' with its trailing space. Only the first NumberOfBoardLayers child is
                        ' updated, because the loop exits after it.
                        Case "NumberOfBoardLayers"
                            ' Set global member variable
                            Dim intPositionOfL As Integer = m_SelectedSpec.IndexOf("L"c)
                            strNewText = ""

                            If intPositionOfL <> -1 Then

                                strNewText = m_SelectedSpec.Substring(0, intPositionOfL)


                                Try
                                    ' If CInt fails, the message is shown and
                                    ' intNumberOfBoardLayers keeps whatever value it already had.
                                    ' That value is still written to the node below.
                                    intNumberOfBoardLayers = CInt(strNewText)
                                Catch exp As Exception
                                    MessageBox.Show(exp.Message)
                                End Try

                            Else
                                ' Error should never occur
                                ' Prevents code from completing
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbNewLine & vbNewLine & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                            End If

                            ' Erase any old data from the NODE
                            objChildNode.InnerText = ""
                            ' Fill in the node witht eh NEW info
                            objChildNode.InnerText = intNumberOfBoardLayers.ToString

                            ' Required exit
                            Exit For

                    End Select
                Next ' objChildNode.

            End If
        End If

        'Save changes
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XMLDoc.InnerXml)

    End Sub
#End Region


End Class
