' Lets the user pick a board layer specification and four hole and rout flags, and keeps those
' choices in the Select_Specs section of the form's XML report. LoadDFMControlFromFormReport sets
' up the controls once, restores the choices from the report, saves the report back and marks the
' step done. UpdateFormReport reads the checked layer button and the flags into the report. It
' also writes a layer count, taken from the leading digits of the spec name, into
' General_PCB_Info. The four m_Contains fields are kept in step with the checkboxes by the
' checkbox handler and by the load code, and the update branch of UpdateFormReport writes those
' fields.
Imports System.Xml
Imports WebComm
Imports WebFileTransfer

Public Class RBCM_Select_Specs
  Inherits DFMUserControl

  ''' <summary>
  ''' Guards the one-time setup in LoadDFMControlFromFormReport, so later loads only re-read the
  ''' report and do not attach handlers a second time.
  ''' </summary>
  Private blnMeLoadedAlready As Boolean = False

#Region " Private Variables "
  ''' <summary>
  ''' Spec name made from the checked radio button's name minus its three-character prefix, for
  ''' example "4LayerWithMask"; empty until DetermineSelectedSpec runs.
  ''' </summary>
  Private m_SelectedSpec As String = ""

  ''' <summary>
  ''' Starting flag values, used until a checkbox event or the report changes them.
  ''' </summary>
  Private m_ContainsPlatedThroughHoles As Boolean = True
  Private m_ContainsNonPlatedThroughHoles As Boolean = False
  Private m_ContainsPlatedInternalRouts As Boolean = False
  Private m_ContainsNonPlatedInternalRouts As Boolean = False

#End Region

#Region " Private Constructors "
  Public Sub New()
    InitializeComponent()
  End Sub
#End Region

#Region " Private Methods "

  ''' <summary>
  ''' Called once from LoadDFMControlFromFormReport; calling it again would add duplicate handlers,
  ''' so each change would be handled twice.
  ''' </summary>
  Private Sub AddEventHandlers()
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

  Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
    Dim rb As RadioButton = CType(sender, RadioButton)

    ' Changing the checked radio button raises this event for the button being unchecked as well,
    ' and those calls are ignored.
    If rb.Checked = False Then Exit Sub

    Select Case rb.Name
      ' When one of these named buttons becomes checked, every with-mask button is cleared in
      ' code; any other name changes nothing.
      Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
        opt2LayerWithMask.Checked = False
        opt4LayerWithMask.Checked = False
        opt6LayerWithMask.Checked = False
        opt8LayerWithMask.Checked = False
        opt10LayerWithMask.Checked = False

      Case Else
    End Select
  End Sub

  ''' <summary>
  ''' Copies the checkbox state into the matching m_Contains field, which the update branch of
  ''' UpdateFormReport later writes to the report.
  ''' </summary>
  Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
    Dim cb As CheckBox = CType(sender, CheckBox)

    Select Case cb.Name
      Case "chkPlatedThroughHoles"
        If cb.Checked = True Then
          m_ContainsPlatedThroughHoles = True
        Else
          m_ContainsPlatedThroughHoles = False
        End If

      Case "chkNonPlatedThroughHoles"
        If cb.Checked = True Then
          m_ContainsNonPlatedThroughHoles = True
        Else
          m_ContainsNonPlatedThroughHoles = False
        End If

      Case "chkPlatedInternalRouts"
        If cb.Checked = True Then
          m_ContainsPlatedInternalRouts = True
        Else
          m_ContainsPlatedInternalRouts = False
        End If

      Case "chkNonPlatedInternalRouts"
        If cb.Checked = True Then
          m_ContainsNonPlatedInternalRouts = True
        Else
          m_ContainsNonPlatedInternalRouts = False
        End If

      ' A checkbox whose name is not listed only raises an error box, and no field changes.
      Case Else
        MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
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

#End Region

#Region " Public Methods "

  Private Sub RBCM_Select_Specs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
  End Sub

  ''' <summary>
  ''' Restores the control from the report; every call re-reads the XML, but setup and the 2-layer
  ''' default happen only on the first call.
  ''' </summary>
  Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
    If blnMeLoadedAlready = False Then
      AddEventHandlers()
      PopulateControls()
      blnMeLoadedAlready = True
      ' Handlers are already attached here, so this raises optRB_CheckedChanged, which does
      ' nothing for this name; a saved SelectedSpec below overrides this default.
      opt2LayerWithMask.Checked = True
    End If

    Dim xmlDoc As New System.Xml.XmlDocument
    xmlDoc = GetXMLDocument(XMZFormName)
    Dim strSelectedSpec As String = ""

    ' GetXMLNode giving back the document element means the Select_Specs section is absent, and
    ' then nothing is restored or saved.
    Dim xmlParentNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")

    If Not xmlParentNode Is xmlDoc.DocumentElement Then
      If xmlParentNode.HasChildNodes = True Then
        ' Children are matched by name, so their order does not matter, and unknown element names
        ' are skipped silently.
        For Each xmlNode As XmlNode In xmlParentNode.ChildNodes
          Select Case xmlNode.Name
            Case "SelectedSpec"
              strSelectedSpec = xmlNode.InnerText
              ' Only the five with-mask spec names are known; any other text, including an empty
              ' one, shows the error box and leaves the radio buttons as they are.
              Select Case strSelectedSpec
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
                  MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
              End Select

            Case "ContainsPlatedThroughHoles"
              Select Case xmlNode.InnerText
                Case "True"
                  ' Setting Checked to the value it already has raises no CheckedChanged event, so
                  ' the field is set directly rather than left to the handler.
                  m_ContainsPlatedThroughHoles = True
                  chkPlatedThroughHoles.Checked = True
                Case "False"
                  m_ContainsPlatedThroughHoles = False
                  chkPlatedThroughHoles.Checked = False
                Case Else
                  MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
              End Select

            Case "ContainsNonPlatedThroughHoles"
              Select Case xmlNode.InnerText
                Case "True"
                  m_ContainsNonPlatedThroughHoles = True
                  chkNonPlatedThroughHoles.Checked = True
                Case "False"
                  m_ContainsNonPlatedThroughHoles = False
                  chkNonPlatedThroughHoles.Checked = False
                Case Else
                  MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
              End Select

            Case "ContainsPlatedInternalRouts"
              Select Case xmlNode.InnerText
                Case "True"
                  m_ContainsPlatedInternalRouts = True
                  chkPlatedInternalRouts.Checked = True
                Case "False"
                  m_ContainsPlatedInternalRouts = False
                  chkPlatedInternalRouts.Checked = False
                Case Else
                  MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
              End Select

            Case "ContainsNonPlatedInternalRouts"
              Select Case xmlNode.InnerText
                Case "True"
                  m_ContainsNonPlatedInternalRouts = True
                  chkNonPlatedInternalRouts.Checked = True
                Case "False"
                  m_ContainsNonPlatedInternalRouts = False
                  chkNonPlatedInternalRouts.Checked = False
                Case Else
                  MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
              End Select

          End Select
        Next
        ' The report is saved as the form name and the whole XML text joined by "|", and only when
        ' the section had children.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
      End If
    End If

    ' The step is marked OK and the Next button enabled whether or not the section was found.
    DFMStatus = "OK"
    SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
    SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
  End Sub

  ''' <summary>
  ''' Adjusts the layer buttons and rout checkboxes for RuleSetName: "Standard" shows the 10-layer
  ''' button and the rout boxes, "Advanced" also relabels and enables the 4 to 10 layer buttons, and
  ''' any other name only shows an error.
  ''' </summary>
  Private Sub PopulateControls()
    Select Case RuleSetName
      Case "Standard"
        opt10LayerWithMask.Visible = True
        chkNonPlatedInternalRouts.Visible = True
        chkPlatedInternalRouts.Visible = True

      Case "Advanced"
        opt4LayerWithMask.Text = "4 Layer"
        opt4LayerWithMask.Enabled = True
        opt6LayerWithMask.Text = "6 Layer"
        opt6LayerWithMask.Enabled = True
        opt8LayerWithMask.Text = "8 Layer"
        opt8LayerWithMask.Enabled = True
        opt10LayerWithMask.Text = "10 Layer"
        opt10LayerWithMask.Enabled = True

        chkNonPlatedInternalRouts.Visible = True
        chkPlatedInternalRouts.Visible = True

      Case Else
        MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Select
  End Sub

  ''' <summary>
  ''' No work is done when this step starts.
  ''' </summary>
  Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
  End Sub

  ''' <summary>
  ''' Returns the spec of the first checked RadioButton found in grpPCBWithMask, in the order of its
  ''' Controls collection, or "" when none is checked.
  ''' </summary>
  Private Function DetermineSelectedSpec() As String
    Dim blnSelectedSpecDetermined As Boolean = False
    m_SelectedSpec = ""

    Dim ctrl As Control = Nothing
    Dim rb As RadioButton = Nothing

    ' The flag is always False at this point, so the search always runs.
    If blnSelectedSpecDetermined = False Then
      'Search PCB with Mask
      For Each ctrl In grpPCBWithMask.Controls
        ' The test is on the exact type name, so a control of a class derived from RadioButton
        ' would be skipped.
        If ctrl.GetType.Name = "RadioButton" Then
          rb = CType(ctrl, RadioButton)
          If rb.Checked = True Then
            ' Drops the three-character prefix, for example "opt10LayerWithMask" becomes
            ' "10LayerWithMask".
            m_SelectedSpec = rb.Name.Substring(3)
            blnSelectedSpecDetermined = True
            Exit For
          End If
        End If
      Next
    End If

    Return m_SelectedSpec
  End Function

  ''' <summary>
  ''' Refreshes m_SelectedSpec first, because both the Select_Specs section and the layer count
  ''' below are built from it.
  ''' </summary>
  Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
    m_SelectedSpec = DetermineSelectedSpec()

    Dim xmlDoc As New System.Xml.XmlDocument
    xmlDoc = GetXMLDocument(XMZFormName)

    Dim xmlParentNode As XmlNode
    xmlParentNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")

    If xmlParentNode Is xmlDoc.DocumentElement Then
      ' The Select_Specs section is not present in the report, so nothing is written to it.
    ElseIf xmlParentNode.HasChildNodes = False Then
      ' The section exists but is empty, so the five children are created in a fixed order,
      ' starting with SelectedSpec.
      Dim xmlChild As XmlElement

      xmlChild = xmlDoc.CreateElement("SelectedSpec")
      xmlChild.InnerText = m_SelectedSpec
      xmlParentNode.AppendChild(xmlChild)

      xmlChild = xmlDoc.CreateElement("ContainsPlatedThroughHoles")
      ' This branch takes the flags from the checkboxes, and the update branch below takes them
      ' from the m_Contains fields.
      If chkPlatedThroughHoles.Checked = True Then xmlChild.InnerText = "True" Else xmlChild.InnerText = "False"
      xmlParentNode.AppendChild(xmlChild)

      xmlChild = xmlDoc.CreateElement("ContainsNonPlatedThroughHoles")
      If chkNonPlatedThroughHoles.Checked = True Then xmlChild.InnerText = "True" Else xmlChild.InnerText = "False"
      xmlParentNode.AppendChild(xmlChild)

      xmlChild = xmlDoc.CreateElement("ContainsPlatedInternalRouts")
      If chkPlatedInternalRouts.Checked = True Then xmlChild.InnerText = "True" Else xmlChild.InnerText = "False"
      xmlParentNode.AppendChild(xmlChild)

      xmlChild = xmlDoc.CreateElement("ContainsNonPlatedInternalRouts")
      If chkNonPlatedInternalRouts.Checked = True Then xmlChild.InnerText = "True" Else xmlChild.InnerText = "False"
      xmlParentNode.AppendChild(xmlChild)

    Else
      ' Only children that already exist are updated; a missing element is not added, and elements
      ' with other names are left as they are.
      For Each xmlNode As XmlNode In xmlParentNode.ChildNodes
        Select Case xmlNode.Name
          Case "SelectedSpec"
            xmlNode.InnerText = ""
            xmlNode.InnerText = m_SelectedSpec

          Case "ContainsPlatedThroughHoles"
            xmlNode.InnerText = ""
            xmlNode.InnerText = m_ContainsPlatedThroughHoles.ToString

          Case "ContainsNonPlatedThroughHoles"
            xmlNode.InnerText = ""
            xmlNode.InnerText = m_ContainsNonPlatedThroughHoles.ToString

          Case "ContainsPlatedInternalRouts"
            xmlNode.InnerText = ""
            xmlNode.InnerText = m_ContainsPlatedInternalRouts.ToString

          Case "ContainsNonPlatedInternalRouts"
            xmlNode.InnerText = ""
            xmlNode.InnerText = m_ContainsNonPlatedInternalRouts.ToString

        End Select
      Next
    End If

    ' The layer count is written only when General_PCB_Info exists and has children.
    Dim xmlGenerlPCBNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
    If Not xmlGenerlPCBNode Is xmlDoc.DocumentElement Then
      If xmlGenerlPCBNode.HasChildNodes = True Then
        For Each xmlNode As XmlNode In xmlGenerlPCBNode.ChildNodes
          Select Case xmlNode.Name
            Case "NumberOfBoardLayers"
              ' The count is the text before the first "L", for example "10LayerWithMask" has "L"
              ' at index 2 and gives "10".
              Dim intIndex As Integer = m_SelectedSpec.IndexOf("L"c)
              Dim strNumberOfBoardLayers As String = ""
              If intIndex <> -1 Then
                strNumberOfBoardLayers = m_SelectedSpec.Substring(0, intIndex)
                Try
                  ' If the conversion fails, the error is shown and intNumberOfBoardLayers keeps
                  ' its earlier value, which is then written below.
                  intNumberOfBoardLayers = CInt(strNumberOfBoardLayers)
                Catch ex As Exception
                  MessageBox.Show(ex.Message)
                End Try
              Else
                ' Reached when no "L" is found, including when no layer button was checked and
                ' m_SelectedSpec is empty.
                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbNewLine & vbNewLine & _
                                "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
              End If
              xmlNode.InnerText = ""
              xmlNode.InnerText = intNumberOfBoardLayers.ToString
              ' Only the first NumberOfBoardLayers element is updated.
              Exit For
          End Select
        Next
      End If
    End If

    ' Saved in the same "form name|XML" form as in LoadDFMControlFromFormReport, even when neither
    ' section was found.
    SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
  End Sub

#End Region

End Class
