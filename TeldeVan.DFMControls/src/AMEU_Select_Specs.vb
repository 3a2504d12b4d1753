' Presents a set of printed circuit board specifications to the user and stores the chosen one in
' an XML report document. There are two radio-button groups (boards without mask and boards with
' mask) and four hole/rout check boxes. LoadDFMControlFromFormReport does three things on its
' first call: it wires the handlers, adapts the visible options to RuleSetName, and defaults to
' the 4-layer-with-mask spec. It then restores the choices from the "Select_Specs" section. The
' two handlers keep one spec selected across both groups and mirror the check boxes into the m_
' fields. UpdateFormReport turns the checked radio button's name into a spec string and writes it,
' the check box states and a derived layer count back into the document. It then saves the
' document through SetEZPCBQuoteProperty.
Imports System.Xml

Public Class AMEU_Select_Specs
    Inherits DFMUserControl

    ''' <summary>
    ''' Makes handler wiring and PopulateControls run once per instance; without it, each later load
    ''' would attach the handlers again and every click would run them several times.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' Holds the checked radio button's name with its first three characters removed, e.g.
    ''' "4LayerWithMask"; it stays empty until DetermineSelectedSpec runs.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' These four flags are written by chkCheckBox_CheckedChanged and by the load code, and are
    ''' what UpdateFormReport writes when the Select_Specs section already has children.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False
    ''' <summary>
    ''' Subscriptions are made in code rather than with Handles, and LoadDFMControlFromFormReport
    ''' calls this once; all ten radio buttons share one handler and all four check boxes share
    ''' another.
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

#Region "User Clicked Panel UI"
    ''' <summary>
    ''' The radio buttons sit in two group boxes, and WinForms unchecks automatically only within a
    ''' group, so this handler clears the other group to keep a single spec selected across both.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim rb As RadioButton = CType(sender, RadioButton)
        ' A switch raises CheckedChanged for the button being unchecked as well as the one being
        ' checked; only the newly checked one acts, and the unchecks this method itself causes
        ' re-enter and leave here.
        If rb.Checked = False Then Exit Sub

        Select Case rb.Name
            ' Example: checking opt2LayerWithoutMask clears all seven with-mask buttons, while
            ' checking opt6LayerWithMask falls to Case Else and clears the three without-mask
            ' buttons.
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
    End Sub

    ''' <summary>
    ''' Copies each check box state into its m_ field so the existing-node branch of
    ''' UpdateFormReport writes current values; dispatch is by the control's Name string, so a name
    ''' not listed here reaches Case Else.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)

        Select Case chk.Name
            Case "chkPlatedThroughHoles"
                If chk.Checked = True Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If chk.Checked = True Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If chk.Checked = True Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If chk.Checked = True Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            ' Reached only for a control wired to this handler in AddEventHandlers whose name has
            ' no case above.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;" _
                , "Alert to programmer!" _
                , MessageBoxButtons.OK _
                , MessageBoxIcon.Error)
        End Select
    End Sub
#End Region

