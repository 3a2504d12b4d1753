' Lets the user pick one board spec from ten radio buttons, split into with-mask and without-mask
' sets, and set four hole and rout check boxes, then keeps these choices in the
' DFMRules/Select_Specs section of an XML report document. The first LoadDFMControlFromFormReport
' call does one-time setup: it wires the handlers, applies the rule-set limits and checks a
' default spec. Each call then restores any saved choices from the document. While the form is
' open, the two handlers keep the radio sets from both holding a selection and copy each check box
' into a matching field. UpdateFormReport turns the checked button's name into a spec string,
' writes it and the flags back, and derives the board layer count from that string for the
' General_PCB_Info section. It then passes the whole document to SetEZPCBQuoteProperty to be
' saved.
Imports System.Xml
Imports System.Text.RegularExpressions
Imports TeldeVan.TraxLibLayer30

Public Class LOCM_Select_Specs

#Region " Declarations "
    ''' <summary>
    ''' Set by the first LoadDFMControlFromFormReport call, so handler wiring, rule-set limits and
    ''' the default spec happen only once; wiring the handlers twice would make each of them run
    ''' twice per event.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Spec string written as SelectedSpec: the checked radio button's name without its
    ''' three-character prefix, e.g. "4LayerWithMask"; filled by DetermineSelectedSpec.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' These four flags mirror the check boxes, kept current by chkCheckBox_CheckedChanged and by
    ''' loading; UpdateFormReport writes them out when the section already has child elements.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False
#End Region

#Region " Event Handling "


    ''' <summary>
    ''' Sends all ten spec radio buttons to one handler and all four check boxes to another; it runs
    ''' before any Checked value is set in code, so the default and the loaded values also pass
    ''' through the handlers.
    ''' </summary>
    Private Sub AddEventHandlers()

        ' Can add event handlers here instead of in designer.vb 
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

    ' ---------------- optRB_CheckedChanged ----------------------------------------------------------
    '  For any of the radio buttons
    ' ------------------------------------------------------------------------------------------------
    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim rb As RadioButton = CType(sender, RadioButton)
        Dim strMsg As String


        ' Only the button that became checked acts; the buttons it unchecks raise CheckedChanged
        ' too but fail this test, so the handler does not recurse.
        If rb.Checked = True Then

            strMsg = rb.Name

            Select Case strMsg

                ' A without-mask choice clears all seven with-mask buttons; the other two
                ' without-mask buttons are not touched here.
                Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask" '_____________ Without mask

                    opt1LayerCopperOnTopWithMask.Checked = False
                    opt1LayerCopperOnBottomWithMask.Checked = False
                    opt2LayerWithMask.Checked = False
                    opt4LayerWithMask.Checked = False
                    opt6LayerWithMask.Checked = False
                    opt8LayerWithMask.Checked = False
                    opt10LayerWithMask.Checked = False

                ' Any other name, which means any with-mask button, clears the three without-mask
                ' buttons, so a checked with-mask spec never sits beside a checked without-mask
                ' spec.
                Case Else '___________________________________________________________________________________ With mask

                    opt1LayerCopperOnTopWithoutMask.Checked = False
                    opt1LayerCopperOnBottomWithoutMask.Checked = False
                    opt2LayerWithoutMask.Checked = False

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Copies each check box's state into its matching field, chosen by control name; a renamed
    ''' check box would fall through to the programmer alert instead.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim chk As CheckBox = DirectCast(sender, CheckBox)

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
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select


    End Sub


#End Region

#Region " Properties "

    ''' <summary>
    ''' Private read-only views of the fields above; reading them changes nothing.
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

