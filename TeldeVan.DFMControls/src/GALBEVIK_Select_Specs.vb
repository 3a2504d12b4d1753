' Lets the user pick a board spec and four hole and rout flags, and keeps that choice in the
' Select_Specs node of the form's XML report. The spec is either a without-mask build (one or two
' layers) or a with-mask build (one to ten layers). On its first call,
' LoadDFMControlFromFormReport wires the handlers and adapts the controls to the rule set. It then
' restores the radio and check boxes from the saved XML and marks the step as ready to continue.
' The two CheckedChanged handlers keep the two radio groups mutually exclusive and mirror each
' check box into its m_ field. UpdateFormReport reads the current choice back, writes it and the
' derived layer count into the XML, and passes the document on to be saved.
Imports System.Xml

Public Class GALBEVIK_Select_Specs
    ''' <summary>
    ''' Set once the first LoadDFMControlFromFormReport call has added handlers and applied the rule
    ''' set. Later loads therefore attach no second copy of each handler, which would otherwise run
    ''' twice per change.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Routes all ten spec radio buttons to one handler and all four check boxes to another. It is
    ''' called before the default selection is set, so that selection already goes through
    ''' optRB_CheckedChanged.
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

    ''' <summary>
    ''' Checking a spec button clears every button of the other kind (with mask versus without
    ''' mask), which WinForms does not do for buttons in separate containers.
    ''' </summary>
    Private Sub optRB_CheckedChanged(sender As Object, ea As EventArgs)
        Dim curRadioButton As RadioButton = CType(sender, RadioButton)
        ' Clearing the other buttons below raises this event again with Checked False. Returning
        ' here stops that from cascading into further clearing.
        If Not curRadioButton.Checked Then
            Exit Sub
        End If

        Select Case curRadioButton.Name
            ' A without-mask choice clears all seven with-mask buttons. The other without-mask
            ' buttons are not touched here.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False
            ' Any other sender is treated as a with-mask button, so only the three without-mask
            ' buttons are cleared.
            Case Else
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
        End Select
    End Sub

    ''' <summary>
    ''' Keeps each m_Contains field equal to its check box. UpdateFormReport writes these fields
    ''' when the report node already has children, so they must stay in sync with the boxes.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(sender As Object, ea As EventArgs)
        Dim curCheckBox As CheckBox = CType(sender, CheckBox)

        Select Case curCheckBox.Name
            Case "chkPlatedThroughHoles"
                If curCheckBox.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If curCheckBox.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If curCheckBox.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If curCheckBox.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else
                ' An unknown check box name changes no field; it only shows the alert.
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

#Region "Declarations"
    Private ReadOnly Property SelectedSpec As String
        Get
            Return m_SelectedSpec
        End Get
    End Property
    ''' <summary>
    ''' Spec name without the opt prefix, for example 4LayerWithMask. It stays empty until
    ''' DetermineSelectedSpec finds a checked button.
    ''' </summary>
    Private m_SelectedSpec As String = ""

    Private ReadOnly Property ContainsPlatedThroughHoles As Boolean
        Get
            Return m_ContainsPlatedThroughHoles
        End Get
    End Property
    ''' <summary>
    ''' Starts True, unlike the three flags below. When the report node is first created, the check
    ''' box states are written rather than these fields.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True

    Private ReadOnly Property ContainsNonPlatedThroughHoles As Boolean
        Get
            Return m_ContainsNonPlatedThroughHoles
        End Get
    End Property
    Private m_ContainsNonPlatedThroughHoles As Boolean = False

    Private ReadOnly Property ContainsPlatedInternalRouts As Boolean
        Get
            Return m_ContainsPlatedInternalRouts
        End Get
    End Property
    Private m_ContainsPlatedInternalRouts As Boolean = False

    Private ReadOnly Property ContainsNonPlatedInternalRouts As Boolean
        Get
            Return m_ContainsNonPlatedInternalRouts
        End Get
    End Property
    Private m_ContainsNonPlatedInternalRouts As Boolean = False
#End Region

    ''' <summary>
    ''' Nothing is set up here; all setup runs on the first LoadDFMControlFromFormReport call.
    ''' </summary>
    Private Sub GALBEVIK_Select_Specs_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Order matters: one-time setup, then the default spec, then the saved values, which override
    ''' the default. After that the XML is saved again and Next is enabled.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(strControlText As String)
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            ' Default selection, made after the handlers exist so the without-mask group is
            ' cleared. A saved SelectedSpec read below replaces it.
            opt4LayerWithMask.Checked = True
        End If

        Dim xmlDoc As XmlDocument = New XmlDocument
        ' The new XmlDocument is discarded; the report document for this form comes from
        ' GetXMLDocument.
        xmlDoc = GetXMLDocument(XMZFormName)

        Dim strValue As String = ""
        Dim dfmControlNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")

        'only do stuff if you find the node in question
        If Not (dfmControlNode Is xmlDoc.DocumentElement) Then
            ' The node counts as found only when the lookup returns something other than the root
            ' element. A found node with no children is left alone and nothing is saved.
            If dfmControlNode.HasChildNodes Then
                For Each curChildNode As XmlNode In dfmControlNode.ChildNodes
                    Select Case curChildNode.Name
                        Case "SelectedSpec"
                            strValue = curChildNode.InnerText
                            ' Values are the radio button names without opt, as
                            ' DetermineSelectedSpec produces them. Matching is case-sensitive.
                            ' Checking a button fires optRB_CheckedChanged, which clears the other
                            ' group.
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
                                    ' An unrecognised spec keeps the current selection (the
                                    ' first-load default or an earlier choice) and only shows the
                                    ' alert.
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsPlatedThroughHoles"
                            strValue = curChildNode.InnerText
                            ' Boolean.ToString in UpdateFormReport yields exactly True or False,
                            ' so these two cases cover what it writes. Setting Checked also fires
                            ' chkCheckBox_CheckedChanged when the value changes, and that handler
                            ' sets the same field.
                            Select Case strValue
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
                            strValue = curChildNode.InnerText
                            Select Case strValue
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
                            strValue = curChildNode.InnerText
                            Select Case strValue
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
                            strValue = curChildNode.InnerText
                            Select Case strValue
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
                ' The document is saved back even though nothing in it was changed here. The value
                ' is the form name and the full XML joined by a pipe.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
            End If
        End If

        ' Reached whether or not the node was found, so the step always reports OK, enables Next
        ' and disables Float.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Runs only on the first load. "Standard" shows 1, 2, 4 and 6 layers with mask and no internal
    ''' routs. "Extended" adds 8 layers and internal routs. "BralaRel" leaves every control as
    ''' designed.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                ' The without-mask group is disabled rather than hidden, so its buttons stay
                ' visible but cannot be chosen.
                grpPCBWithoutMask.Enabled = False
                opt8LayerWithMask.Visible = False
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False
            Case "Extended"
                grpPCBWithoutMask.Enabled = False
                opt10LayerWithMask.Visible = False
                ' Set explicitly so an Extended rule set shows the internal rout boxes whatever
                ' their designed state.
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True
            Case "BralaRel"
            Case Else
                ' An unknown rule set leaves every control as designed once the alert is closed.
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' Nothing happens when the step starts; this control does its work in load and update.
    ''' </summary>
    Public Overrides Sub StartDFMStep(strAutoOrManual As String, strStopAfter As String, strDFMTitle As String)
    End Sub

    ''' <summary>
    ''' Returns the checked button's name minus its three-letter prefix; for example,
    ''' opt10LayerWithMask gives 10LayerWithMask. It returns an empty string when no button in
    ''' either group is checked, and it also stores the result in m_SelectedSpec.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnSelectedSpecFound As Boolean = False
        m_SelectedSpec = ""
        Dim myControl As Control = Nothing
        Dim myRadioButton As RadioButton = Nothing

        For Each myControl In grpPCBWithoutMask.Controls
            ' Compares the exact type name, so only plain RadioButton controls count. Labels and
            ' other children of the group are skipped.
            If myControl.GetType().Name = "RadioButton" Then
                myRadioButton = CType(myControl, RadioButton)
                If myRadioButton.Checked Then
                    m_SelectedSpec = myRadioButton.Name.Substring(3)
                    Exit For
                End If
            End If
        Next

        ' blnSelectedSpecFound is never set, so the with-mask group is always scanned too. A
        ' checked button there replaces any result from the first loop.
        If Not blnSelectedSpecFound Then
            For Each myControl In grpPCBWithMask.Controls
                If myControl.GetType().Name = "RadioButton" Then
                    myRadioButton = CType(myControl, RadioButton)
                    If myRadioButton.Checked Then
                        m_SelectedSpec = myRadioButton.Name.Substring(3)
                        Exit For
                    End If
                End If
            Next
        End If

        Return m_SelectedSpec
    End Function

    ''' <summary>
    ''' Determines the spec, writes it and the four flags into Select_Specs, derives the layer count
    ''' into General_PCB_Info, and then saves the whole document.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(strFileName As String)
        m_SelectedSpec = DetermineSelectedSpec()

        Dim xmlDoc As XmlDocument = New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        Dim dfmControlNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' A node with no children gets five new elements built from the check boxes themselves. A
        ' node that has children is updated from the m_ fields, which the check box handler keeps
        ' equal to the boxes.
        If Not dfmControlNode.HasChildNodes Then
            'doesn't have the children so make them
            Dim strElementName As String = ""

            strElementName = "SelectedSpec"
            Dim newChildNode As XmlElement = xmlDoc.CreateElement(strElementName)
            newChildNode.InnerText = m_SelectedSpec
            ' Elements are appended in a fixed order: SelectedSpec, then the two through-hole
            ' flags, then the two internal rout flags.
            dfmControlNode.AppendChild(newChildNode)

            strElementName = "ContainsPlatedThroughHoles"
            newChildNode = xmlDoc.CreateElement(strElementName)
            If chkPlatedThroughHoles.Checked Then
                newChildNode.InnerText = "True"
            Else
                newChildNode.InnerText = "False"
            End If
            dfmControlNode.AppendChild(newChildNode)

            strElementName = "ContainsNonPlatedThroughHoles"
            newChildNode = xmlDoc.CreateElement(strElementName)
            If chkNonPlatedThroughHoles.Checked Then
                newChildNode.InnerText = "True"
            Else
                newChildNode.InnerText = "False"
            End If
            dfmControlNode.AppendChild(newChildNode)

            strElementName = "ContainsPlatedInternalRouts"
            newChildNode = xmlDoc.CreateElement(strElementName)
            If chkPlatedInternalRouts.Checked Then
                newChildNode.InnerText = "True"
            Else
                newChildNode.InnerText = "False"
            End If
            dfmControlNode.AppendChild(newChildNode)

            strElementName = "ContainsNonPlatedInternalRouts"
            newChildNode = xmlDoc.CreateElement(strElementName)
            If chkNonPlatedInternalRouts.Checked Then
                newChildNode.InnerText = "True"
            Else
                newChildNode.InnerText = "False"
            End If
            dfmControlNode.AppendChild(newChildNode)
        Else
            'does have the children so update them
            For Each curChildNode As XmlNode In dfmControlNode.ChildNodes
                ' Only children with these five names are rewritten. Other children are left
                ' unchanged, and a missing flag element is not added.
                Select Case curChildNode.Name
                    Case "SelectedSpec"
                        curChildNode.InnerText = ""
                        curChildNode.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        curChildNode.InnerText = ""
                        curChildNode.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        curChildNode.InnerText = ""
                        curChildNode.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        curChildNode.InnerText = ""
                        curChildNode.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        curChildNode.InnerText = ""
                        curChildNode.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If

        Dim generalPCBInfoNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' Skipped when the General_PCB_Info lookup returns the root element or the node has no
        ' children.
        If Not (generalPCBInfoNode Is xmlDoc.DocumentElement) AndAlso generalPCBInfoNode.HasChildNodes Then
            For Each curChildNode As XmlNode In generalPCBInfoNode.ChildNodes
                Select Case curChildNode.Name
                    Case "NumberOfBoardLayers"
                        ' The layer count is the text before the first capital L. For
                        ' 10LayerWithMask, IndexOf gives 2 and Substring(0, 2) is 10;
                        ' 1LayerCopperOnTopWithoutMask gives 1. An empty spec gives -1 and takes
                        ' the Else branch.
                        Dim i As Integer = m_SelectedSpec.IndexOf("L"c)
                        Dim strNumberOfLayers As String = ""
                        If i <> -1 Then
                            strNumberOfLayers = m_SelectedSpec.Substring(0, i)
                            Try
                                ' CInt of a digits-only prefix cannot fail for the names above.
                                ' Any failure shows the exception text and keeps the previous
                                ' count.
                                intNumberOfBoardLayers = CInt(strNumberOfLayers)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        Else
                            Dim myMessage As String = "Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf
                            myMessage &= "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport"""
                            MessageBox.Show(myMessage, "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        ' Whatever intNumberOfBoardLayers holds is written, so after a failed
                        ' parse or a spec with no L the previous value stays in the report.
                        curChildNode.InnerText = ""
                        curChildNode.InnerText = intNumberOfBoardLayers.ToString
                        ' Stops after the first NumberOfBoardLayers child; other children of
                        ' General_PCB_Info are untouched.
                        Exit For
                End Select
            Next
        End If

        ' Saved in the same form-name, pipe, XML format that LoadDFMControlFromFormReport uses.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
    End Sub
End Class
