''' <summary>
''' Lets the user pick one board specification (layer count, with or without solder mask) and four
''' hole and rout flags, and keeps them in the "Select_Specs" section of the form's XML report.
''' LoadDFMControlFromFormReport does one-time setup on its first call, then restores the radio
''' buttons and check boxes from any saved child nodes. The check-box handler keeps the four
''' m_Contains fields in step with the boxes. UpdateFormReport gets the checked radio button through
''' DetermineSelectedSpec, writes the section back, and derives NumberOfBoardLayers in
''' "General_PCB_Info" from the spec's leading digits. It then hands the whole document to
''' SetEZPCBQuoteProperty("SaveXMZFile"). The text saved and the names matched on load must stay
''' identical, as in "4LayerWithMask" and "True"/"False".
''' </summary>
Public Class RCCM_Select_Specs
    Inherits DFMUserControl

    '===============================================================================
    '**** Class Variables and Their Accessors ****
    Private m_SelectedSpec As String = "" ' Setting the value is accomplished by DetermineSelectedSpec.
    ''' <summary>
    ''' Holds the spec text taken from the checked radio button's name, so "opt6LayerWithMask"
    ''' becomes "6LayerWithMask". UpdateFormReport also parses its leading digits into the board
    ''' layer count.
    ''' </summary>
    Private ReadOnly Property SelectedSpec() As String
        Get
            Return m_SelectedSpec
        End Get
    End Property


    ''' <summary>
    ''' Changed by chkCheckBox_CheckedChanged and by LoadDFMControlFromFormReport. UpdateFormReport
    ''' writes it with Boolean.ToString, giving "True" or "False", the exact strings the load method
    ''' matches.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True '  We expect that all PCBs have plated through holes.
    Private ReadOnly Property ContainsPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsPlatedThroughHoles
        End Get
    End Property

    ''' <summary>
    ''' Tracks chkNonPlatedThroughHoles and stays False until a saved "True" or a checked box
    ''' changes it.
    ''' </summary>
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private ReadOnly Property ContainsNonPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsNonPlatedThroughHoles
        End Get
    End Property

    ''' <summary>
    ''' Tracks chkPlatedInternalRouts. PopulateControls hides that box under the "Standard" rule
    ''' set, so there only a saved report can change this from False.
    ''' </summary>
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private ReadOnly Property ContainsPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsPlatedInternalRouts
        End Get
    End Property

    ''' <summary>
    ''' Tracks chkNonPlatedInternalRouts, under the same rules as the plated internal rout flag
    ''' above.
    ''' </summary>
    Private m_ContainsNonPlatedInternalRouts As Boolean = False
    Private ReadOnly Property ContainsNonPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsNonPlatedInternalRouts
        End Get
    End Property

    '===============================================================================


    '===============================================================================
    '**** Class Subs ****
    Private Sub RCCM_Select_Specs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub


    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport. Without it, each further call
    ''' would add the same handlers again, and every CheckedChanged would then run its handler more
    ''' than once.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Restores the step from the form's XML report. Each child of Select_Specs is matched by name;
    ''' a known name with an unexpected value shows an alert and leaves its control as it was, and
    ''' unknown child names are skipped. When no saved children exist, the defaults from the
    ''' first-call setup stay in place. On exit the step is always marked OK and the Next button
    ''' enabled.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        '... We need to read from the XmlDocument the Select_Specs.  If they
        '... exist (we have already stepped through the Select_Specs step once before) then we need
        '... to setcheck the incoming radiobuttons to the names indicated in the XmlDocument.
        If Not blnMeLoadedAlready Then
            ' Handlers are added before the default check below, so checking opt4LayerWithMask
            ' already runs optRB_CheckedChanged and clears the three without-mask buttons.
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            ' Default choice. A saved SelectedSpec read further down replaces it.
            Me.opt4LayerWithMask.Checked = True
        End If

        ' GetXMLDocument replaces the empty document just created, and every read below uses the
        ' returned one.
        Dim xmlDFM As New System.Xml.XmlDocument
        xmlDFM = Me.GetXMLDocument(Me.XMZFormName)

        Dim strSelectedSpec As String = ""
        ' Looks up the Select_Specs section under DFMRules. When the lookup yields the root
        ' element itself, the block below leaves it untouched and nothing is restored.
        Dim theXmlNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDFM, "DFMRules, Select_Specs")
        Dim CheckNodeIsDocumentElement As System.Xml.XmlNode

        CheckNodeIsDocumentElement = theXmlNode
        If CheckNodeIsDocumentElement Is xmlDFM.DocumentElement Then
            '... then do nothing because we dont have write to fuck with the root node
        Else
            ' ... process all those children.
            If theXmlNode.HasChildNodes Then
                '... obviously we already have a tree below us that we are interested in
                For Each xndChild As System.Xml.XmlNode In theXmlNode.ChildNodes

                    Dim strName As String = xndChild.Name
                    '... Select_Specs is going to have a SelectedSpec child who has children we need to parse and act on.
                    Select Case strName
                        Case "SelectedSpec"

                            ' The text is the radio button's name without its "opt" prefix, as
                            ' written by UpdateFormReport. Each Case below must therefore match a
                            ' button name minus those three characters.
                            strSelectedSpec = xndChild.InnerText

                            Select Case strSelectedSpec
                                Case "1LayerCopperOnTopWithoutMask"
                                    Me.opt1LayerCopperOnTopWithoutMask.Checked = True
                                Case "1LayerCopperOnBottomWithoutMask"
                                    Me.opt1LayerCopperOnBottomWithoutMask.Checked = True
                                Case "2LayerWithoutMask"
                                    Me.opt2LayerWithoutMask.Checked = True
                                Case "1LayerCopperOnTopWithMask"
                                    Me.opt1LayerCopperOnTopWithMask.Checked = True
                                Case "1LayerCopperOnBottomWithMask"
                                    Me.opt1LayerCopperOnBottomWithMask.Checked = True
                                Case "2LayerWithMask"
                                    Me.opt2LayerWithMask.Checked = True
                                Case "4LayerWithMask"
                                    Me.opt4LayerWithMask.Checked = True
                                Case "6LayerWithMask"
                                    Me.opt6LayerWithMask.Checked = True
                                Case "8LayerWithMask"
                                    Me.opt8LayerWithMask.Checked = True
                                Case "10LayerWithMask"
                                    Me.opt10LayerWithMask.Checked = True
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                        ' Setting Checked also raises chkCheckBox_CheckedChanged when the state
                        ' changes, which writes the same value to the field again, so field and
                        ' box agree either way.
                        Case "ContainsPlatedThroughHoles"
                            Dim strContainsPlatedThroughHoles As String = xndChild.InnerText

                            Select Case strContainsPlatedThroughHoles
                                Case "True"
                                    Me.m_ContainsPlatedThroughHoles = True
                                    Me.chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    Me.m_ContainsPlatedThroughHoles = False
                                    Me.chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedThroughHoles"
                            Dim strNonPlatedThroughHoles As String = xndChild.InnerText

                            Select Case strNonPlatedThroughHoles
                                Case "True"
                                    Me.m_ContainsNonPlatedThroughHoles = True
                                    Me.chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    Me.m_ContainsNonPlatedThroughHoles = False
                                    Me.chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsPlatedInternalRouts"
                            Dim strContainsPlatedInternalRouts As String = xndChild.InnerText  '  default is False

                            Select Case strContainsPlatedInternalRouts
                                Case "True"
                                    Me.m_ContainsPlatedInternalRouts = True
                                    Me.chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    Me.m_ContainsPlatedInternalRouts = False
                                    Me.chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedInternalRouts"
                            Dim strNonPlatedInternalRouts As String = xndChild.InnerText

                            Select Case strNonPlatedInternalRouts
                                Case "True"
                                    Me.m_ContainsNonPlatedInternalRouts = True
                                    Me.chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    Me.m_ContainsNonPlatedInternalRouts = False
                                    Me.chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                    End Select
                Next
                ' Sends the document, which this method has only read, back as "name|xml" for the
                ' host to save. This happens only when saved children were found.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDFM.InnerXml)

            End If '...end of If Loop for this Section node having child nodes.
        End If '... end of the If Loop for Section.

        ' These three are set whether or not saved data existed, so the user can always move on
        ' from this step.
        Me.DFMStatus = "OK"
        Me.SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        Me.SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub '...end of LoadDFMControlFromFormReport

    ''' <summary>
    ''' Adjusts what the user may choose by RuleSetName. "Standard" and "Extended" both disable the
    ''' without-mask group. "Standard" also hides the 8- and 10-layer options and both internal-rout
    ''' boxes, while "Extended" hides only the 10-layer option and shows the rout boxes. "LeitOn"
    ''' leaves every control as designed, and any other name shows an alert.
    ''' </summary>
    Private Sub PopulateControls()
        '... populate all controls according to the Rule Definitions

        Select Case Me.RuleSetName
            Case "Standard"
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

            Case "LeitOn"
                '... I am not yet interested in LeitOn's capabilities and instructions
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub


    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
    End Sub

    '===============================================================================
    '**** Event Handlers and Support Methods - CheckedChanged ****
    Private Sub AddEventHandlers()

        ' All ten radio buttons share one handler and all four check boxes share another, and each
        ' handler tells its sources apart by control Name. Renaming a control therefore means
        ' changing the matching Case strings.
        AddHandler Me.opt1LayerCopperOnTopWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt1LayerCopperOnBottomWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt1LayerCopperOnTopWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt1LayerCopperOnBottomWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt2LayerWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt2LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt4LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt6LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt8LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt10LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged

        AddHandler Me.chkPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler Me.chkNonPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler Me.chkPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler Me.chkNonPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
    End Sub

    ''' <summary>
    ''' Keeps at most one spec checked across the two kinds. When a without-mask button becomes
    ''' checked, every with-mask button is cleared, and any other button clears the three
    ''' without-mask ones. Events from buttons turning unchecked, including the ones cleared here,
    ''' fail the x.Checked test and do nothing, so the clearing does not recurse.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim x As RadioButton = CType(sender, RadioButton)
        If x.Checked Then
            Dim strType As String = x.Name
            ' The without-mask names are listed explicitly; every other sender name falls to Case
            ' Else and is treated as a with-mask choice.
            Select Case strType
                Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                    Me.opt1LayerCopperOnTopWithMask.Checked = False
                    Me.opt1LayerCopperOnBottomWithMask.Checked = False
                    Me.opt2LayerWithMask.Checked = False
                    Me.opt4LayerWithMask.Checked = False
                    Me.opt6LayerWithMask.Checked = False
                    Me.opt8LayerWithMask.Checked = False
                    Me.opt10LayerWithMask.Checked = False
                Case Else
                    Me.opt1LayerCopperOnTopWithoutMask.Checked = False
                    Me.opt1LayerCopperOnBottomWithoutMask.Checked = False
                    Me.opt2LayerWithoutMask.Checked = False
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Copies the box state into the matching m_Contains field. The field, not the box, is what the
    ''' update branch of UpdateFormReport writes out. An unknown Name shows an alert.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim x As CheckBox = CType(sender, CheckBox)
        Dim strType As String = x.Name

        Select Case strType
            Case "chkPlatedThroughHoles"
                If x.Checked Then
                    Me.m_ContainsPlatedThroughHoles = True
                Else
                    Me.m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If x.Checked Then
                    Me.m_ContainsNonPlatedThroughHoles = True
                Else
                    Me.m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If x.Checked Then
                    Me.m_ContainsPlatedInternalRouts = True
                Else
                    Me.m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If x.Checked Then
                    Me.m_ContainsNonPlatedInternalRouts = True
                Else
                    Me.m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub


    ''' <summary>
    ''' Builds the spec string from whichever radio button is checked in grpPCBWithoutMask, then in
    ''' grpPCBWithMask, and returns "" when none is checked. Only direct children of each group box
    ''' whose runtime type name is exactly RadioButton are examined.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnFound As Boolean = False
        Me.m_SelectedSpec = ""

        Dim ctl As Control = Nothing
        Dim rb As RadioButton = Nothing

        For Each ctl In grpPCBWithoutMask.Controls
            If ctl.GetType.Name = "RadioButton" Then
                rb = CType(ctl, RadioButton)
                If rb.Checked Then
                    ' For example, "opt2LayerWithoutMask" yields "2LayerWithoutMask".
                    Me.m_SelectedSpec = rb.Name.Substring(3) '  all radioButtons start with "opt" and we need to only write out the special data.
                    Exit For
                End If
            End If
        Next
        If Not blnFound Then
            For Each ctl In grpPCBWithMask.Controls
                If ctl.GetType.Name = "RadioButton" Then
                    rb = CType(ctl, RadioButton)
                    If rb.Checked Then
                        Me.m_SelectedSpec = rb.Name.Substring(3) '  all radioButtons start with "opt" and we need to only write out the special data.
                        Exit For
                    End If
                End If
            Next
        End If
        Return Me.m_SelectedSpec
    End Function

    ''' <summary>
    ''' Writes the current choices into the Select_Specs section and the layer count into
    ''' General_PCB_Info, then hands the document to the host. The spec is determined first because
    ''' both sections depend on it.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Me.m_SelectedSpec = DetermineSelectedSpec()

        '... must write to the XmlDocument this section's data
        Dim xdc As New System.Xml.XmlDocument
        xdc = Me.GetXMLDocument(Me.XMZFormName)

        Dim xn1 As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xdc, "DFMRules, Select_Specs")
        ' A section with no children gets five new elements in a fixed order. In this branch the
        ' four flags are read from the check boxes directly.
        If Not xn1.HasChildNodes Then
            '... need to create a child for xn1 for SelectedSpec.
            Dim element1 As System.Xml.XmlElement = xdc.CreateElement("SelectedSpec")
            element1.InnerText = Me.m_SelectedSpec
            xn1.AppendChild(element1)

            '... need to create a child for xn1 for ContainsPlatedThroughHoles.
            Dim element2 As System.Xml.XmlElement = xdc.CreateElement("ContainsPlatedThroughHoles")
            If Me.chkPlatedThroughHoles.Checked Then
                element2.InnerText = "True"
            Else
                element2.InnerText = "False"
            End If
            xn1.AppendChild(element2)

            '... need to create a child for xn1 for ContainsNonPlatedThroughHoles.
            Dim element3 As System.Xml.XmlElement = xdc.CreateElement("ContainsNonPlatedThroughHoles")
            If Me.chkNonPlatedThroughHoles.Checked Then
                element3.InnerText = "True"
            Else
                element3.InnerText = "False"
            End If
            xn1.AppendChild(element3)

            '... need to create a child for xn1 for ContainsPlatedInternalRouts.
            Dim element4 As System.Xml.XmlElement = xdc.CreateElement("ContainsPlatedInternalRouts")
            If Me.chkPlatedInternalRouts.Checked Then
                element4.InnerText = "True"
            Else
                element4.InnerText = "False"
            End If
            xn1.AppendChild(element4)

            '... need to create a child for xn1 for ContainsNonPlatedInternalRouts.
            Dim element5 As System.Xml.XmlElement = xdc.CreateElement("ContainsNonPlatedInternalRouts")
            If Me.chkNonPlatedInternalRouts.Checked Then
                element5.InnerText = "True"
            Else
                element5.InnerText = "False"
            End If
            xn1.AppendChild(element5)

        Else
            '... need to write Select Specs child nodes to the  xdc
            For Each xndChild As System.Xml.XmlNode In xn1.ChildNodes
                '... loop through children looking for the xnd I am interested in, then I can update that baby.
                Dim strName As String = xndChild.Name
                ' Existing children are overwritten by name from the fields, which the check-box
                ' handler keeps equal to the boxes. Children with other names stay as they are,
                ' and a name missing from the section is not added in this branch.
                Select Case strName
                    Case "SelectedSpec"
                        xndChild.InnerText = ""
                        xndChild.InnerText = Me.m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        xndChild.InnerText = ""
                        xndChild.InnerText = Me.m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        xndChild.InnerText = ""
                        xndChild.InnerText = Me.m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        xndChild.InnerText = ""
                        xndChild.InnerText = Me.m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        xndChild.InnerText = ""
                        xndChild.InnerText = Me.m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If

        '************************************************************************
        ' Now we need to load up the General_PCB_Info Section and set the NumberOfBoardLayers.
        Dim xmlnCheck_If_Section_Node_is_Document_Element As System.Xml.XmlNode
        ' Reuses xn1 for the General_PCB_Info section. As with Select_Specs, getting back the root
        ' element means nothing is written there.
        xn1 = XMLReportFile.GetXMLNode(xdc, "DFMRules, General_PCB_Info")

        xmlnCheck_If_Section_Node_is_Document_Element = xn1

        If xmlnCheck_If_Section_Node_is_Document_Element Is xdc.DocumentElement Then
            '... then do nothing because we dont have write to fuck with the root node
        Else
            ' ... process all those children.
            If xn1.HasChildNodes Then
                '... obviously we already have a tree below us that we are interested in
                For Each xndChild As System.Xml.XmlNode In xn1.ChildNodes
                    Dim strName As String = xndChild.Name
                    Select Case strName
                        Case "NumberOfBoardLayers"
                            '... get the choice the user has made in this section.
                            '... parse a number out of a string and then send it the intNumberOfBoardLayers.
                            '...  have fun.
                            Dim intIndex As Integer = Me.m_SelectedSpec.IndexOf("L"c)
                            Dim strNumberOfBoardLayers As String = ""

                            ' The layer count is the text before the first capital L.
                            ' "4LayerWithMask" has L at index 1, giving "4"; "10LayerWithMask" has
                            ' it at index 2, giving "10"; "1LayerCopperOnTopWithoutMask" gives
                            ' "1". An empty spec has no L, so the alert below is shown.
                            If intIndex <> -1 Then
                                strNumberOfBoardLayers = Me.m_SelectedSpec.Substring(0, intIndex)
                                ' A prefix that is not a number makes CInt throw, and its message
                                ' is shown. In that case, as when no L is found,
                                ' intNumberOfBoardLayers keeps its earlier value, which is still
                                ' written below.
                                Try
                                    Me.intNumberOfBoardLayers = CInt(strNumberOfBoardLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            xndChild.InnerText = ""
                            xndChild.InnerText = Me.intNumberOfBoardLayers.ToString
                            ' Only the first NumberOfBoardLayers child is updated.
                            Exit For '... I am outta here baby.
                    End Select
                Next
            End If '... end of If Loop for this Section node having child nodes.
        End If '... end of the If Loop for Section.

        '... let's update the form.
        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xdc.InnerXml)

    End Sub
End Class
