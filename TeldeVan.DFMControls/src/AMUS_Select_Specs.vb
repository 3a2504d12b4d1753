' Lets the user pick a board build spec (a layer count with or without solder mask, or an advanced
' layer count from a combo box) plus four hole and rout flags, and stores them in a section of an
' XML report document. LoadDFMControlFromFormReport wires the event handlers once and applies the
' rule set's visibility. It then restores the controls from the Select_Specs section.
' UpdateFormReport does the reverse through DetermineSelectedSpec and also writes the derived
' layer count into the General_PCB_Info section. The radio and combo handlers keep the two radio
' groups and the combo mutually exclusive, and the checkbox handler mirrors the boxes into the
' m_Contains fields, which UpdateFormReport reads when nodes already exist.
Imports System.Xml
Public Class AMUS_Select_Specs
    Inherits DFMUserControl

    ''' <summary>
    ''' Called only from the first LoadDFMControlFromFormReport; a second call would attach every
    ''' handler again and make each event run twice. All ten radio buttons share one handler, and so
    ''' do the four checkboxes.
    ''' </summary>
    Private Sub AddEventHandlers()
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
        AddHandler Me.cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Keeps exactly one spec active across the two radio groups and the combo box. WinForms makes
    ''' radio buttons exclusive only within their own container, so choices in the other group are
    ''' cleared here by hand.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim rb As RadioButton = CType(sender, RadioButton)

        ' Switching buttons also raises CheckedChanged for the button losing its check; only the
        ' newly checked button does work, and the clears below re-enter here harmlessly.
        If Not rb.Checked Then Exit Sub

        Select Case rb.Name
            ' A without-mask choice clears every with-mask button and leaves the combo box as it
            ' is.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False
                Exit Sub
            Case Else
                'do nothing
        End Select

        ' Reached only for with-mask buttons, which clear the without-mask group and reset the
        ' advanced count. For example, checking opt6LayerWithMask leaves it as the only checked
        ' button, with the combo on N/A.
        opt1LayerCopperOnTopWithoutMask.Checked = False
        opt1LayerCopperOnBottomWithoutMask.Checked = False
        opt2LayerWithoutMask.Checked = False
        ' The combo box handler is detached while "N/A" is set, so it does not replace this choice.
        RemoveHandler Me.cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        cboAdvancedLayerCount.SelectedItem = "N/A"
        AddHandler Me.cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Mirrors each checkbox into its m_Contains field. UpdateFormReport writes those fields into
    ''' existing nodes, so each field and its box must stay in step. An unrecognised box name falls
    ''' through to the alert.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim ChkBox As CheckBox = CType(sender, CheckBox)

        Select Case ChkBox.Name
            Case "chkPlatedThroughHoles"
                If ChkBox.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
                Exit Sub
            Case "chkNonPlatedThroughHoles"
                If ChkBox.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
                Exit Sub
            Case "chkPlatedInternalRouts"
                If ChkBox.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
                Exit Sub
            Case "chkNonPlatedInternalRouts"
                If ChkBox.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
                Exit Sub
        End Select
        MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Choosing N/A hands the choice back to the radio buttons by checking the 4-layer with-mask
    ''' default. Any other item clears all radio buttons, so the combo value becomes the spec.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim cbo As ComboBox = CType(sender, ComboBox)

        Select Case cbo.Name
            Case "cboAdvancedLayerCount"
                Dim strSelectedIndex As String = ""
                strSelectedIndex = cboAdvancedLayerCount.SelectedItem.ToString
                Select Case strSelectedIndex
                    Case "N/A"
                        ' This runs optRB_CheckedChanged, which sets N/A again with this handler
                        ' detached, so the two handlers do not loop.
                        opt4LayerWithMask.Checked = True
                        Exit Sub
                    Case Else
                        'do nothing
                End Select
                'If we get to this point the user selected an advanced layer count
                'Turn off all of the radio buttons in the PCB Without Mask and With Mask Groups
                Me.opt1LayerCopperOnTopWithoutMask.Checked = False
                Me.opt1LayerCopperOnBottomWithoutMask.Checked = False
                Me.opt2LayerWithoutMask.Checked = False
                Dim rb As RadioButton = Nothing
                ' With every button cleared, DetermineSelectedSpec falls through to the combo box
                ' value. Each clear re-enters optRB_CheckedChanged and exits at once.
                For Each ctrl As Control In Me.grpPCBWithMask.Controls
                    ' Matches the exact type name, so only plain RadioButton controls in the group
                    ' are cleared and other children are skipped.
                    If ctrl.GetType.Name = "RadioButton" Then
                        rb = CType(ctrl, RadioButton)
                        rb.Checked = False
                    End If
                Next
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Holds the spec string last produced by DetermineSelectedSpec, such as 4LayerWithMask, or an
    ''' advanced item followed by " Layer".
    ''' </summary>
    Private m_SelectedSpec As String = ""
    Private ReadOnly Property SelectedSpec() As String
        Get
            Return m_SelectedSpec
        End Get
    End Property

    ''' <summary>
    ''' Plated through holes default to present and the other three flags to absent, until a
    ''' checkbox change or a loaded report sets them.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private ReadOnly Property ContainsPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsPlatedThroughHoles
        End Get
    End Property
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private ReadOnly Property ContainsNonPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsNonPlatedThroughHoles
        End Get
    End Property
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private ReadOnly Property ContainsPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsPlatedInternalRouts
        End Get
    End Property
    Private m_ContainsNonPlatedInternalRouts As Boolean = False
    Private ReadOnly Property ContainsNonPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsNonPlatedInternalRouts
        End Get
    End Property

    ''' <summary>
    ''' Setup happens in LoadDFMControlFromFormReport instead, guarded by blnMeLoadedAlready.
    ''' </summary>
    Private Sub AMUS_Select_Specs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Set after the first load, so handlers are attached and the rule set applied only once per
    ''' control instance.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Not blnMeLoadedAlready Then
            ' Handlers are attached before the default and saved values are set, so those
            ' assignments pass through the exclusivity and mirroring handlers.
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            ' Default spec when the report holds no saved choice. Through optRB_CheckedChanged
            ' this also clears the without-mask group and sets the combo to N/A.
            Me.opt4LayerWithMask.Checked = True
        End If

        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)
        Dim strNodeValue As String = ""
        Dim xmlSectionNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' Reading is skipped when the lookup returns the document root itself or a section with no
        ' children; the status and button properties below are set either way.
        If Not xmlSectionNode Is xmlDoc.DocumentElement Then
            If xmlSectionNode.HasChildNodes Then
                For Each childNode As XmlNode In xmlSectionNode.ChildNodes
                    Select Case childNode.Name
                        Case "SelectedSpec"
                            strNodeValue = childNode.InnerText
                            ' The accepted strings are the radio button names without their
                            ' three-letter opt prefix, exactly as DetermineSelectedSpec produces
                            ' them.
                            Select Case strNodeValue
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
                                    ' An advanced choice was saved as item text plus " Layer", and
                                    ' stripping that suffix gives the item back. For example, "T
                                    ' Layer" selects T, which through the combo handler clears all
                                    ' radio buttons.
                                    If strNodeValue.EndsWith(" Layer") Then
                                        Me.cboAdvancedLayerCount.SelectedItem = strNodeValue.Substring(0, strNodeValue.Length - " Layer".Length)
                                    Else
                                        MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select
                        Case "ContainsPlatedThroughHoles"
                            strNodeValue = childNode.InnerText
                            Select Case strNodeValue
                                ' UpdateFormReport writes Boolean.ToString, which yields exactly
                                ' True or False, so any other text reaches the alert. Field and
                                ' checkbox are set together here.
                                Case "True"
                                    Me.m_ContainsPlatedThroughHoles = True
                                    Me.chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    Me.m_ContainsPlatedThroughHoles = False
                                    Me.chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedThroughHoles"
                            strNodeValue = childNode.InnerText
                            Select Case strNodeValue
                                Case "True"
                                    Me.m_ContainsNonPlatedThroughHoles = True
                                    Me.chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    Me.m_ContainsNonPlatedThroughHoles = False
                                    Me.chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsPlatedInternalRouts"
                            strNodeValue = childNode.InnerText
                            Select Case strNodeValue
                                Case "True"
                                    Me.m_ContainsPlatedInternalRouts = True
                                    Me.chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    Me.m_ContainsPlatedInternalRouts = False
                                    Me.chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedInternalRouts"
                            strNodeValue = childNode.InnerText
                            Select Case strNodeValue
                                Case "True"
                                    Me.m_ContainsNonPlatedInternalRouts = True
                                    Me.chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    Me.m_ContainsNonPlatedInternalRouts = False
                                    Me.chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case Else
                            'do nothing
                    End Select
                Next
                ' The document is passed back as the form name, a bar, then its XML.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
            End If
        End If
        ' Status is OK and Next is enabled on every load, whatever was or was not read.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub
    ''' <summary>
    ''' Shapes the choices offered by the rule set. Standard disables the without-mask group and
    ''' hides the 8- and 10-layer buttons, the rout boxes and the combo. Extended hides only the
    ''' 10-layer button and the combo. Advanced shows the combo and leaves the other controls as
    ''' designed.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt8LayerWithMask.Visible = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = False
                Me.chkPlatedInternalRouts.Visible = False
                Me.lblAdvanced.Visible = False
                Me.cboAdvancedLayerCount.Visible = False
            Case "Extended"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = True
                Me.chkPlatedInternalRouts.Visible = True
                Me.lblAdvanced.Visible = False
                Me.cboAdvancedLayerCount.Visible = False
            Case "Advanced"
                Me.lblAdvanced.Visible = True
                Me.cboAdvancedLayerCount.Visible = True
            ' An unknown rule set name leaves every control as designed and shows the alert.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select
    End Sub

    ''' <summary>
    ''' Nothing runs for this step; the selection is read and written only through the load and
    ''' update overrides.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'do nothing
    End Sub

    ''' <summary>
    ''' Searches the without-mask group, then the with-mask group, and takes the first checked
    ''' button's name minus its opt prefix; for example, opt4LayerWithMask gives 4LayerWithMask.
    ''' With no button checked it falls back to the combo item plus " Layer", which requires a
    ''' selected item, since ToString on Nothing fails.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnFound As Boolean = False
        ' Reset first so an earlier result cannot survive; the field is also the return value.
        m_SelectedSpec = ""
        Dim ctrl As Control = Nothing
        Dim rb As RadioButton = Nothing
        'Check PCB Without Mask
        For Each ctrl In Me.grpPCBWithoutMask.Controls
            If ctrl.GetType.Name = "RadioButton" Then
                rb = CType(ctrl, RadioButton)
                If rb.Checked Then
                    m_SelectedSpec = rb.Name.Substring(3)
                    blnFound = True
                    Exit For
                End If
            End If
        Next
        'Check PCB With Mask
        If Not blnFound Then
            For Each ctrl In Me.grpPCBWithMask.Controls
                If ctrl.GetType.Name = "RadioButton" Then
                    rb = CType(ctrl, RadioButton)
                    If rb.Checked Then
                        m_SelectedSpec = rb.Name.Substring(3)
                        blnFound = True
                        Exit For
                    End If
                End If
            Next
        End If
        If Not blnFound Then
            m_SelectedSpec = Me.cboAdvancedLayerCount.SelectedItem.ToString & " Layer"
        End If
        Return m_SelectedSpec
    End Function

    ''' <summary>
    ''' Saves the current selection into Select_Specs, then derives the board layer count for
    ''' General_PCB_Info, and hands the edited document back in one call.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        m_SelectedSpec = DetermineSelectedSpec()
        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        'Change or Create Nodes
        Dim xmlSectionNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' An empty section gets all five nodes created, with flags read straight from the
        ' checkboxes. Otherwise only nodes already present are rewritten, from the m_Contains
        ' fields, and missing ones are not added.
        If Not xmlSectionNode.HasChildNodes Then
            Dim NewElemSelectedSpec As XmlElement = xmlDoc.CreateElement("SelectedSpec")
            NewElemSelectedSpec.InnerText = m_SelectedSpec
            xmlSectionNode.AppendChild(NewElemSelectedSpec)
            Dim NewElemContainsPlatedThroughHoles As XmlElement = xmlDoc.CreateElement("ContainsPlatedThroughHoles")
            If Me.chkPlatedThroughHoles.Checked Then
                NewElemContainsPlatedThroughHoles.InnerText = "True"
            Else
                NewElemContainsPlatedThroughHoles.InnerText = "False"
            End If
            xmlSectionNode.AppendChild(NewElemContainsPlatedThroughHoles)
            Dim NewElemContainsNonPlatedThroughHoles As XmlElement = xmlDoc.CreateElement("ContainsNonPlatedThroughHoles")
            If Me.chkNonPlatedThroughHoles.Checked Then
                NewElemContainsNonPlatedThroughHoles.InnerText = "True"
            Else
                NewElemContainsNonPlatedThroughHoles.InnerText = "False"
            End If
            xmlSectionNode.AppendChild(NewElemContainsNonPlatedThroughHoles)
            Dim NewElemContainsPlatedInternalRouts As XmlElement = xmlDoc.CreateElement("ContainsPlatedInternalRouts")
            If Me.chkPlatedInternalRouts.Checked Then
                NewElemContainsPlatedInternalRouts.InnerText = "True"
            Else
                NewElemContainsPlatedInternalRouts.InnerText = "False"
            End If
            xmlSectionNode.AppendChild(NewElemContainsPlatedInternalRouts)
            Dim NewElemContainsNonPlatedInternalRouts As XmlElement = xmlDoc.CreateElement("ContainsNonPlatedInternalRouts")
            If Me.chkNonPlatedInternalRouts.Checked Then
                NewElemContainsNonPlatedInternalRouts.InnerText = "True"
            Else
                NewElemContainsNonPlatedInternalRouts.InnerText = "False"
            End If
            xmlSectionNode.AppendChild(NewElemContainsNonPlatedInternalRouts)
        Else
            For Each childNode As XmlNode In xmlSectionNode.ChildNodes
                Select Case childNode.Name
                    Case "SelectedSpec"
                        childNode.InnerText = ""
                        childNode.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        childNode.InnerText = ""
                        ' Boolean.ToString gives True or False, the exact strings
                        ' LoadDFMControlFromFormReport accepts.
                        childNode.InnerText = Me.m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        childNode.InnerText = ""
                        childNode.InnerText = Me.m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        childNode.InnerText = ""
                        childNode.InnerText = Me.m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        childNode.InnerText = ""
                        childNode.InnerText = Me.m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If

        'Look for the General Info section and update it
        xmlSectionNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        If Not xmlSectionNode Is xmlDoc.DocumentElement Then
            If xmlSectionNode.HasChildNodes Then
                For Each childNode As XmlNode In xmlSectionNode.ChildNodes
                    Select Case childNode.Name
                        Case "NumberOfBoardLayers"
                            ' The layer count is the text before the first capital L:
                            ' 4LayerWithMask gives 4 and 1LayerCopperOnTopWithoutMask gives 1. For
                            ' a combo-based spec, the part before Layer keeps the space that
                            ' precedes it.
                            Dim intIndexOfL As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim strNumLayers As String = ""
                            If intIndexOfL <> -1 Then
                                strNumLayers = m_SelectedSpec.Substring(0, intIndexOfL)
                                Try
                                    ' If the conversion fails, the message is shown and
                                    ' intNumberOfBoardLayers keeps whatever value it held, which
                                    ' is still written below.
                                    intNumberOfBoardLayers = CInt(strNumLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            childNode.InnerText = ""
                            childNode.InnerText = intNumberOfBoardLayers.ToString
                            ' Only the first NumberOfBoardLayers node is updated.
                            Exit For
                        Case Else
                            'do nothing
                    End Select
                Next
            End If
        End If
        ' Both edited sections are saved together, as the form name, a bar and the XML.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
    End Sub

End Class
