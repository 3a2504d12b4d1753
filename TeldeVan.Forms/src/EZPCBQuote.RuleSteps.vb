' Drives the step-by-step DFM rule walk of the EZPCBQuote control and prepares the form data file
' that walk relies on. InitializeXMLFormFile builds an XML skeleton from the selected vendor, the
' rule set and the run-review names. It stamps the skeleton with times from
' GetXMLFormattedDateAndTime and passes the text to EncryptXMLString for a path in TempDirectory;
' each rule control later receives that path before it decides whether to skip itself.
' ShowNextRule and ShowPreviousRule turn the tree view's selected node into a position in
' cstrTreeViewRuleNames, find the target node and match it to a rule control by name. They then
' either select that node or mark it passed and recurse one step further. Both share
' intSelectedDFMRuleIndex and the tvDFM selection, so the selection must name an entry of
' cstrTreeViewRuleNames before either one is called.
Imports TeldeVan.DFMControls

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Hands the selected vendor's rule-set names to the welcome control that matches blnBetaMode.
    ''' The result is always "OK"; when no vendor is selected or its RuleSetCollection is empty,
    ''' nothing is touched.
    ''' </summary>
    Private Function PopulateDFMRuleSetComboBox() As String
        Dim strResult As String = "OK"
        If Not m_SelectedPCBVendor Is Nothing Then
            ' Count is an Integer used as a condition, so any nonzero count enters the block.
            If m_SelectedPCBVendor.RuleSetCollection.Count Then
                ' Names are collected in the collection's enumeration order, and that becomes the
                ' order handed to the welcome control.
                Dim cstrDFMRuleSetNames As ObjectModel.Collection(Of String) = New ObjectModel.Collection(Of String)()
                For Each DFMRuleSet As DFMRuleSet In m_SelectedPCBVendor.RuleSetCollection
                    cstrDFMRuleSetNames.Add(DFMRuleSet.RuleSetName)
                Next DFMRuleSet

                Select Case blnBetaMode ' Beta Welcome Screen uses these control rule names
                    Case False ' Released version of EZPCBQuote uses the DFMWelcomeControl
                        ' The name list is assigned between setting
                        ' DontRespondToComboBoxSelectedIndexChanged to True and setting it back to
                        ' False, so the list change happens while that flag is raised.
                        DFMWelcomeControl.DontRespondToComboBoxSelectedIndexChanged = True
                        DFMWelcomeControl.SelectedPCBVendorDFMRuleSetNames = cstrDFMRuleSetNames
                        DFMWelcomeControl.DontRespondToComboBoxSelectedIndexChanged = False
                    Case True ' Beta mode used when the blnBetaMode entry in INITSection is set to True
                        ' Same three-step assignment as the released branch, aimed at the beta
                        ' welcome control.
                        DFMWelcomeControl_Beta.DontRespondToComboBoxSelectedIndexChanged = True
                        DFMWelcomeControl_Beta.SelectedPCBVendorDFMRuleSetNames = cstrDFMRuleSetNames
                        DFMWelcomeControl_Beta.DontRespondToComboBoxSelectedIndexChanged = False
                End Select
            End If
        End If

        Return strResult
    End Function

    ''' <summary>
    ''' Builds the complete PCBData XML skeleton in memory and writes it out only at the end through
    ''' EncryptXMLString. SelectedPCBVendor and SelectedDFMRuleSet must be set beforehand, since
    ''' their Name, RuleSetName and DFMRules are read without checks.
    ''' </summary>
    Private Sub InitializeXMLFormFile()
        ' Both paths join TempDirectory and a fixed file name with a backslash; strXMZFormFileName
        ' is the path later given to each rule control as XMZFormName.
        strXMZFormFileName = TempDirectory & "\" & "EZPCBQuoteForms.xmz"
        strExcelQuoteParametersFileName = TempDirectory & "\" & "EZPCBQuoteExcelParameters.xmz"

        ' Set up an XML file writer to create the file XXXForms.xmz
        Dim xmlDoc As New Xml.XmlDocument
        ' The declaration is appended before the root element so it is serialized first, with
        ' encoding UTF-8 and standalone="yes".
        Dim xmlDecl As Xml.XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        xmlDoc.AppendChild(xmlDecl)
        Dim pcbRoot As Xml.XmlElement = xmlDoc.CreateElement("PCBData")
        Dim fileOpenedElem As Xml.XmlElement = xmlDoc.CreateElement("FileOpened")
        ' FileOpened and FileClosed are both taken while the document is being built, so they
        ' differ only by how long this method runs.
        Dim strTime As String = GetXMLFormattedDateAndTime(Date.Now)
        fileOpenedElem.InnerText = strTime
        pcbRoot.AppendChild(fileOpenedElem)

        ' Add Viewmaster and TeldeVan DLL version numbers to the PCB Data document; needed for processing earlier versions of pvs files
        Dim strVersion As String
        Dim VersionInfo As Xml.XmlElement = xmlDoc.CreateElement("VersionInfo")
        ' ProductVersion is the version of the running application, stored next to the two DLL
        ' versions so the file records what produced it.
        strVersion = System.Windows.Forms.Application.ProductVersion
        Dim ViewMasterVersion As Xml.XmlElement = xmlDoc.CreateElement("ViewMasterEZ_VersionNumber")
        ViewMasterVersion.InnerText = strVersion
        VersionInfo.AppendChild(ViewMasterVersion)
        Dim strPath As String = System.Windows.Forms.Application.StartupPath

        'Get the version number of the TeldeVan.DFMControls.dll assembly 
        Dim DFMControlAssyName As Reflection.AssemblyName = Reflection.AssemblyName.GetAssemblyName(strPath & "\Teldevan.DFMControls.dll")
        ' GetAssemblyName reads the version from the DLL file beside the executable. A missing
        ' file raises FileNotFoundException, which this method does not catch.
        strVersion = DFMControlAssyName.Version.ToString
        Dim TeldeVanDFM_VersNumber As Xml.XmlElement = xmlDoc.CreateElement("TeldeVan.DFMControls.dll_VersionNumber")
        TeldeVanDFM_VersNumber.InnerText = strVersion
        VersionInfo.AppendChild(TeldeVanDFM_VersNumber)

        'Get the version number of the TeldeVan.Forms.dll assembly 
        Dim TeldeVanForms_AssyName As Reflection.AssemblyName = Reflection.AssemblyName.GetAssemblyName(strPath & "\TeldeVan.Forms.dll")
        strVersion = TeldeVanForms_AssyName.Version.ToString
        Dim TeldeVanForms_VersNumber As Xml.XmlElement = xmlDoc.CreateElement("TeldeVan.Forms.dll_VersionNumber")
        TeldeVanForms_VersNumber.InnerText = strVersion
        VersionInfo.AppendChild(TeldeVanForms_VersNumber)

        pcbRoot.AppendChild(VersionInfo)

        Dim PCBVendorDetails As Xml.XmlElement = xmlDoc.CreateElement("PCB_Vendor_Details")
        Dim SelectedPCBVendor As Xml.XmlElement = xmlDoc.CreateElement("SelectedPCBVendor")
        SelectedPCBVendor.InnerText = Me.SelectedPCBVendor.Name
        PCBVendorDetails.AppendChild(SelectedPCBVendor)

        Dim SelectedDFMRuleSet As Xml.XmlElement = xmlDoc.CreateElement("SelectedDFMRuleSet")
        SelectedDFMRuleSet.InnerText = Me.SelectedDFMRuleSet.RuleSetName
        PCBVendorDetails.AppendChild(SelectedDFMRuleSet)

        pcbRoot.AppendChild(PCBVendorDetails)

        Dim DFMRuleSetData As Xml.XmlElement = xmlDoc.CreateElement("DFMRules")

        Dim DFMRule As DFMRule
        Dim RuleAbrev As String

        For Each DFMRule In Me.SelectedDFMRuleSet.DFMRules ' This line fails when EZClearCaseView is run and the DFMRuleSet from the first EZPCBQuote XMZ form cannot be found in the XML file.
            ' Rules with empty Rule text are left out because an empty string is not a valid XML
            ' element name. Spaces become underscores for the same reason, and other characters
            ' not allowed in XML names would make CreateElement throw. For example, "Min Drill
            ' Size" becomes an empty Min_Drill_Size element.
            If DFMRule.Rule <> "" Then
                RuleAbrev = DFMRule.Rule.Replace(" "c, "_"c)  ' Replace all spaces (" "c) with underscores ("_"c) in the DFMRule.Rule string
                DFMRuleSetData.AppendChild(xmlDoc.CreateElement(RuleAbrev))
            End If
        Next DFMRule

        pcbRoot.AppendChild(DFMRuleSetData)

        Dim DFMFormData As Xml.XmlElement = xmlDoc.CreateElement("DFMForms")

        Dim DFMForm As Xml.XmlElement
        Dim FormAbrev As String

        ' Builds a second, parallel list of the same rule elements under DFMForms: one empty
        ' element per non-empty rule, in the same order as under DFMRules.
        For Each DFMRule In Me.SelectedDFMRuleSet.DFMRules
            If DFMRule.Rule <> "" Then
                FormAbrev = DFMRule.Rule.Replace(" "c, "_"c)  ' Replace all spaces (" "c) with underscores ("_"c) in the DFMRule.Rule string
                DFMForm = xmlDoc.CreateElement(FormAbrev)
                DFMFormData.AppendChild(DFMForm)
            End If
        Next DFMRule

        pcbRoot.AppendChild(DFMFormData)

        Dim AnalyzeMyDesign As Xml.XmlElement = xmlDoc.CreateElement("AnalyzeMyDesign")
        ' Some RunDFMReview rules do not have any child nodes in the declaration (XMZ) Form File. These nodes must
        ' be added here prior to running the DFM Review rules. These nodes are never found during step #1 (ShowNextRule)
        ' because these nodes exist on the welcome/DFMWelcome page and are never skipped in (InitializeXMLFormFile).
        ' This process is handled in the beginning of ShowNextRule by finding a tree node that is to be added.
        ' Consequently, these nodes must be added to ShowPreviousRule processing. Without these nodes being found in the
        ' declaration section, the RunDFMReview process will loop if the user clicks the "Previous" button.
        Me.cstrRunDFMReviewNames.Add("Format Rout Data")
        ' Each run-review name, including the temporarily added "Format Rout Data", becomes a
        ' DFM_Rule element holding a single Name child.
        For Each strGenRuleName As String In Me.cstrRunDFMReviewNames
            Dim GenRuleName As Xml.XmlElement = xmlDoc.CreateElement("DFM_Rule")

            Dim Name As Xml.XmlElement = xmlDoc.CreateElement("Name")
            Name.InnerText = strGenRuleName
            GenRuleName.AppendChild(Name)

            AnalyzeMyDesign.AppendChild(GenRuleName)
        Next strGenRuleName
        ' Remove takes one matching entry back out after the loop, so the name added above is
        ' present only while these elements are built.
        Me.cstrRunDFMReviewNames.Remove("Format Rout Data")

        ' DFMResults is appended after the DFM_Rule entries, so it is the last child of
        ' AnalyzeMyDesign.
        Dim DFMResults As Xml.XmlElement = xmlDoc.CreateElement("DFMResults")
        AnalyzeMyDesign.AppendChild(DFMResults)
        pcbRoot.AppendChild(AnalyzeMyDesign)

        ' MyBoardParameters and most MainForm children are written empty here as placeholders; the
        ' inline notes below say which ones get attributes elsewhere.
        Dim MyBoardParameters As Xml.XmlElement = xmlDoc.CreateElement("MyBoardParameters")
        pcbRoot.AppendChild(MyBoardParameters)

        Dim MainForm As Xml.XmlElement = xmlDoc.CreateElement("MainForm")

        Dim PCBVendorName As Xml.XmlElement = xmlDoc.CreateElement("PCBVendorName")
        ' The vendor and rule-set names are written a second time here, taken from the m_ fields
        ' rather than from the objects used under PCB_Vendor_Details.
        PCBVendorName.InnerText = Me.m_SelectedPCBVendorName
        MainForm.AppendChild(PCBVendorName)

        Dim SelectedDFMRuleSetName As Xml.XmlElement = xmlDoc.CreateElement("SelectedDFMRuleSetName")
        SelectedDFMRuleSetName.InnerText = Me.m_SelectedDFMRuleSetName
        MainForm.AppendChild(SelectedDFMRuleSetName)

        Dim QuoteType As Xml.XmlElement = xmlDoc.CreateElement("QuoteType")
        MainForm.AppendChild(QuoteType)

        Dim DFMErrors As Xml.XmlElement = xmlDoc.CreateElement("DFMErrors")
        MainForm.AppendChild(DFMErrors)

        Dim QuoteFlow As Xml.XmlElement = xmlDoc.CreateElement("QuoteFlow")
        MainForm.AppendChild(QuoteFlow) ' Attributes are added in EZPCBQuote.SelectedPCBVendor

        Dim menubars As Xml.XmlElement = xmlDoc.CreateElement("msMain")
        MainForm.AppendChild(menubars)

        Dim MainToolbar As Xml.XmlElement = xmlDoc.CreateElement("tsButtons")
        MainForm.AppendChild(MainToolbar)

        Dim lblStep As Xml.XmlElement = xmlDoc.CreateElement("lblStep")
        MainForm.AppendChild(lblStep)

        Dim lblStatus As Xml.XmlElement = xmlDoc.CreateElement("lblStatus")
        MainForm.AppendChild(lblStatus)

        Dim DFMTreeView As Xml.XmlElement = xmlDoc.CreateElement("DFMTreeView")
        MainForm.AppendChild(DFMTreeView) ' Attributes are added in EZPCBQuote.SetTreeViewFolderImage

        pcbRoot.AppendChild(MainForm)

        Dim fileClosedElem As Xml.XmlElement = xmlDoc.CreateElement("FileClosed")
        strTime = GetXMLFormattedDateAndTime(Date.Now)
        fileClosedElem.InnerText = strTime
        pcbRoot.AppendChild(fileClosedElem)
        ' The root is attached only after all its children are built. The whole document text,
        ' declaration included, is then passed on through InnerXml for encryption and writing.
        xmlDoc.AppendChild(pcbRoot)

        EncryptXMLString(xmlDoc.InnerXml, strXMZFormFileName)

    End Sub

    ''' <summary>
    ''' Builds an ISO-8601-style local timestamp with no time-zone offset, padding month, day, hour,
    ''' minute and second to two digits and milliseconds to three. For month 3, day 4, 2:05:07 and 9
    ''' ms the text after the year reads "-03-04T02:05:07.009"; the year is used just as ToString
    ''' gives it.
    ''' </summary>
    Private Function GetXMLFormattedDateAndTime(ByVal dt As Date) As String
        Dim strYear As String = dt.Year.ToString
        Dim strMon As String = dt.Month.ToString
        Dim strDay As String = dt.Day.ToString
        Dim strHour As String = dt.Hour.ToString
        Dim strMin As String = dt.Minute.ToString
        Dim strSec As String = dt.Second.ToString
        Dim strMilli As String = dt.Millisecond.ToString

        ' Set up month, day, hour, minute, or second so that they are always two-digit values in the string
        If strMon.Length < 2 Then strMon = "0" & strMon
        If strDay.Length < 2 Then strDay = "0" & strDay
        If strHour.Length < 2 Then strHour = "0" & strHour
        If strMin.Length < 2 Then strMin = "0" & strMin
        If strSec.Length < 2 Then strSec = "0" & strSec
        ' PadLeft fills to three characters, so 9 becomes "009" and 45 becomes "045"; three-digit
        ' values pass unchanged.
        If strMilli.Length < 3 Then strMilli = strMilli.PadLeft(3, "0"c)

        Dim strXMLDate As String = ""
        strXMLDate = strYear & "-" & strMon & "-" & strDay & "T" & strHour & ":" & strMin & ":" & strSec & "." & strMilli
        ' The string is parsed back with XmlConvert only as a check, and the parsed value is
        ' discarded. A parse failure shows a message box, but the same string is still returned.
        Try
            Dim Convertdt As Date = Xml.XmlConvert.ToDateTime(strXMLDate, Xml.XmlDateTimeSerializationMode.Local)
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error Occurred in EZPCBQuote.GetXMLFormattedDateAndTime")
        End Try
        Return strXMLDate
    End Function

    ''' <summary>
    ''' Builds an XmlSchema in memory that declares a string FileOpened element and a VersionInfo
    ''' element. VersionInfo's sequence holds three version-number strings, each required exactly
    ''' once, named like the ones InitializeXMLFormFile writes.
    ''' </summary>
    Private Sub CreateXSDFile_PCB(ByVal strXSDFileName As String)
        Dim SchemaSet As Xml.Schema.XmlSchema = New Xml.Schema.XmlSchema

        Dim fileOpenedElem As Xml.Schema.XmlSchemaElement = New Xml.Schema.XmlSchemaElement
        fileOpenedElem.Name = "FileOpened"
        fileOpenedElem.SchemaTypeName = New Xml.XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema")
        SchemaSet.Items.Add(fileOpenedElem)

        Dim VersionInfo As Xml.Schema.XmlSchemaElement = New Xml.Schema.XmlSchemaElement
        VersionInfo.Name = "VersionInfo"
        Dim FileVersionInfoComplexType As Xml.Schema.XmlSchemaComplexType = New Xml.Schema.XmlSchemaComplexType()
        Dim FileVersionInfoSequence As Xml.Schema.XmlSchemaSequence = New Xml.Schema.XmlSchemaSequence()

        Dim ViewMasterVersionData As Xml.Schema.XmlSchemaElement = New Xml.Schema.XmlSchemaElement
        ViewMasterVersionData.Name = "ViewMasterEZ_VersionNumber"
        ViewMasterVersionData.MinOccurs = 1
        ViewMasterVersionData.MaxOccurs = 1
        ViewMasterVersionData.SchemaTypeName = New Xml.XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema")


        Dim DFMControlsVersionData As Xml.Schema.XmlSchemaElement = New Xml.Schema.XmlSchemaElement
        DFMControlsVersionData.Name = "TeldeVan.DFMControls.dll_VersionNumber"
        DFMControlsVersionData.MinOccurs = 1
        DFMControlsVersionData.MaxOccurs = 1
        DFMControlsVersionData.SchemaTypeName = New Xml.XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema")

        Dim FormsVersionData As Xml.Schema.XmlSchemaElement = New Xml.Schema.XmlSchemaElement
        FormsVersionData.Name = "TeldeVan.Forms.dll_VersionNumber"
        FormsVersionData.MinOccurs = 1
        FormsVersionData.MaxOccurs = 1
        FormsVersionData.SchemaTypeName = New Xml.XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema")

        ' The sequence order is application version, then DFMControls DLL, then Forms DLL, the
        ' same order InitializeXMLFormFile appends them under VersionInfo.
        FileVersionInfoSequence.Items.Add(ViewMasterVersionData)
        FileVersionInfoSequence.Items.Add(DFMControlsVersionData)
        FileVersionInfoSequence.Items.Add(FormsVersionData)

        FileVersionInfoComplexType.Particle = FileVersionInfoSequence
        VersionInfo.SchemaType = FileVersionInfoComplexType
        SchemaSet.Items.Add(VersionInfo)

    End Sub

    ''' <summary>
    ''' Repaints only the second-level nodes of tvDFM: the selected child gets the system highlight
    ''' colors and every other child gets normal window colors. Top-level nodes and anything below
    ''' their direct children keep their colors.
    ''' </summary>
    Private Sub SetNodeColors()
        Dim treeNodeEnumerator As IEnumerator
        Dim treeAssyNodeEnumerator As IEnumerator
        Dim tnTopNode As TreeNode
        Dim tnAsy As TreeNode
        treeNodeEnumerator = tvDFM.Nodes.GetEnumerator
        While treeNodeEnumerator.MoveNext
            tnTopNode = DirectCast(treeNodeEnumerator.Current, TreeNode)
            treeAssyNodeEnumerator = tnTopNode.Nodes.GetEnumerator
            While treeAssyNodeEnumerator.MoveNext
                tnAsy = DirectCast(treeAssyNodeEnumerator.Current, TreeNode)
                ' This is a reference comparison, so only the exact selected node object is
                ' highlighted, even if another node shares its name.
                If tnAsy Is Me.tvDFM.SelectedNode Then
                    tnAsy.BackColor = SystemColors.Highlight
                    tnAsy.ForeColor = SystemColors.HighlightText
                Else
                    tnAsy.BackColor = SystemColors.Window
                    tnAsy.ForeColor = SystemColors.WindowText
                End If
            End While
        End While
    End Sub

    Private Sub ProcessDFMRule(ByVal Rule As DFMRule)

    End Sub

    ''' <summary>
    ''' Moves the DFM checklist forward by intNextRuleCount entries of cstrTreeViewRuleNames,
    ''' counted from the selected tree node. If the target rule's control reports it should be
    ''' skipped, the node is marked passed and the method calls itself with a count one larger, so
    ''' consecutive skippable rules are passed in a single call.
    ''' </summary>
    Private Sub ShowNextRule(ByVal intNextRuleCount As Integer)
        Dim tnfSelectedNode As TreeNode = Nothing
        Dim strNodeName As String = ""
        Dim tnParent As TreeNode = Nothing

        If Me.blnRunningDFMReview = True Then
            ' Set intSelectedDFMRuleIndex to the index of the node name "Run DFM Review" 
            ' because RunDFMReview child tree nodes act as parents at the 
            ' tvDFM.SelectedNode.Name level
            Dim TreeNodes() As TreeNode
            ' Find searches every level and exactly one match is required; otherwise a message is
            ' shown and the current selection stays as the starting point.
            TreeNodes = Me.tvDFM.Nodes.Find("Run DFM Review", True)
            If TreeNodes.GetUpperBound(0) <> 0 Then
                MessageBox.Show("Could not run DFM Review.  Please contact TeldeVan Technical Support.", "Run DFM Review Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Me.tvDFM.SelectedNode = TreeNodes(0)
            End If

        End If

        tnfSelectedNode = Nothing
        strNodeName = ""
        tnParent = Nothing
        ' Resetting to -1 first means a Nothing selection is reported below instead of reusing an
        ' index left by an earlier call.
        Me.intSelectedDFMRuleIndex = -1

        'fixes scenario which causes intSelectedDFMRuleIndex to return -1
        If Not Me.tvDFM.SelectedNode Is Nothing Then
            Me.intSelectedDFMRuleIndex = Me.cstrTreeViewRuleNames.IndexOf(Me.tvDFM.SelectedNode.Name)
        End If

        If Me.intSelectedDFMRuleIndex = -1 Then
            MessageBox.Show("No previous tree node selected in tvDFM occurred in ""ShowNextRule"".", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The target must lie before the final list entry. With 10 names, index 3 and count 1, the
        ' target is index 4. With index 8 and count 1, 9 is not less than 9, so the Else branch
        ' selects the last child of the last top-level node instead of looking up a name.
        If Me.intSelectedDFMRuleIndex + intNextRuleCount < Me.cstrTreeViewRuleNames.Count - 1 Then ' All rules entered have NOT been processed
            strNodeName = Me.cstrTreeViewRuleNames(Me.intSelectedDFMRuleIndex + intNextRuleCount)
            Dim tNodes() As TreeNode = Nothing

            Try
                ' Passing True searches child nodes too, so one name can match both a top-level
                ' node and a child.
                tNodes = Me.tvDFM.Nodes.Find(strNodeName, True)

                ' GetUpperBound(0) is -1 for an empty array, so this branch means no node carries
                ' the name.
                If Not tNodes.GetUpperBound(0) > -1 Then
                    MessageBox.Show("Tree node " & strNodeName & " was not found in tvDFM.  Error occurred in ""ShowNextRule"".", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                ElseIf tNodes.GetUpperBound(0) = 0 Then
                    ' A single match must be a child node, meaning it has a Parent; a top-level
                    ' match is reported and the walk stops.
                    If Not tNodes(0).Parent Is Nothing Then
                        tnParent = tNodes(0)
                    Else
                        MessageBox.Show(strNodeName & " is a parent node.", "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                ElseIf tNodes.GetUpperBound(0) = 1 Then
                    ' Two nodes with the same name were found.
                    Dim blnFirstIsAParent As Boolean = False
                    Dim tNodeChild As TreeNode = Nothing
                    ' blnFirstIsAParent becomes True when tNodes(0) has a Parent. The branches
                    ' below keep whichever of the two matches has a Parent, and report an error if
                    ' both or neither do, so the node kept is always a child.
                    If Not tNodes(0).Parent Is Nothing Then
                        blnFirstIsAParent = True
                    End If
                    If Not tNodes(1).Parent Is Nothing Then
                        If blnFirstIsAParent = True Then
                            MessageBox.Show("Two child nodes with the same name were found:" & ControlChars.CrLf & ControlChars.CrLf & "   " & strNodeName & ControlChars.CrLf & ControlChars.CrLf & "Please contact TeldeVan Technical Support.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        Else
                            tnParent = tNodes(1)
                        End If
                    Else
                        If blnFirstIsAParent Then
                            tnParent = tNodes(0)
                        Else
                            MessageBox.Show("Two parent nodes with the same name were found:" & ControlChars.CrLf & ControlChars.CrLf & "   " & strNodeName & ControlChars.CrLf & ControlChars.CrLf & "Please contact TeldeVan Technical Support.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                Else
                    ' Three or more matching nodes end the walk with this message.
                    MessageBox.Show("An unexpected error occurred in EZPCBQuote; ShowNextRule.  Expected to find at most one parent and one child node corresponding to:   " & Me.cstrTreeViewRuleNames(Me.intSelectedDFMRuleIndex) & ".", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' From here on, the chosen child node's name is what gets matched against the rule
            ' controls.
            strNodeName = tnParent.Name

            Dim objRuleControl As DFMUserControl = Nothing

            Dim strControlName As String = ""

            For Each objRuleControl In Me.DFMRuleControls
                ' Control names map to tree node names by dropping the prefix up to and including
                ' the first "_" and then turning underscores into spaces, so a control named
                ' "CMST_My_Rule" matches the node "My Rule".
                strControlName = objRuleControl.Name.Substring(objRuleControl.Name.IndexOf("_"c) + 1).Replace("_", " ")
                If strControlName = strNodeName Then

                    ' Set the TempDirectory and XMZFormName for EZPCBQuote sub forms before calling TestControlStatus

                    objRuleControl.TempDirectory = Me.TempDirectory
                    objRuleControl.XMZFormName = Me.strXMZFormFileName

                    'Determine whether control should or should not be skipped
                    AddHandler objRuleControl.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
                    ' The handler attached just above is in place before ControlShouldBeSkipped is
                    ' read. Any SetEZPCBQuoteProperty_Event the control raises while deciding
                    ' therefore reaches SetEZPCBQuoteProperty_EventRaised.
                    If objRuleControl.ControlShouldBeSkipped = True Then ' Skip the current control ( rule )

                        ' A skipped rule is shown as passed. Its node gets the Check_OK image, and
                        ' the error and warning labels and ignore-errors buttons are reset as if
                        ' the review found nothing.
                        lblDFMTitle.Text = strControlName
                        tnParent.ImageIndex = DFM_Item.Check_OK
                        tnParent.SelectedImageIndex = DFM_Item.Check_OK

                        NextButtonStatus = "Enabled"
                        SetTreeViewFolderImage() ' tnParent.ImageIndex = 1 or 2 depending on previous status of the tree node Forms present or not

                        ' Clear errors from the skipped DFM rule review
                        lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                        lblErrors.Text = "0 Errors"

                        tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
                        btnIgnoreErrors.Enabled = False

                        lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                        lblWarnings.Text = "0 Warnings"

                        ' The selection has not changed, so the recursive call counts from the
                        ' same node and count+1 targets the next entry. That call makes its own
                        ' selection; on return, tnfSelectedNode here is still Nothing, so this
                        ' call selects nothing.
                        ShowNextRule(intNextRuleCount + 1)


                    Else
                        tnfSelectedNode = tnParent
                        ' The help topic uses the control's full name, prefix included, so
                        ' "CMST_My_Rule" gives "CMST_My_Rule.htm".
                        strHelpTopic = objRuleControl.Name & ".htm"

                    End If
                    ' Only the first control whose mapped name matches is used.
                    Exit For
                End If
            Next objRuleControl
            RemoveHandler objRuleControl.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
        Else
            ' Past the range, the walk ends on the last child of the last top-level node.
            Dim t1 As TreeNode = Me.tvDFM.Nodes(Me.tvDFM.Nodes.Count - 1)
            Dim tLast As TreeNode = t1.LastNode
            tnfSelectedNode = tLast  ' This ends the DFMCheckList history (pattern of labels)

        End If

        Me.Focus()

        If Not tnfSelectedNode Is Nothing Then
            ' Set only when a rule control was chosen or the end was reached; after a skip, the
            ' recursive call has already made the selection.
            Me.tvDFM.SelectedNode = tnfSelectedNode
        End If


        ' Advance is cleared before the recursive call, so that call advances again only if
        ' Advance is set to "True" anew.
        If Me.Advance = "True" Then   '  Advance is set to "True"/"False" by ShowNextError 
            Me.Advance = "False"
            ShowNextRule(1)
        End If


    End Sub

    ''' <summary>
    ''' Mirrors ShowNextRule but moves backward by intNextRuleCount entries, marking skippable rules
    ''' passed and recursing with a larger count. Unlike ShowNextRule, it does not re-anchor on "Run
    ''' DFM Review", it selects the found node directly and it does not check Advance.
    ''' </summary>
    Private Sub ShowPreviousRule(ByVal intNextRuleCount As Integer)
        Dim strNodeName As String = ""
        Dim tnParent As TreeNode = Nothing

        Me.intSelectedDFMRuleIndex = -1

        'Fixes scenario where tvDFM.SelectedNode can have a value of nothing
        If Not Me.tvDFM.SelectedNode Is Nothing Then
            Me.intSelectedDFMRuleIndex = Me.cstrTreeViewRuleNames.IndexOf(Me.tvDFM.SelectedNode.Name)
        End If

        If Me.intSelectedDFMRuleIndex = -1 Then
            MessageBox.Show("No previous tree node selected in tvDFM occurred in ""ShowNextRule"".", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The target must come after the first entry. With index 3 and count 1 the target is index
        ' 2. With index 1 and count 1, 0 is not greater than 0, so the Else branch selects the
        ' first child of the first top-level node.
        If Me.intSelectedDFMRuleIndex - intNextRuleCount > 0 Then  ' From the 2nd rule to the 2nd to the last rule
            strNodeName = Me.cstrTreeViewRuleNames(Me.intSelectedDFMRuleIndex - intNextRuleCount)
            Dim tNodes() As TreeNode = Nothing
            Try
                ' Lookup and duplicate handling match ShowNextRule: a single child match is kept,
                ' or whichever of two matches has a Parent.
                tNodes = Me.tvDFM.Nodes.Find(strNodeName, True)
                If Not tNodes.GetUpperBound(0) > -1 Then
                    MessageBox.Show("Tree node " & strNodeName & " was not found in tvDFM.  Error occurred in ""ShowNextRule"".", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                ElseIf tNodes.GetUpperBound(0) = 0 Then
                    If Not tNodes(0).Parent Is Nothing Then
                        tnParent = tNodes(0)
                    Else
                        MessageBox.Show(strNodeName & " is a parent node.", "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                ElseIf tNodes.GetUpperBound(0) = 1 Then
                    ' Two nodes with the same name were found.
                    Dim blnFirstIsAParent As Boolean = False
                    Dim tNodeChild As TreeNode = Nothing
                    If Not tNodes(0).Parent Is Nothing Then
                        blnFirstIsAParent = True
                    End If
                    If Not tNodes(1).Parent Is Nothing Then
                        If blnFirstIsAParent = True Then
                            MessageBox.Show("Two child nodes with the same name were found:" & ControlChars.CrLf & ControlChars.CrLf & "   " & strNodeName & ControlChars.CrLf & ControlChars.CrLf & "Please contact TeldeVan Technical Support.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        Else
                            tnParent = tNodes(1)
                        End If
                    Else
                        If blnFirstIsAParent Then
                            tnParent = tNodes(0)
                        Else
                            MessageBox.Show("Two parent nodes with the same name were found:" & ControlChars.CrLf & ControlChars.CrLf & "   " & strNodeName & ControlChars.CrLf & ControlChars.CrLf & "Please contact TeldeVan Technical Support.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                Else
                    MessageBox.Show("An unexpected error occurred in EZPCBQuote; ShowNextRule.  Expected to find at most one parent and one child node corresponding to:   " & Me.cstrTreeViewRuleNames(Me.intSelectedDFMRuleIndex) & ".", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            strNodeName = tnParent.Name

            Dim objRuleControl As DFMUserControl = Nothing

            Dim strControlName As String = ""

            For Each objRuleControl In Me.DFMRuleControls
                ' Uses the same prefix-dropping, underscore-to-space name mapping as ShowNextRule.
                strControlName = objRuleControl.Name.Substring(objRuleControl.Name.IndexOf("_"c) + 1).Replace("_", " ")
                If strControlName = strNodeName Then

                    ' Set the TempDirectory and XMZFormName for EZPCBQuote sub forms before calling TestControlStatus

                    objRuleControl.TempDirectory = Me.TempDirectory
                    objRuleControl.XMZFormName = Me.strXMZFormFileName

                    'Determine whether control should or should not be skipped
                    AddHandler objRuleControl.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
                    If objRuleControl.ControlShouldBeSkipped = True Then

                        ' Same passed-rule display as in ShowNextRule; the Refresh below repaints
                        ' the control before the recursive step looks further back.
                        lblDFMTitle.Text = strControlName
                        tnParent.ImageIndex = DFM_Item.Check_OK
                        tnParent.SelectedImageIndex = DFM_Item.Check_OK

                        NextButtonStatus = "Enabled"
                        SetTreeViewFolderImage() ' tnParent.ImageIndex = 1 or 2 depending on previous status of the tree node Forms present or not

                        ' Clear errors from the skipped DFM rule review
                        lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                        lblErrors.Text = "0 Errors"

                        tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
                        btnIgnoreErrors.Enabled = False

                        lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                        lblWarnings.Text = "0 Warnings"

                        Me.Refresh()

                        ' The selection is unchanged, so count+1 targets the entry one further
                        ' back from the same starting node.
                        ShowPreviousRule(intNextRuleCount + 1)

                    Else

                        ' The target node is selected right here, rather than after Focus as in
                        ' ShowNextRule.
                        tvDFM.SelectedNode = tnParent


                    End If

                    Exit For
                End If

            Next objRuleControl
            RemoveHandler objRuleControl.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
        Else
            ' At or before the start, the walk returns to the first child of the first top-level
            ' node.
            Dim tnRoot As TreeNode = Me.tvDFM.Nodes(0)
            Dim tnFirst As TreeNode = tnRoot.FirstNode
            Me.tvDFM.SelectedNode = tnFirst
        End If

        Me.Focus()

    End Sub

End Class