#Region " CODE FOR INSPECTION DFM  CONTROLS "

    ''' <summary>
    ''' Does nothing; setup happens on the first LoadDFMControlFromFormReport call instead.
    ''' </summary>
    Private Sub LOCM_Select_Specs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ' ---------------- LoadDFMControlFromFormReport ------------------------
    '  Loads the selections stored in the DFM report into the controls.
    ' ------------------------------------------------------------------------
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        ' Each recognised child of the Select_Specs section sets one radio button, or one check
        ' box together with its field; children with other names are skipped, while unknown values
        ' raise the programmer alert and leave the control as it was.
        Dim doc As XmlDocument
        Dim XMLCondition As XmlNode
        Dim objNodeList As XmlNodeList
        Dim strNodeValue As String

        ' First call only: handlers are wired and rule-set limits applied, then 4LayerWithMask is
        ' checked as the default, which also clears the without-mask set through the handler. A
        ' saved SelectedSpec read below replaces this default; later calls keep the current
        ' selection unless the document holds one.
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            opt4LayerWithMask.Checked = True
        End If

        doc = New XmlDocument

        ' Get the InnerXML string from the detail report and load it into an XML Document for searching
        doc = GetXMLDocument(XMZFormName)

        'Retrieve the "old" form checklist components
        strNodeValue = ""
        ' Looks up the Select_Specs section under DFMRules, with the path given as a single
        ' comma-separated string.
        XMLCondition = XMLReportFile.GetXMLNode(doc, "DFMRules, Select_Specs")

        If Not XMLCondition Is doc.DocumentElement Then ' if the node was not found, don't bother trying to find XMLCondition.ChildNodes
            If XMLCondition.HasChildNodes Then
                For Each XMLChild As XmlNode In XMLCondition.ChildNodes()
                    Select Case XMLChild.Name

                        Case "SelectedSpec"

                            ' The value must match what DetermineSelectedSpec writes, the button
                            ' name minus its prefix; e.g. "6LayerWithMask" checks
                            ' opt6LayerWithMask, and the radio handler then clears the
                            ' without-mask set.
                            strNodeValue = XMLChild.InnerText

                            Select Case strNodeValue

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

                            '___________________________________________________________________________________
                        Case "ContainsPlatedThroughHoles"

                            ' Only the exact text "True" or "False" is accepted, which is what
                            ' Boolean.ToString writes in UpdateFormReport; "true" or an empty
                            ' element shows the alert. Setting Checked also fires
                            ' chkCheckBox_CheckedChanged, which sets the same field again.
                            Select Case XMLChild.InnerText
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

                            Select Case XMLChild.InnerText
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

                            Select Case XMLChild.InnerText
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

                            Select Case XMLChild.InnerText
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
                ' Runs only when the section exists with children; the loop only read the
                ' document, so the same XML is handed back with the form name and XML joined by
                ' "|".
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & doc.InnerXml)

            End If
        End If

        ' Runs whether or not the section was found: the step is marked OK, the Next button is
        ' enabled and the float button disabled.
        DFMStatus = "OK"

        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Called once, from the first LoadDFMControlFromFormReport call. It only disables or hides
    ''' controls and never unchecks them, so a hidden or disabled choice can still be checked by the
    ''' default or by saved XML.
    ''' </summary>
    Private Sub PopulateControls()

        ' RuleSetName limits the choices. "Standard" disables the without-mask group and hides 8
        ' and 10 layer plus both rout boxes. "Extended" disables the without-mask group and hides
        ' 10 layer. "BralaRel" leaves everything as designed.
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

                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True

            Case "BralaRel"

            ' An unrecognised rule set shows the programmer alert and leaves every control as it
            ' was.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub
    ''' <summary>
    ''' Empty override: this control does nothing when a DFM step starts.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Builds the spec string from the checked radio button by dropping the first three characters
    ''' of its name; e.g. "opt2LayerWithoutMask" gives "2LayerWithoutMask". Only direct children of
    ''' the two group boxes count, and only those whose runtime type name is exactly "RadioButton".
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnDone As Boolean = False
        m_SelectedSpec = ""
        Dim ctrl As Control = Nothing
        Dim rb As RadioButton = Nothing

        For Each ctrl In (Me.grpPCBWithoutMask.Controls)
            If ctrl.GetType().Name = "RadioButton" Then
                rb = DirectCast(ctrl, RadioButton)
                If (rb.Checked) Then
                    m_SelectedSpec = rb.Name.Substring(3)
                    Exit For
                End If
            End If
        Next ctrl

        ' blnDone is never set, so the with-mask group is always scanned as well; if neither group
        ' has a checked button, the result stays "".
        If blnDone = False Then
            For Each ctrl In (Me.grpPCBWithMask.Controls)
                If ctrl.GetType().Name = "RadioButton" Then
                    rb = DirectCast(ctrl, RadioButton)
                    If (rb.Checked) Then
                        m_SelectedSpec = rb.Name.Substring(3)
                        Exit For
                    End If
                End If
            Next ctrl
        End If

        Return m_SelectedSpec

    End Function
    ''' <summary>
    ''' Writes the current choices into Select_Specs, then the layer count into General_PCB_Info,
    ''' and saves the whole document on every call.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim doc As XmlDocument
        Dim XMLCondition As XmlNode
        Dim XMLGroup As XmlNode

        Dim i As Integer
        Dim strNumberOfLayers As String

        Dim strNodeValue As String

        ' update the selected spec value
        m_SelectedSpec = DetermineSelectedSpec()

        ' Get the InnerXML string from the detail report and load it into an XML Document for searching
        doc = New XmlDocument
        doc = GetXMLDocument(XMZFormName)

        'Retrieve the "old" form checklist components
        strNodeValue = ""
        XMLCondition = XMLReportFile.GetXMLNode(doc, "DFMRules, Select_Specs")

        ' When the section is not found, nothing is written for it, but the layer count update and
        ' the save below still run.
        If XMLCondition Is doc.DocumentElement Then ' the node was not found, so the section is not written
        ElseIf XMLCondition.HasChildNodes() = False Then

            ' For an empty section, five elements are created in a fixed order. The check-box
            ' values are read straight from the controls as "True" or "False", the text the loader
            ' expects.
            Dim elemDFMControl As XmlElement

            elemDFMControl = doc.CreateElement("SelectedSpec")
            elemDFMControl.InnerText = m_SelectedSpec

            XMLCondition.AppendChild(elemDFMControl)

            elemDFMControl = doc.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then
                elemDFMControl.InnerText = "True"
            Else
                elemDFMControl.InnerText = "False"
            End If

            XMLCondition.AppendChild(elemDFMControl)

            elemDFMControl = doc.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                elemDFMControl.InnerText = "True"
            Else
                elemDFMControl.InnerText = "False"
            End If

            XMLCondition.AppendChild(elemDFMControl)

            elemDFMControl = doc.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                elemDFMControl.InnerText = "True"
            Else
                elemDFMControl.InnerText = "False"
            End If

            XMLCondition.AppendChild(elemDFMControl)

            elemDFMControl = doc.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                elemDFMControl.InnerText = "True"
            Else
                elemDFMControl.InnerText = "False"
            End If

            XMLCondition.AppendChild(elemDFMControl)
        Else  '                                             XMLCondition.HasChildNodes() = True

            ' For a section that has children, only those with known names are overwritten, from
            ' the fields; Boolean.ToString gives "True" or "False". A child missing from the
            ' section is not added in this branch.
            For Each XMLChild As XmlNode In XMLCondition.ChildNodes()
                Select Case XMLChild.Name

                    Case "SelectedSpec"

                        XMLChild.InnerText = ""
                        XMLChild.InnerText = m_SelectedSpec


                    Case "ContainsPlatedThroughHoles"

                        XMLChild.InnerText = ""
                        XMLChild.InnerText = m_ContainsPlatedThroughHoles.ToString

                    Case "ContainsNonPlatedThroughHoles"

                        XMLChild.InnerText = ""
                        XMLChild.InnerText = m_ContainsNonPlatedThroughHoles.ToString

                    Case "ContainsPlatedInternalRouts"

                        XMLChild.InnerText = ""
                        XMLChild.InnerText = m_ContainsPlatedInternalRouts.ToString

                    Case "ContainsNonPlatedInternalRouts"

                        XMLChild.InnerText = ""
                        XMLChild.InnerText = m_ContainsNonPlatedInternalRouts.ToString

                End Select

            Next XMLChild

        End If ' XMLCondition.HasChildNodes() = False

        ' Retrieve the XML group that holds the general PCB info
        XMLGroup = XMLReportFile.GetXMLNode(doc, "DFMRules, General_PCB_Info")

        If Not XMLGroup Is doc.DocumentElement Then ' if the node was not found, don't bother trying to find XMLCondition.ChildNodes
            If XMLGroup.HasChildNodes Then

                For Each XMLChild As XmlNode In XMLGroup.ChildNodes()
                    Select Case XMLChild.Name

                        Case "NumberOfBoardLayers"
                            ' update value used calculations
                            i = m_SelectedSpec.IndexOf("L"c)
                            strNumberOfLayers = ""

                            If i <> -1 Then
                                strNumberOfLayers = m_SelectedSpec.Substring(0, i)
                                ' If CInt fails, the exception message is shown and
                                ' intNumberOfBoardLayers keeps its previous value, which is still
                                ' written below.
                                Try
                                    intNumberOfBoardLayers = CInt(strNumberOfLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                ' Here too intNumberOfBoardLayers keeps its previous value, and
                                ' that value is written to the element.
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & ControlChars.CrLf & ControlChars.CrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            ' update values displayed in XML

                            XMLChild.InnerText = ""
                            XMLChild.InnerText = intNumberOfBoardLayers.ToString

                            ' Only the first NumberOfBoardLayers element is updated.
                            Exit For

                        Case Else
                            ' do nothing

                    End Select

                Next XMLChild

            End If

        End If
        ' Saves the document whether or not either section was found, passing the form name and
        ' XML joined by "|".
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & doc.InnerXml)

    End Sub

#End Region

End Class
