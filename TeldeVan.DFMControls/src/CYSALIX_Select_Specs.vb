' Lets the user pick one build spec from two groups of radio buttons (with mask and without mask)
' plus four hole and rout checkboxes, and keeps those choices in the form's XML report.
' LoadDFMControlFromFormReport is the entry point. On its first call it wires the change handlers,
' adapts the options to RuleSetName and defaults to 4-layer-with-mask, then restores any saved
' choices from the Select_Specs node. The checkbox handler keeps the four m_Contains fields in
' step with the checkboxes, and UpdateFormReport later writes them back. UpdateFormReport derives
' the spec name from the checked button, writes it into Select_Specs, copies the layer count into
' NumberOfBoardLayers and passes the whole document to SetEZPCBQuoteProperty to save.
Imports System.Xml

Public Class CYSALIX_Select_Specs
    Inherits DFMUserControl

    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport so handlers are added only once; a
    ''' second AddHandler would make each event run its handler twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Spec name as written to the report: the checked radio button's name without its first three
    ''' characters, e.g. "opt6LayerWithMask" gives "6LayerWithMask". It is empty until
    ''' DetermineSelectedSpec runs, and stays empty when no button is checked.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' The four flags mirror the four checkboxes through chkCheckBox_CheckedChanged, and
    ''' UpdateFormReport writes them when Select_Specs already has children. These defaults hold
    ''' only until a checkbox changes or a saved value is loaded.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False

    'Subroutines of general use to the UserControl
    Private Sub AddEventHandlers()
        ' All ten spec buttons share one handler, which keeps the two groups exclusive of each
        ' other; all four checkboxes share another, which copies their state into fields.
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
    ''' WinForms radio buttons only exclude siblings in the same container, so this handler makes
    ''' the ten spec buttons act as one set: when a button becomes checked, it clears every button
    ''' of the other kind.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim RB As RadioButton = DirectCast(sender, RadioButton)
        ' Clearing a button raises this event again with Checked False; exiting here stops that
        ' from cascading and ignores the unchecking half of every switch.
        If Not RB.Checked Then Exit Sub
        Select Case RB.Name
            ' A without-mask choice clears all seven with-mask buttons; the other without-mask
            ' buttons are left to the framework's own grouping within their container.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False
            ' Any other name is treated as a with-mask choice and clears the three without-mask
            ' buttons.
            Case Else
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
        End Select
    End Sub

    ''' <summary>
    ''' Copies each checkbox's Checked value into its matching field, keyed by control name, so
    ''' renaming a checkbox sends it to the alert branch instead.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim CB As CheckBox = DirectCast(sender, CheckBox)
        Select Case CB.Name
            Case "chkPlatedThroughHoles"
                If CB.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If CB.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If CB.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If CB.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else
                ' Reached only for a sender whose name matches none of the four checkboxes wired
                ' in AddEventHandlers.
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
    End Sub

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

    Private Sub CYSALIX_Select_Specs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Setup runs only on the first call; the XML restore and the button-status updates run on
    ''' every call.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If blnMeLoadedAlready = False Then
            ' Handlers are wired before the default below is set, so setting opt4LayerWithMask
            ' fires optRB_CheckedChanged and clears the without-mask buttons.
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            'SET INITIAL VALUES
            opt4LayerWithMask.Checked = True
        End If

        Dim XMZDocument As New XmlDocument
        XMZDocument = GetXMLDocument(XMZFormName)

        Dim XMLNodeName As String = ""

        Dim xNode As XmlNode = XMLReportFile.GetXMLNode(XMZDocument, "DFMRules, Select_Specs")
        ' When the lookup returns the document root instead of a Select_Specs node, or the node
        ' has no children, nothing is restored and the document is not re-saved, so the control
        ' keeps its defaults or its last state.
        If xNode IsNot XMZDocument.DocumentElement Then
            If xNode.HasChildNodes Then
                For Each xSubNode As XmlNode In xNode.ChildNodes
                    Select Case xSubNode.Name
                        Case "SelectedSpec"
                            ' Saved values are button names without the "opt" prefix, the same
                            ' form DetermineSelectedSpec produces, so a saved "8LayerWithMask"
                            ' checks opt8LayerWithMask, and optRB_CheckedChanged then clears the
                            ' other group.
                            XMLNodeName = xSubNode.InnerText
                            Select Case XMLNodeName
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
                                    ' An unknown spec string shows an alert and leaves the current
                                    ' selection, e.g. the 4-layer default, as it was.
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            End Select
                        Case "ContainsPlatedThroughHoles"
                            Select Case xSubNode.InnerText
                                ' Only the exact strings "True" and "False" are accepted. The
                                ' field is set directly because CheckedChanged fires only when the
                                ' value actually changes, so an unchanged checkbox would not
                                ' update it.
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            End Select
                        Case "ContainsNonPlatedThroughHoles"
                            Select Case xSubNode.InnerText
                                Case "True"
                                    m_ContainsNonPlatedThroughHoles = True
                                    chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedThroughHoles = False
                                    chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            End Select
                        Case "ContainsPlatedInternalRouts"
                            Select Case xSubNode.InnerText
                                Case "True"
                                    m_ContainsPlatedInternalRouts = True
                                    chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsPlatedInternalRouts = False
                                    chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            End Select
                        Case "ContainsNonPlatedInternalRouts"
                            Select Case xSubNode.InnerText
                                Case "True"
                                    m_ContainsNonPlatedInternalRouts = True
                                    chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedInternalRouts = False
                                    chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            End Select
                    End Select
                Next
                ' Saves the document back as "formname|xml"; this is reached only when saved
                ' choices were read.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XMZDocument.InnerXml)
            End If
        End If

        ' These run on every call, even when nothing was restored, so the step always reports OK
        ' and enables Next.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub


    ''' <summary>
    ''' Standard hides 8 and 10 layer and internal routs. Extended hides only 10 layer. Both disable
    ''' the without-mask group. BralaRel leaves everything shown.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                grpPCBWithoutMask.Enabled = False
                opt8LayerWithMask.Visible = False
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False
            Case "Extended"
                grpPCBWithoutMask.Enabled = False
                opt10LayerWithMask.Visible = False
                ' Set explicitly so the internal rout checkboxes are shown under Extended whatever
                ' their designed visibility.
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True
            Case "BralaRel"
                'Do Nothing
            Case Else
                ' Any rule set other than the three named shows an alert and leaves every control
                ' as laid out.
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Scans the without-mask group and then the with-mask group for a checked button and returns
    ''' its name minus the three-character prefix; if nothing is checked it returns "". Because
    ''' optRB_CheckedChanged keeps the groups exclusive, normally only one button in total is
    ''' checked.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim Found As Boolean = False
        m_SelectedSpec = ""

        Dim varCntrl As Control = Nothing
        Dim varRB As RadioButton = Nothing
        For Each varCntrl In grpPCBWithoutMask.Controls
            ' Matches by exact runtime type name, so only controls whose class is named
            ' RadioButton count and other controls in the group are skipped.
            If varCntrl.GetType.Name = "RadioButton" Then
                varRB = DirectCast(varCntrl, RadioButton)
                If varRB.Checked = True Then
                    ' Substring(3) drops the prefix, e.g. "opt2LayerWithoutMask" becomes
                    ' "2LayerWithoutMask"; a name shorter than three characters would throw
                    ' ArgumentOutOfRangeException.
                    m_SelectedSpec = varRB.Name.Substring(3)
                    Exit For
                End If
            End If
        Next

        If Found = False Then
            ' This scan runs after the first, and a checked button here overwrites whatever the
            ' first scan set.
            For Each varCntrl In grpPCBWithMask.Controls
                If varCntrl.GetType.Name = "RadioButton" Then
                    varRB = DirectCast(varCntrl, RadioButton)
                    If varRB.Checked = True Then
                        m_SelectedSpec = varRB.Name.Substring(3)
                        Exit For
                    End If
                End If
            Next
        End If

        Return m_SelectedSpec
    End Function

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'Finding what options have been selected
        m_SelectedSpec = DetermineSelectedSpec()

        Dim XMZDocument As New XmlDocument
        XMZDocument = GetXMLDocument(XMZFormName)

        Dim xTop As XmlNode
        Dim xNode As XmlNode = XMLReportFile.GetXMLNode(XMZDocument, "DFMRules, Select_Specs")
        ' A childless Select_Specs node gets all five elements created in a fixed order, with
        ' flags read from the checkboxes. An existing node only has its known elements rewritten
        ' from the fields, and missing ones are not added.
        If Not xNode.HasChildNodes Then
            Dim xSubNode As XmlElement
            xSubNode = XMZDocument.CreateElement("SelectedSpec")
            xSubNode.InnerText = m_SelectedSpec
            xNode.AppendChild(xSubNode)

            xSubNode = XMZDocument.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then
                xSubNode.InnerText = "True"
            Else
                xSubNode.InnerText = "False"
            End If
            xNode.AppendChild(xSubNode)

            xSubNode = XMZDocument.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                xSubNode.InnerText = "True"
            Else
                xSubNode.InnerText = "False"
            End If
            xNode.AppendChild(xSubNode)

            xSubNode = XMZDocument.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                xSubNode.InnerText = "True"
            Else
                xSubNode.InnerText = "False"
            End If
            xNode.AppendChild(xSubNode)

            xSubNode = XMZDocument.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                xSubNode.InnerText = "True"
            Else
                xSubNode.InnerText = "False"
            End If
            xNode.AppendChild(xSubNode)

        Else
            For Each xSubNode As XmlNode In xNode.ChildNodes
                Select Case xSubNode.Name
                    Case "SelectedSpec"
                        xSubNode.InnerText = ""
                        xSubNode.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        xSubNode.InnerText = ""
                        ' Boolean.ToString yields "True" or "False", the exact strings
                        ' LoadDFMControlFromFormReport accepts.
                        xSubNode.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        xSubNode.InnerText = ""
                        xSubNode.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        xSubNode.InnerText = ""
                        xSubNode.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        xSubNode.InnerText = ""
                        xSubNode.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If
        ' The layer count is written to NumberOfBoardLayers only if General_PCB_Info is found and
        ' already has that element.
        xTop = XMLReportFile.GetXMLNode(XMZDocument, "DFMRules, General_PCB_Info")
        If xTop IsNot XMZDocument.DocumentElement Then
            If xTop.HasChildNodes Then
                For Each xSubNode As XmlNode In xTop.ChildNodes
                    Select Case xSubNode.Name
                        Case "NumberOfBoardLayers"
                            ' The digits before the first capital L give the layer count:
                            ' "10LayerWithMask" has L at index 2, so "10" becomes 10, and
                            ' "1LayerCopperOnTopWithoutMask" gives 1.
                            Dim varIndex As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim varLayers As String = ""
                            If varIndex <> -1 Then
                                varLayers = m_SelectedSpec.Substring(0, varIndex)
                                ' If CInt fails, intNumberOfBoardLayers keeps its earlier value,
                                ' and that value is still written below.
                                Try
                                    intNumberOfBoardLayers = CInt(varLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                ' An empty spec, as when no button is checked, has no L and ends
                                ' here, again leaving intNumberOfBoardLayers unchanged.
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            End If
                            xSubNode.InnerText = ""
                            xSubNode.InnerText = intNumberOfBoardLayers.ToString
                            ' Only the first NumberOfBoardLayers element is updated.
                            Exit For
                    End Select
                Next
            End If
        End If

        ' Saves on every call, in the same "formname|xml" form used on load.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XMZDocument.InnerXml)
    End Sub

End Class
