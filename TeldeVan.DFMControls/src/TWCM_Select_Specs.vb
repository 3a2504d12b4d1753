' Lets the user pick a board spec (a layer count, with or without mask) and tick which hole and
' rout types the board contains, and keeps those choices in the Select_Specs node of the form's
' XML report. LoadDFMControlFromFormReport must run first: on its first call it attaches the
' handlers, applies the rule-set layout and checks the 4-layer default, then copies any saved
' values from the report onto the controls. The radio-button handler keeps one spec checked across
' two group boxes, and the check-box handler mirrors each box into a private field.
' UpdateFormReport reads the choices back, writes them to Select_Specs, derives the layer count
' from the spec name into General_PCB_Info, and passes the whole document back through
' SetEZPCBQuoteProperty.
Imports System.Windows.Forms

Public Class TWCM_Select_Specs
    Inherits TeldeVan.DFMControls.DFMUserControl

#Region "Form Events and Associated Procedures"

#Region "Class Variables"

    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport; without it each reload would
    ''' attach the handlers again and every CheckedChanged would run once per extra attachment.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Holds the checked radio button's name without its "opt" prefix, e.g. "4LayerWithMask"; it
    ''' stays empty until DetermineSelectedSpec runs.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' These four flags hold their defaults until a check box changes or a saved report value is
    ''' loaded. UpdateFormReport writes them out only when the report nodes already exist.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False

#End Region

#Region "Support Procedures"

    ''' <summary>
    ''' Wires every spec radio button to one shared handler and every "contains" check box to
    ''' another. Because the designer does not connect them, none of the syncing works until this
    ''' has run.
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

    End Sub

#End Region

#Region "Layout and Formatting Procedures"
    ''' <summary>
    ''' WinForms radio buttons only clear siblings in the same container, and the specs sit in two
    ''' group boxes. This handler clears the other group, so one spec stays checked overall.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As EventArgs)

        Dim selectedRadioButton As RadioButton = CType(sender, RadioButton)

        ' Clearing a button raises CheckedChanged again with Checked False; this test ignores
        ' those calls, so the clearing does not cascade.
        If selectedRadioButton.Checked Then

            ' Determine which group the checked button belongs to.
            Select Case selectedRadioButton.Name
                Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"

                    ' Uncheck all radio buttons in the "with mask" group
                    Me.opt1LayerCopperOnTopWithMask.Checked = False
                    Me.opt1LayerCopperOnBottomWithMask.Checked = False
                    Me.opt2LayerWithMask.Checked = False
                    Me.opt4LayerWithMask.Checked = False
                    Me.opt6LayerWithMask.Checked = False
                    Me.opt8LayerWithMask.Checked = False
                    Me.opt10LayerWithMask.Checked = False

                ' Any name not listed above is taken to be a with-mask button, so a new
                ' without-mask button must be added to the first Case or it would clear its own
                ' group.
                Case Else
                    ' Uncheck all radio buttons in the "without mask" group
                    Me.opt1LayerCopperOnTopWithoutMask.Checked = False
                    Me.opt1LayerCopperOnBottomWithoutMask.Checked = False
                    Me.opt2LayerWithoutMask.Checked = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Copies a check box's state into its matching field, dispatching on the control's Name. A
    ''' renamed box falls through to the programmer alert and its field stops updating.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As EventArgs)

        Dim thisCheckBox As CheckBox = CType(sender, CheckBox)

        Select Case thisCheckBox.Name
            Case "chkPlatedThroughHoles"
                If thisCheckBox.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If thisCheckBox.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If thisCheckBox.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If thisCheckBox.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub
#End Region

#Region "Form Properties"
    ''' <summary>
    ''' Returns the spec as last computed by DetermineSelectedSpec. Loading a report checks a radio
    ''' button but does not set this value.
    ''' </summary>
    Private ReadOnly Property SelectedSpec() As String
        Get
            Return m_SelectedSpec
        End Get
    End Property

    ''' <summary>
    ''' Reflects the field, not the check box directly; the two agree once the handlers are attached
    ''' or a report value is loaded.
    ''' </summary>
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

    ''' <summary>
    ''' Does nothing. Setup is deferred to the first LoadDFMControlFromFormReport call, where the
    ''' rule set and handlers are applied.
    ''' </summary>
    Private Sub TWCM_Select_Specs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

#End Region

#Region "Control-Specific Code"

    ''' <summary>
    ''' Brings the control in line with the saved report, then marks the step OK and updates the
    ''' host's buttons. The same steps run on every call; only the setup block is skipped after the
    ''' first time.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If Not blnMeLoadedAlready Then
            ' Order matters here. Handlers go on before the default is checked, so checking
            ' opt4LayerWithMask clears the other group. The default is set before the XML is read,
            ' so a saved spec replaces it.
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            Me.opt4LayerWithMask.Checked = True
        End If

        Dim DOMDocument As New Xml.XmlDocument()
        DOMDocument = GetXMLDocument(XMZFormName)

        Dim strElementName As String = ""
        ' The node is read only when it differs from the document element, so a result equal to
        ' the root is treated as having no saved values. Only an existing node with children is
        ' read back and saved again.
        Dim xmlNodeSelectSpecs As Xml.XmlNode = XMLReportFile.GetXMLNode(DOMDocument, "DFMRules, Select_Specs")

        If xmlNodeSelectSpecs IsNot DOMDocument.DocumentElement Then
            If xmlNodeSelectSpecs.HasChildNodes Then

                For Each xmlChild As Xml.XmlNode In xmlNodeSelectSpecs.ChildNodes
                    Select Case xmlChild.Name
                        Case "SelectedSpec"
                            strElementName = xmlChild.InnerText
                            ' Each saved value is an option button's name minus "opt", the same
                            ' form DetermineSelectedSpec writes. Checking the button fires
                            ' optRB_CheckedChanged, which clears the other group. An unknown value
                            ' only shows the alert and leaves the 4-layer default checked.
                            Select Case strElementName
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
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsPlatedThroughHoles"
                            ' Only the exact strings "True" and "False" are accepted, which is
                            ' what Boolean.ToString and the creation branch of UpdateFormReport
                            ' write. Any other text shows the alert and leaves the box and field
                            ' unchanged.
                            Select Case xmlChild.InnerText
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedThroughHoles"
                            Select Case xmlChild.InnerText
                                Case "True"
                                    m_ContainsNonPlatedThroughHoles = True
                                    chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedThroughHoles = False
                                    chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsPlatedInternalRouts"
                            Select Case xmlChild.InnerText
                                Case "True"
                                    m_ContainsPlatedInternalRouts = True
                                    chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsPlatedInternalRouts = False
                                    chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedInternalRouts"
                            Select Case xmlChild.InnerText
                                Case "True"
                                    m_ContainsNonPlatedInternalRouts = True
                                    chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedInternalRouts = False
                                    chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                    End Select
                Next

                ' The payload is the form name, a pipe, then the full document XML, the same
                ' format UpdateFormReport sends.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName + "|" + DOMDocument.InnerXml)
            End If
        End If

        ' The step is marked OK and the Next button enabled even when no Select_Specs data was
        ' found or a value was rejected.
        DFMStatus = "OK"

        '--------------enable the next button if not enabled
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        '--------------disable the notes float button
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Runs once from the setup block. Hidden or disabled controls keep their checked state, so a
    ''' hidden internal-rout box is still written to the report by UpdateFormReport.
    ''' </summary>
    Private Sub PopulateControls()
        '--------------------------------------------------------------------------------------------
        '---PURPOSE: ENABLE/DISABLE AND SHOW/HIDE THE PHYSICAL CONTROLS                        ------
        '            AS REQUIRED BY THE RULE SET                                              ------
        '--------------------------------------------------------------------------------------------

        '-------------------------------------------------------------------------------------
        'For the standard spec; only show a few groups of controls; disable some others
        '-------------------------------------------------------------------------------------
        Select Case RuleSetName
            Case "Standard"
                ' Under "Standard" the whole without-mask group is disabled, so only the 1- to
                ' 6-layer with-mask specs can be picked by hand. A saved without-mask spec can
                ' still be checked by LoadDFMControlFromFormReport.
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

            ' "LeitOn" keeps the layout exactly as designed, with every spec and check box
            ' available.
            Case "LeitOn"

            Case Else
                'UNLIKELY
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

    ''' <summary>
    ''' Does nothing for this step. The control's work happens in LoadDFMControlFromFormReport and
    ''' UpdateFormReport.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
    End Sub

    ''' <summary>
    ''' Finds the checked radio button by scanning each group box's Controls, and returns its name
    ''' with the first three characters dropped. For example, "opt10LayerWithMask" becomes
    ''' "10LayerWithMask".
    ''' </summary>
    Private Function DetermineSelectedSpec() As String

        Dim blnSpecDetermined As Boolean = False
        Dim ctl As Control
        Dim PCBRadioButton As RadioButton

        '-------------------------------------------------------------------------------------
        ' Determine which Radiobox is associated with the selected spec
        '-------------------------------------------------------------------------------------
        m_SelectedSpec = ""

        For Each ctl In grpPCBWithoutMask.Controls
            ' Compares the runtime type name, so only plain RadioButton instances count. Labels or
            ' other controls in the group are skipped.
            If ctl.GetType.Name = "RadioButton" Then
                PCBRadioButton = ctl
                If PCBRadioButton.Checked = True Then
                    m_SelectedSpec = PCBRadioButton.Name.Substring(3)
                    Exit For
                End If
            End If
        Next

        ' The flag is never set to True, so the with-mask group is always scanned. A checked
        ' button there replaces any result from the first loop. If nothing is checked in either
        ' group, the result is an empty string.
        If Not blnSpecDetermined Then

            For Each ctl In grpPCBWithMask.Controls
                If ctl.GetType.Name = "RadioButton" Then
                    PCBRadioButton = ctl
                    If PCBRadioButton.Checked = True Then
                        m_SelectedSpec = PCBRadioButton.Name.Substring(3)
                        Exit For
                    End If
                End If
            Next

        End If
        Return m_SelectedSpec
    End Function

    ''' <summary>
    ''' Writes the current choices into Select_Specs. If the node has no children, it builds five
    ''' elements from the check boxes; otherwise it overwrites the existing elements from the
    ''' fields. It then stores the derived layer count and saves the document.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        '-------------------------------------------------------------------------------------
        ' Determine which Radiobox is associated with the selected spec
        '-------------------------------------------------------------------------------------

        m_SelectedSpec = DetermineSelectedSpec()

        Dim DOMDocument As New Xml.XmlDocument()
        DOMDocument = GetXMLDocument(XMZFormName)

        '-------------------------------------------------------------------------------------
        ' Store the selected spec to the DFMRules->Select_Specs node in the report
        '-------------------------------------------------------------------------------------


        Dim xmlNodeSelectSpecs As Xml.XmlNode = XMLReportFile.GetXMLNode(DOMDocument, "DFMRules, Select_Specs")
        ' In the creation branch the check-box values come straight from the controls, and each is
        ' written as the literal "True" or "False" that the loader expects.
        If Not xmlNodeSelectSpecs.HasChildNodes Then
            ' CREATE THE NODES BELOW DFMRULES TO STORE THE DATA


            '--------------Selected Spec
            Dim xmlNode As Xml.XmlElement = DOMDocument.CreateElement("SelectedSpec")
            xmlNode.InnerText = m_SelectedSpec
            xmlNodeSelectSpecs.AppendChild(xmlNode)

            '--------------"My PCB Contains" check boxes
            xmlNode = DOMDocument.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then
                xmlNode.InnerText = "True"
            Else
                xmlNode.InnerText = "False"
            End If
            xmlNodeSelectSpecs.AppendChild(xmlNode)

            xmlNode = DOMDocument.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                xmlNode.InnerText = "True"
            Else
                xmlNode.InnerText = "False"
            End If
            xmlNodeSelectSpecs.AppendChild(xmlNode)

            xmlNode = DOMDocument.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                xmlNode.InnerText = "True"
            Else
                xmlNode.InnerText = "False"
            End If
            xmlNodeSelectSpecs.AppendChild(xmlNode)

            xmlNode = DOMDocument.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                xmlNode.InnerText = "True"
            Else
                xmlNode.InnerText = "False"
            End If
            xmlNodeSelectSpecs.AppendChild(xmlNode)


        Else
            ' Only elements already present are rewritten, matched by name. An element missing
            ' from an existing node is not added back, and unknown elements are left untouched.
            For Each xmlChild As Xml.XmlNode In xmlNodeSelectSpecs.ChildNodes
                Select Case xmlChild.Name
                    Case "SelectedSpec"
                        xmlChild.InnerText = ""
                        xmlChild.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        xmlChild.InnerText = ""
                        xmlChild.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        xmlChild.InnerText = ""
                        xmlChild.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        xmlChild.InnerText = ""
                        xmlChild.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        xmlChild.InnerText = ""
                        xmlChild.InnerText = m_ContainsNonPlatedInternalRouts.ToString

                End Select
            Next
        End If
        '-------------------------------------------------------------------------------------
        ' Based on the spec ID; set the number of layers
        '-------------------------------------------------------------------------------------

        Dim xmlNode2 As Xml.XmlNode = XMLReportFile.GetXMLNode(DOMDocument, "DFMRules, General_PCB_Info")
        If xmlNode2 IsNot DOMDocument.DocumentElement Then
            If xmlNode2.HasChildNodes Then
                For Each xmlChild As Xml.XmlNode In xmlNode2.ChildNodes
                    Select Case xmlChild.Name
                        Case "NumberOfBoardLayers"
                            ' The layer count is the text before the first capital "L" in the
                            ' spec. "4LayerWithMask" has "L" at index 1, giving "4";
                            ' "10LayerWithMask" has it at index 2, giving "10";
                            ' "1LayerCopperOnTopWithoutMask" gives "1".
                            Dim intIndexOfL As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim strNumberOfBoardLayers As String = ""

                            ' An empty spec (no radio button checked) has no "L", so the message
                            ' is shown and the element receives whatever value
                            ' intNumberOfBoardLayers already held.
                            If Not intIndexOfL = -1 Then
                                strNumberOfBoardLayers = m_SelectedSpec.Substring(0, intIndexOfL)

                                Try
                                    ' If the prefix is not numeric, CInt throws. The message is
                                    ' shown and the earlier value of intNumberOfBoardLayers is
                                    ' written below.
                                    intNumberOfBoardLayers = CInt(strNumberOfBoardLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." + vbCrLf + vbCrLf + "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            xmlChild.InnerText = ""
                            xmlChild.InnerText = intNumberOfBoardLayers.ToString
                            ' Only the first NumberOfBoardLayers element is updated; the loop
                            ' stops there.
                            Exit For

                    End Select
                Next
            End If
        End If
        ' Saves the whole document even when General_PCB_Info was not found, so the Select_Specs
        ' changes are kept either way.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName + "|" + DOMDocument.InnerXml)

    End Sub
#End Region

End Class