#Region "Class Property Proceedures"
    ''' <summary>
    ''' Being Private, these read-only accessors are reachable from within this class alone; outside
    ''' code sees the choices through the saved XML.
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

    ''' <summary>
    ''' Nothing happens on Load; setup is done in LoadDFMControlFromFormReport so it can depend on
    ''' RuleSetName and the report contents.
    ''' </summary>
    Private Sub AMEU_Select_Specs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            ' Default selection; it is replaced below whenever the report holds a recognised
            ' SelectedSpec value.
            Me.opt4LayerWithMask.Checked = True
        End If

        Dim xmlDoc As New XmlDocument
        xmlDoc = Me.GetXMLDocument(XMZFormName)

        Dim strTest As String = ""

        ' Go to the proper location  
        Dim xmlNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' GetXMLNode hands back the document element when the path is absent, as the matching test
        ' in UpdateFormReport shows; in that case nothing is read and the defaults stay.
        If xmlNode IsNot xmlDoc.DocumentElement Then

            ' The Read: Get the information
            '   Loop through the various child nodes
            '       Each child node represents one Control that is being loaded from the form
            '           One parent node ("datafield") and any child node (can have multiple)
            '           Bring the child nodes back to this level
            If xmlNode.HasChildNodes = True Then

                Dim cldNode As XmlNode
                ' Children are matched by exact, case-sensitive name in any order; names not
                ' listed are passed over without a message.
                For Each cldNode In xmlNode.ChildNodes
                    ' Now loop through the children ("SelectedSpec", "ContainsPlatedThroughHoles", etc.)
                    Select Case cldNode.Name
                        Case "SelectedSpec"
                            strTest = cldNode.InnerText()
                            ' Values are the radio names without their first three characters, the
                            ' same form DetermineSelectedSpec produces. Checking a button runs
                            ' optRB_CheckedChanged, which clears the other group. m_SelectedSpec
                            ' is not set here; it is recomputed from the buttons when saving.
                            Select Case strTest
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
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;" _
                                    , "Alert to programmer!" _
                                    , MessageBoxButtons.OK _
                                    , MessageBoxIcon.Error)
                            End Select
                        Case "ContainsPlatedThroughHoles"
                            Dim strValue As String = cldNode.InnerText()
                            ' Only the exact strings "True" and "False" are accepted, which is
                            ' what Boolean.ToString writes in UpdateFormReport; "true" would raise
                            ' the alert. The field is also set directly because setting Checked to
                            ' its current value raises no CheckedChanged, so the handler alone
                            ' might leave the field stale.
                            Select Case strValue
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    Me.chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    Me.chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;" _
                                    , "Alert to programmer!" _
                                    , MessageBoxButtons.OK _
                                    , MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedThroughHoles"
                            Dim strValue As String = cldNode.InnerText()
                            Select Case strValue
                                Case "True"
                                    m_ContainsNonPlatedThroughHoles = True
                                    Me.chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedThroughHoles = False
                                    Me.chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;" _
                                    , "Alert to programmer!" _
                                    , MessageBoxButtons.OK _
                                    , MessageBoxIcon.Error)
                            End Select
                        Case "ContainsPlatedInternalRouts"
                            Dim strValue As String = cldNode.InnerText()
                            Select Case strValue
                                Case "True"
                                    m_ContainsPlatedInternalRouts = True
                                    Me.chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsPlatedInternalRouts = False
                                    Me.chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;" _
                                    , "Alert to programmer!" _
                                    , MessageBoxButtons.OK _
                                    , MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedInternalRouts"
                            Dim strValue As String = cldNode.InnerText()
                            Select Case strValue
                                Case "True"
                                    m_ContainsNonPlatedInternalRouts = True
                                    Me.chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedInternalRouts = False
                                    Me.chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;" _
                                    , "Alert to programmer!" _
                                    , MessageBoxButtons.OK _
                                    , MessageBoxIcon.Error)
                            End Select
                    End Select
                Next

                ' Saves the document as the form name and the XML text joined by "|". This happens
                ' only when the Select_Specs section was found and had children.
                Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmlDoc.InnerXml)
            End If
        End If

        ' These statuses are set on every load, whether or not the Select_Specs section was found.
        Me.DFMStatus = "OK"
        Me.SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        Me.SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' For "Standard", the without-mask group is disabled and the 8- and 10-layer buttons and both
    ''' internal-rout boxes are hidden. For "Extended", the group is disabled, 10-layer is hidden
    ''' and the rout boxes are shown. "LeitOn" keeps the designer state. Hidden or disabled controls
    ''' keep their Checked values and UpdateFormReport still writes them.
    ''' </summary>
    Private Sub PopulateControls()
        ' Different PCB Manufacturers have different valid specifications.
        ' Here we decided which options to present based on Manufacturer Name.

        Select Case Me.RuleSetName
            Case "Standard"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt8LayerWithMask.Visible = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = False
                Me.chkPlatedInternalRouts.Visible = False
            Case "Extended"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = True
                Me.chkPlatedInternalRouts.Visible = True
            Case "LeitOn"
                ' All options are available at LeitOn
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;" _
                    , "Alert to programmer!" _
                    , MessageBoxButtons.OK _
                    , MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' Empty override; this control does its work in LoadDFMControlFromFormReport and
    ''' UpdateFormReport.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Scans the without-mask group and then the with-mask group for a checked control whose
    ''' runtime type name is exactly "RadioButton". A checked with-mask button overwrites any
    ''' earlier result. If nothing is checked, the result is the empty string.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnChs1LayerWithMask As Boolean = False
        m_SelectedSpec = ""

        Dim ctrl As Control = Nothing
        Dim rbCtrl As RadioButton = Nothing

        ' PCB WithOUT Mask group
        For Each ctrl In Me.grpPCBWithoutMask.Controls
            If ctrl.GetType().Name = "RadioButton" Then
                rbCtrl = CType(ctrl, RadioButton)
                If rbCtrl.Checked = True Then
                    ' Removes the first three characters, e.g. "opt10LayerWithMask" becomes
                    ' "10LayerWithMask", the form the load code expects.
                    m_SelectedSpec = rbCtrl.Name.Substring(3)
                    Exit For
                End If
            End If
        Next

        If blnChs1LayerWithMask = False Then
            ' PCB With Mask group
            For Each ctrl In Me.grpPCBWithMask.Controls
                If ctrl.GetType().Name = "RadioButton" Then
                    rbCtrl = CType(ctrl, RadioButton)
                    If rbCtrl.Checked = True Then
                        m_SelectedSpec = rbCtrl.Name.Substring(3)
                        Exit For
                    End If
                End If
            Next
        End If

        Return m_SelectedSpec
    End Function

    ''' <summary>
    ''' First recomputes the spec from the radio buttons. It then fills the Select_Specs section,
    ''' which has three outcomes: left alone when absent, built from the controls when empty, or
    ''' updated in place when it already has children. Next it sets NumberOfBoardLayers under
    ''' General_PCB_Info from the spec string. Finally it saves the document whether or not either
    ''' section was found.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        ' Pass Information Back for Report
        ' ********************************
        ' Expected Values in report/xmlFile
        ' SelectedSpec                              (such as "Copper On Bottom")
        ' ContainsPlatedThroughHoles                ("True" | "False")
        ' ContainsNonPlatedThroughHoles             ("True" | "False")
        ' ContainsPlatedInternalRouts               ("True" | "False")
        ' ContainsNonPlatedInternalRouts            ("True" | "False")

        ' Determine Selected Spec
        m_SelectedSpec = DetermineSelectedSpec()

        ' Select Node in Reoprt/xmlFile for Update 
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc = Me.GetXMLDocument(XMZFormName)

        ' Re-Populate the Select_Specs node
        ' *********************************
        Dim cldElement As Xml.XmlElement
        Dim xmlNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' The same document-element comparison as in the load code marks a missing section.
        If xmlNode Is xmlDoc.DocumentElement Then
            ' The Select_Specs section is not present in the report, so nothing is written to it.
        ElseIf xmlNode.HasChildNodes = False Then
            ' Obtain the Element/Node

            ' Expected Values in report/xmlFile
            ' SelectedSpec                              (such as "Copper On Bottom")
            cldElement = xmlDoc.CreateElement("SelectedSpec")
            ' Assign Value
            cldElement.InnerText = m_SelectedSpec
            ' Add it to the xmlFile
            xmlNode.AppendChild(cldElement)

            ' ContainsPlatedThroughHoles                ("True" | "False")
            cldElement = xmlDoc.CreateElement("ContainsPlatedThroughHoles")
            ' Assign Value
            If Me.chkPlatedThroughHoles.Checked = True Then
                ' The literals match Boolean.ToString output used in the other branch, so the load
                ' code reads either form.
                cldElement.InnerText() = "True"
            Else
                cldElement.InnerText() = "False"
            End If
            ' Add it to the xmlFile
            xmlNode.AppendChild(cldElement)

            ' ContainsNonPlatedThroughHoles             ("True" | "False")
            cldElement = xmlDoc.CreateElement("ContainsNonPlatedThroughHoles")
            ' Assign Value
            If Me.chkNonPlatedThroughHoles.Checked = True Then
                cldElement.InnerText() = "True"
            Else
                cldElement.InnerText() = "False"
            End If
            ' Add it to the xmlFile
            xmlNode.AppendChild(cldElement)

            ' ContainsPlatedInternalRouts               ("True" | "False")
            cldElement = xmlDoc.CreateElement("ContainsPlatedInternalRouts")
            ' Assign Value
            If Me.chkPlatedInternalRouts.Checked = True Then
                cldElement.InnerText() = "True"
            Else
                cldElement.InnerText() = "False"
            End If
            ' Add it to the xmlFile
            xmlNode.AppendChild(cldElement)

            ' ContainsNonPlatedInternalRouts            ("True" | "False")
            cldElement = xmlDoc.CreateElement("ContainsNonPlatedInternalRouts")
            ' Assign Value
            If Me.chkNonPlatedInternalRouts.Checked = True Then
                cldElement.InnerText() = "True"
            Else
                cldElement.InnerText() = "False"
            End If
            ' Add it to the xmlFile
            xmlNode.AppendChild(cldElement)
        Else
            ' Loop through the various child nodes
            '   Each child node represents one Field on the form
            '       One parent node ("datafield") and any child node (can have multiple)
            '       Bring the child nodes back to this level
            Dim cldNode As XmlNode
            ' Only children already present are rewritten, from the m_ fields the check box
            ' handler keeps in step; a child missing from a partly filled section is not added.
            For Each cldNode In xmlNode.ChildNodes
                ' Obtain the Element/Node

                ' Now loop through the children ("SelectedSpec", "ContainsPlatedThroughHoles", etc.)
                Select Case cldNode.Name
                    Case "SelectedSpec"
                        ' Clear Out old node value
                        cldNode.InnerText = ""
                        ' Assign Node Value
                        cldNode.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        ' Clear Out old node value
                        cldNode.InnerText = ""
                        ' Assign Node Value
                        cldNode.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        ' Clear Out old node value
                        cldNode.InnerText = ""
                        ' Assign Node Value
                        cldNode.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        ' Clear Out old node value
                        cldNode.InnerText = ""
                        ' Assign Node Value
                        cldNode.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        ' Clear Out old node value
                        cldNode.InnerText = ""
                        ' Assign Node Value
                        cldNode.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If

        ' Re-Populate the General_PCB_Info node
        ' *************************************
        xmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' The layer count is written only when General_PCB_Info exists and has children.
        If xmlNode IsNot xmlDoc.DocumentElement Then
            If xmlNode.HasChildNodes = True Then
                Dim cldNode As XmlNode
                For Each cldNode In xmlNode.ChildNodes
                    ' Obtain the Element/Node

                    ' Update the node as required
                    Select Case cldNode.Name
                        ' The count is the text before the first uppercase "L". For
                        ' "10LayerWithMask", IndexOf gives 2, Substring gives "10" and CInt gives
                        ' 10; for "1LayerCopperOnTopWithoutMask" it gives 1. An empty spec yields
                        ' -1 and the alert. After either message, the previous
                        ' intNumberOfBoardLayers value is written.
                        Case "NumberOfBoardLayers"
                            ' The number of board layers is embedded in the m_SelectedSpec
                            ' value as the 1st thru 3rd characters (if any).

                            Dim intPositionOfL As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim strLayers As String = ""

                            If intPositionOfL <> -1 Then
                                strLayers = m_SelectedSpec.Substring(0, intPositionOfL)
                                Try
                                    intNumberOfBoardLayers = CInt(strLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." _
                                    & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                                    & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""" _
                                    , "Alert to Programmer!" _
                                    , MessageBoxButtons.OK _
                                    , MessageBoxIcon.Error)
                            End If
                            ' Clear Out old node value
                            cldNode.InnerText = ""
                            ' Assign Node Value
                            cldNode.InnerText = intNumberOfBoardLayers.ToString
                            ' Stops after the first NumberOfBoardLayers child; the other children
                            ' of General_PCB_Info are left unchanged.
                            Exit For
                    End Select
                Next
            End If
        End If
        ' Always saves, even when neither section was found, in which case the document goes back
        ' unchanged.
        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub

End Class
