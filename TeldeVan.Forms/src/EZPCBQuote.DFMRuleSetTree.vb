Imports System.Collections.ObjectModel
Imports System.IO
Imports TeldeVan.DFMControls

Partial Public Class EZPCBQuote
    Inherits UserControl

    ' Holds the path/filename of the Saved Settings file

    ' Holds the list of rule names selected (checked) by the user in the Setup Options form
    ' Holds the list of rule names added to the DFM tree view

    ' Used as a flag and also holds the parameters for stopping the DFM review all together
    ' Used as a flag and also holds the number of DFM errors to accumulate before stopping the DFM review all together

    ' The following event provides a way to command the DFM Controls to invoke the DFM Rule DLLs

    ' The following variables are passed back to EZCAD via events to break the connection between the EZCAD data and the EZPCBQuote tool

    ' These values are only set when WF_DFMResults_EventRaised occurs and are later used by DFM_ShowNextError and DFM_Results to determine what to do with the DFM results data

    ''' <summary>
    ''' This builds a DFMRuleSet from an encrypted XMZ file and refills cstrRunDFMReviewNames with
    ''' the rules marked "Yes". DFMParameters is ignored and any unknown top-level element shows a
    ''' message.
    ''' </summary>
    Private Function GetDFMRuleSet(ByVal strXMZFileName As String) As DFMRuleSet
        Dim xmlNode As Xml.XmlNode

        ' Empty cstrRunDFMRevieNames
        If Me.cstrRunDFMReviewNames.Count Then
            ' Each load replaces the selected-rule list instead of appending to it.
            Me.cstrRunDFMReviewNames.Clear()
        End If

        ' Testing to see if I can create an object for each rule and then store the object in a collection
        Dim colDFMRules As New DFMRuleSet
        Dim strXMLData As String = ""

        ' With an empty file name nothing is decrypted and strXMLData stays "".
        If strXMZFileName.Length Then
            strXMLData = DecryptXMZFile(strXMZFileName)
        End If

        Dim xmlDocument As New Xml.XmlDocument

        ' Collect up all the rules in the XMZ file in case the user decides to analyze all the rules at once
        ' Load the XML document
        Try
            ' A parse failure is reported, and the document then has no DFMRuleSet root, so the
            ' rules are not read.
            xmlDocument.LoadXml(strXMLData)
        Catch ex As Xml.XmlException
            MessageBox.Show(ex.Message)
        End Try


        ' When nothing was decrypted, an empty DFMRuleSet is returned.
        If strXMLData <> "" AndAlso xmlDocument.Item("DFMRuleSet") IsNot Nothing Then


            ' Get the current rules names in the DFMRuleSet
            For Each xmlNode In xmlDocument.Item("DFMRuleSet")
                ' Declare a variable and set it to the Node Name for clarity purposes
                Dim strNodeName As String = xmlNode.Name

                Select Case strNodeName
                    Case "DFMHeader"
                        For Each ChildNode As Xml.XmlNode In xmlNode.ChildNodes
                            Dim strChildNodeName As String = ChildNode.Name
                            Select Case strChildNodeName
                                Case "DFMRuleSetVersion"
                                    colDFMRules.RuleSetVersion = ChildNode.InnerText
                                Case "DFMRuleSetCultureName"
                                    colDFMRules.DFMRuleSetCultureName = ChildNode.InnerText
                                Case "GeographicRegions"
                                    ' This code results in collecting both the factory and retail sales regions
                                    ' Node: <GeographicRegions>
                                    ' Child Node: <FactoryLocations>  OR  <SalesRegions>
                                    If ChildNode.HasChildNodes Then
                                        For Each FacSalNode As Xml.XmlNode In ChildNode.ChildNodes 'get <FactoryLocations or SalesRegions>
                                            Select Case FacSalNode.Name 'Select <FactoryLocations or SalesRegions>
                                                Case "FactoryLocations"
                                                    ' The region text is rebuilt from this prefix. For
                                                    ' example, two factories F1 and F2, where F1 has
                                                    ' regions R1 and R2, give "Factory Locations | F1,
                                                    ' R1, R2 | F2".
                                                    colDFMRules.GeographicRegion = "Factory Locations"
                                                    If FacSalNode.HasChildNodes Then ' if there are  children nodes then get them
                                                        For Each ChildFacSalNode As Xml.XmlNode In FacSalNode.ChildNodes 'Get the next level of children to find out if there is a factory or state
                                                            If ChildFacSalNode.HasChildNodes Then 'if there are children
                                                                For Each valueNode As Xml.XmlNode In ChildFacSalNode.ChildNodes
                                                                    Select Case valueNode.Name
                                                                        Case "Name"
                                                                            colDFMRules.GeographicRegion += " | " & valueNode.InnerText
                                                                        Case "Region"
                                                                            If valueNode.HasChildNodes Then
                                                                                For Each periodNode As Xml.XmlNode In valueNode.ChildNodes
                                                                                    Select Case periodNode.Name
                                                                                        Case "Name"
                                                                                            colDFMRules.GeographicRegion += ", " & periodNode.InnerText
                                                                                    End Select
                                                                                Next
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        Next
                                                    End If
                                                ' SalesRegions is matched but adds nothing to
                                                ' GeographicRegion.
                                                Case "SalesRegions"

                                            End Select
                                        Next
                                    End If
                                Case "PCBVendorName"
                                    colDFMRules.PCBVendorName = ChildNode.InnerText
                                Case "PCBVendorID"
                                    colDFMRules.PCBVendorID = ChildNode.InnerText
                                Case "DFMRuleSetName"
                                    colDFMRules.RuleSetName = ChildNode.InnerText
                                Case "DFMRuleSetID"
                                    colDFMRules.RuleSetID = ChildNode.InnerText
                                Case "DFMRuleSetType"
                                    colDFMRules.RuleSetType = ChildNode.InnerText
                                Case "MinimumDLLVersion"
                                    colDFMRules.MinimumDLLVersion = ChildNode.InnerText
                                Case "IsEZQMFG"
                                    ' CBool accepts "True", "False" or numeric text. Any other
                                    ' value, such as "Yes", throws InvalidCastException.
                                    colDFMRules.IsEZQMFG = CBool(ChildNode.InnerText)
                                Case "VLC"
                                    colDFMRules.VLC = ChildNode.InnerText
                                Case Else

                            End Select
                        Next

                    Case "DFMRules"
                        If xmlNode.HasChildNodes Then
                            For Each CategoryNode As Xml.XmlNode In xmlNode.ChildNodes 'get <Category>
                                Dim strCategoryName As String = ""
                                Dim strRuleName As String = ""
                                Dim blnRuleNameSelectedForAnalysis As Boolean = False

                                Select Case CategoryNode.Name 'Select <Category>
                                    Case "Category"
                                        If CategoryNode.HasChildNodes Then
                                            For Each RuleNode As Xml.XmlNode In CategoryNode.ChildNodes
                                                ' A DFMRule is added for every child of a Category,
                                                ' including its CategoryName node, so each category
                                                ' yields one extra entry whose Rule is empty. Code
                                                ' that lists rule names has to skip entries with an
                                                ' empty Rule.
                                                Dim objDFMRule As New DFMRule
                                                Dim DFMRuleControl As TeldeVan.DFMControls.DFMUserControl

                                                Select Case RuleNode.Name
                                                    Case "CategoryName"
                                                        strCategoryName = RuleNode.InnerText
                                                        strRuleName = "" ' Need to clear this value out so that a null value can be placed in the colDFMRule object when processing gets to the next <RuleName></RuleName>TAG and stores (FYI the rule name has not yet been read)
                                                        Exit Select
                                                    Case "Rule"
                                                        For Each childrenNode As Xml.XmlNode In RuleNode.ChildNodes
                                                            Select Case childrenNode.Name
                                                                Case "RuleName"
                                                                    strRuleName = childrenNode.InnerText
                                                                Case "RuleNameChecked"
                                                                    ' Only the exact text "Yes" selects a rule.
                                                                    ' RuleNameChecked must follow RuleName inside the
                                                                    ' Rule element, or the name added is whatever
                                                                    ' strRuleName held before (empty, or the previous
                                                                    ' rule's name).
                                                                    If childrenNode.InnerText = "Yes" Then
                                                                        ' Add the rule name to run if the user wants to analyze the whole design
                                                                        Me.cstrRunDFMReviewNames.Add(strRuleName)
                                                                    End If

                                                            End Select
                                                        Next
                                                End Select
                                                objDFMRule.ParentRuleSet = colDFMRules
                                                objDFMRule.Category = strCategoryName
                                                objDFMRule.Rule = strRuleName
                                                objDFMRule.ErrorCount = 0
                                                ' Each rule entry gets its own new DFMUserControl.
                                                DFMRuleControl = New TeldeVan.DFMControls.DFMUserControl
                                                objDFMRule.DFMRuleControl = DFMRuleControl
                                                colDFMRules.DFMRules.Add(objDFMRule)
                                            Next
                                        End If
                                    Case Else
                                        ' An unexpected element under DFMRules shows this message
                                        ' and the loop goes on with the next element.
                                        MessageBox.Show("Additional cases need to be handled in MainForm; GetDFMRuleSet;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Select
                            Next
                        End If

                    Case "DFMParameters"

                    Case Else
                        MessageBox.Show("Additional cases need to be handled in MainForm; GetDFMRuleSet;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

            Next

        End If

        Return colDFMRules
    End Function

    ' This function initializes the DFM Treeview
    Private Function BuildDFMTreeView(ByVal strXMLData As String, ByVal strXMZFileName As String) As String
        ' Empty cstrTreeViewRulesNames
        If Me.cstrTreeViewRuleNames.Count Then
            Me.cstrTreeViewRuleNames.Clear()
        End If

        Dim xmlDocument As New Xml.XmlDocument
        Dim xmlNode As Xml.XmlNode
        Dim nodeIndex As Integer
        Dim newTreeNode As TreeNode
        Dim treeNode As TreeNode
        Dim strRuleSetVersion As String
        Dim dlgResult As DialogResult
        Dim blnStatus As Boolean

        ' Check to see if there is anything in the File and if so load it
        If strXMLData <> "" Then
            ' Load the XML document
            Try
                xmlDocument.LoadXml(strXMLData)
            Catch ex As Xml.XmlException
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Remove the entries in the treeview and setup the Sort Property
        If Me.tvDFM.Nodes.Count Then
            ' The flag is raised around Clear so the tree view event handlers ignore the events
            ' fired while nodes are removed.
            Me.blnDontRespondToTreeViewEvents = True
            Me.tvDFM.SuspendLayout()
            ' The selection goes with the nodes. Mono's TreeView would otherwise still return the
            ' removed node as SelectedNode, and BeforeSelect would save its page into the new quote.
            Me.tvDFM.SelectedNode = Nothing
            Me.tvDFM.Nodes.Clear()
            Me.blnDontRespondToTreeViewEvents = False
            Me.tvDFM.ResumeLayout()
        End If


        ' Get the current rules names in the DFMRuleSet
        nodeIndex = -1

        If strXMLData <> "" AndAlso xmlDocument.Item("DFMRuleSet") IsNot Nothing Then
            For Each xmlNode In xmlDocument.Item("DFMRuleSet")
                ' Declare a variable and set it to the Node Name for clarity purposes
                Dim strNodeName As String = xmlNode.Name

                Select Case strNodeName
                    Case "DFMHeader"
                        blnStatus = False
                        strRuleSetVersion = ""
                        For Each ChildNode As Xml.XmlNode In xmlNode.ChildNodes
                            If ChildNode.Name = "DFMRuleSetVersion" Then
                                blnStatus = True
                                strRuleSetVersion = ChildNode.InnerText
                                ' Check to see if this is the version number required to run with this version of DFM.DLL
                                If strRuleSetVersion <> Me.strDFMRuleSetVersionNumber Then
                                    ' This is not the required version number so ask the user if they want to try to find the right version
                                    dlgResult = MessageBox.Show("The DFMRuleSet File:" & vbCrLf & vbCrLf & _
                                                                "    " & strXMZFileName & vbCrLf & vbCrLf & _
                                        "is a version " & strRuleSetVersion & " file. " & _
                                        "Smart DFM requires a version " & Me.strDFMRuleSetVersionNumber & " file." & vbCrLf & vbCrLf & _
                                        "Do you wish to search for the correct file?", _
                                        "Incorrect Version Number", MessageBoxButtons.YesNo, MessageBoxIcon.Error)

                                    Select Case dlgResult
                                        Case DialogResult.Yes
                                            Dim fdlgOpen As New OpenFileDialog
                                            fdlgOpen.InitialDirectory = Path.GetDirectoryName(strXMZFileName)
                                            fdlgOpen.Filter = "DFMRuleSet Files (*.xmz)|*.xmz|All Files (*.*)|*.*)"
                                            Select Case fdlgOpen.ShowDialog
                                                Case DialogResult.OK
                                                    Try
                                                        strXMLData = DecryptXMZFile(fdlgOpen.FileName)
                                                        ' The nested call clears and refills the tree from
                                                        ' the chosen file.
                                                        Return BuildDFMTreeView(strXMLData, fdlgOpen.FileName)
                                                    Catch ex As Exception
                                                        MessageBox.Show(ex.Message)
                                                    End Try

                                                Case DialogResult.Cancel
                                                    Return "DFMCancel"
                                            End Select
                                        Case DialogResult.No
                                            Return "DFMCancel"
                                    End Select
                                End If
                            End If
                        Next

                        ' A header with no DFMRuleSetVersion element is refused outright, with no
                        ' chance to pick another file.
                        If blnStatus = False Then
                            MessageBox.Show("The version number of:" & vbCrLf & vbCrLf & _
                            "    " & strXMZFileName & vbCrLf & vbCrLf & _
                            "is not correct.  Please contact TeldeVan Technical support.", _
                            "Incorrect File Version Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return "DFMCancel"
                        End If

                    Case "DFMRules"
                        If xmlNode.HasChildNodes Then
                            For Each CategoryNode As Xml.XmlNode In xmlNode.ChildNodes 'get <Category>
                                Select Case CategoryNode.Name 'Select <Category>
                                    Case "Category"
                                        If CategoryNode.HasChildNodes Then
                                            For Each childrenNode As Xml.XmlNode In CategoryNode.ChildNodes
                                                Select Case childrenNode.Name
                                                    Case "CategoryName"
                                                        newTreeNode = New TreeNode
                                                        newTreeNode.Name = childrenNode.InnerText
                                                        newTreeNode.Text = childrenNode.InnerText
                                                        ' A new category starts with the collapsed Question
                                                        ' folder (5), which matches the Question image (1)
                                                        ' given to each new rule in SetTreeViewFolderImage.
                                                        newTreeNode.ImageIndex = DFM_Item.ClosedFolder_Question
                                                        newTreeNode.SelectedImageIndex = DFM_Item.ClosedFolder_Question
                                                        Me.tvDFM.Nodes.Add(newTreeNode)
                                                        nodeIndex = Me.tvDFM.Nodes.IndexOf(newTreeNode)
                                                    Case "Rule"
                                                        For Each ruleNode As Xml.XmlNode In childrenNode.ChildNodes
                                                            Select Case ruleNode.Name
                                                                Case "RuleName"
                                                                    treeNode = New TreeNode
                                                                    treeNode.Name = ruleNode.InnerText
                                                                    treeNode.Text = ruleNode.InnerText
                                                                    treeNode.ImageIndex = DFM_Item.Question
                                                                    treeNode.SelectedImageIndex = DFM_Item.Question
                                                                    Me.tvDFM.Nodes(nodeIndex).Nodes.Add(treeNode)

                                                                    ' Tree rule names are kept in load order, in step
                                                                    ' with the nodes added under each category.
                                                                    Me.cstrTreeViewRuleNames.Add(treeNode.Text)
                                                                Case Else
                                                                    ' do nothing is looking for rulename
                                                            End Select
                                                        Next
                                                End Select
                                            Next
                                        End If
                                    Case Else
                                        MessageBox.Show("Additional cases need to be handled in MainForm; BuildDFMTreeView;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Select
                            Next
                        End If

                    Case "DFMParameters"

                        Exit Select
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in MainForm; BuildDFMTreeView;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

            Next
        End If

        ' Only create a new XMZ file if PLX_DFMRuleSet_Master.ik is not the file being read
        If Me.blnReadingMasterBinFile = False Then
            InitializeXMLFormFile()
        End If
        ' "OK" is also returned when strXMLData was empty or failed to parse. Only the version
        ' checks return "DFMCancel".
        BuildDFMTreeView = "OK"

    End Function

    ''' <summary>
    ''' This shows Setup_Options with the current preferences and rule names, then saves on OK or
    ''' restores the captured values on Cancel.
    ''' </summary>
    Private Sub PerformSetup_Options()
        Dim dlgSetup_Options As New Setup_Options

        ' Record the user preference in case they changed them in the Setup_Options dialog
        Dim strOriginal_AutoSave As String = Me.m_AutoSaveEZPCBQuoteFile
        Dim strOriginal_AutoLoadLastLoadedEZPCBQuoteFile As String = Me.m_AutoLoadLastLoadedEZPCBQuoteFile
        Dim strOriginal_AutoCorrectDrillVoids As String = Me.m_AutoCorrectDrillVoids
        Dim strOriginal_AutomaticallyMaximizeQuoteWindow As String = Me.m_AutomaticallyMaximizeQuoteWindow
        Dim strOriginal_AutoOrManual As String = Me.m_AutoOrManual
        Dim strOriginal_StopAfter As String = Me.strStopAfter
        Dim strOriginal_StopAfterXErrors As String = Me.strStopAfterXErrors

        dlgSetup_Options.AutoSaveEZPCBQuoteFile = m_AutoSaveEZPCBQuoteFile
        dlgSetup_Options.AutoLoadLastLoadedEZPCBQuoteFile = m_AutoLoadLastLoadedEZPCBQuoteFile
        dlgSetup_Options.AutoCorrectDrillVoids = m_AutoCorrectDrillVoids
        dlgSetup_Options.AutomaticallyMaximizeQuoteWindow = m_AutomaticallyMaximizeQuoteWindow

        Dim strDFMRuleNames As New Collection(Of String)
        For Each objDFMRule As DFMRule In Me.SelectedDFMRuleSet.DFMRules
            ' This skips the empty-named entries that GetDFMRuleSet adds for each CategoryName
            ' node.
            If objDFMRule.Rule <> "" Then
                strDFMRuleNames.Add(objDFMRule.Rule)
            End If
        Next

        dlgSetup_Options.AutoOrManual = Me.AutoOrManual

        ' Get the Quote Player Status (Running or Not Running)
        dlgSetup_Options.QuotePlayerStatus = QuotePlayerStatus

        ' Get the state of the Quote Player to know whether to show the Apply Cost Change toolbar button and store the DFM Title
        dlgSetup_Options.DFMTitle = Me.lblDFMTitle.Text

        ' This Collection contains all the rule names of the Selected DFM Rule Set
        dlgSetup_Options.DFMRules = strDFMRuleNames

        ' Pass the StopAfter Value to the Setup_Options Window
        dlgSetup_Options.StopAfter = Me.strStopAfter

        dlgSetup_Options.AnalyzeMyDesign = Me.blnAnalyzeMyDesign

        ' Pass the StopAfterXErrors Value to the Setup_Options Window
        dlgSetup_Options.StopAfterXErrors = Me.strStopAfterXErrors


        ' Listen for any changes to the configuration options and make changes as they come in
        AddHandler dlgSetup_Options.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_FromSetupOptions

        ' Only OK saves and only Cancel restores. Any other result keeps the changes made during
        ' the dialog without writing them to the settings file.
        Select Case dlgSetup_Options.ShowDialog
            Case DialogResult.OK
                ' Save the current settings back to the file
                SaveConfigFile(Me.strSavedSettingsFileName, False)
            Case DialogResult.Cancel
                ' Restore the original settings
                Me.AutoSaveEZPCBQuoteFile = strOriginal_AutoSave
                Me.AutoLoadLastLoadedEZPCBQuoteFile = strOriginal_AutoLoadLastLoadedEZPCBQuoteFile
                Me.AutoCorrectDrillVoids = strOriginal_AutoCorrectDrillVoids
                Me.AutomaticallyMaximizeQuoteWindow = strOriginal_AutomaticallyMaximizeQuoteWindow
                Me.AutoOrManual = strOriginal_AutoOrManual
                Me.strStopAfter = strOriginal_StopAfter
                Me.strStopAfterXErrors = strOriginal_StopAfterXErrors
        End Select
        RemoveHandler dlgSetup_Options.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_FromSetupOptions
        dlgSetup_Options.Dispose()
    End Sub

    ' This subroutine sets the folder image based upon whether all the children have passed or not
    Private Sub SetTreeViewFolderImage()
        Dim nodeFolder As TreeNode
        Dim treeNode As TreeNode
        Dim strDFMImageType As String
        strDFMImageType = ""

        ' Now go through each parent node and set the proper folder color
        If Me.tvDFM.Nodes.Count Then
            ' BeginUpdate to stop screen flickering when setting the treeview node images
            Me.tvDFM.BeginUpdate()
            For Each nodeFolder In Me.tvDFM.Nodes
                ' Set the test for the next parent node
                strDFMImageType = "OK"

                ' Now check each child to see if the parent should be marked as Error, Warning, Question or OK
                ' Exit When if this parent node is set to error
                For Each treeNode In nodeFolder.Nodes
                    ' Get the image type for the treeNode
                    Select Case treeNode.ImageIndex
                        Case DFM_Item.Check_OK
                            ' Do nothing if the DFM Rule was not executed
                        Case DFM_Item.Question
                            If strDFMImageType <> "Warning" Then strDFMImageType = "Question"
                        Case DFM_Item.Warning
                            strDFMImageType = "Warning"
                        Case DFM_Item.Cross_Error
                            strDFMImageType = "Error"
                            ' An error child decides the folder, so the remaining children are not
                            ' examined.
                            Exit For ' Exit For once an error has been found; don't waste anymore more time
                    End Select
                Next

                Select Case strDFMImageType
                    Case "OK"
                        ' All the children have passed so turn the folder green OK
                        If nodeFolder.IsExpanded Then
                            nodeFolder.ImageIndex = DFM_Item.OpenFolder_OK
                            nodeFolder.SelectedImageIndex = DFM_Item.OpenFolder_OK
                        Else
                            nodeFolder.ImageIndex = DFM_Item.ClosedFolder_OK
                            nodeFolder.SelectedImageIndex = DFM_Item.ClosedFolder_OK
                        End If
                    Case "Question"
                        ' Turn the Parent Node folder image a Yellow color to indicate question
                        If nodeFolder.IsExpanded Then
                            nodeFolder.ImageIndex = DFM_Item.OpenFolder_Question
                            nodeFolder.SelectedImageIndex = DFM_Item.OpenFolder_Question
                        Else
                            nodeFolder.ImageIndex = DFM_Item.ClosedFolder_Question
                            nodeFolder.SelectedImageIndex = DFM_Item.ClosedFolder_Question
                        End If
                    Case "Warning"
                        ' Turn the Parent Node folder image a Red color to indicate warning
                        If nodeFolder.IsExpanded Then
                            nodeFolder.ImageIndex = DFM_Item.OpenFolder_Warning
                            nodeFolder.SelectedImageIndex = DFM_Item.OpenFolder_Warning
                        Else
                            nodeFolder.ImageIndex = DFM_Item.ClosedFolder_Warning
                            nodeFolder.SelectedImageIndex = DFM_Item.ClosedFolder_Warning
                        End If
                    Case "Error"
                        ' Turn the Parent Node folder image a Red color to indicate error
                        If nodeFolder.IsExpanded Then
                            nodeFolder.ImageIndex = DFM_Item.OpenFolder_Error
                            nodeFolder.SelectedImageIndex = DFM_Item.OpenFolder_Error
                        Else
                            nodeFolder.ImageIndex = DFM_Item.ClosedFolder_Error
                            nodeFolder.SelectedImageIndex = DFM_Item.ClosedFolder_Error
                        End If
                End Select
            Next
            Me.tvDFM.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' This reads the folder images, so SetTreeViewFolderImage must run first for the status to
    ''' reflect the latest results. Priority is Error, then Warning, then Question, then OK. For
    ''' example, folder images 5, 10 and 4 give "Warning".
    ''' </summary>
    Private Function GetDFMStatus() As String
        Dim nodeFolder As TreeNode
        Dim strDFMStatus As String

        ' Now go through each parent node and set strDFMStatus to Error, Warning, Question or OK
        strDFMStatus = "OK"
        If Me.tvDFM.Nodes.Count Then
            For Each nodeFolder In Me.tvDFM.Nodes
                ' Get the image type for the treeNode
                Select Case nodeFolder.ImageIndex
                    ' Folder images outside 4 to 11 match no case and leave the status unchanged.
                    Case DFM_Item.ClosedFolder_OK, DFM_Item.OpenFolder_OK ' These folders do not indicate an error condition so do nothing
                    Case DFM_Item.ClosedFolder_Question, DFM_Item.OpenFolder_Question
                        ' Turn the Parent Node folder image a Yellow color to indicate question
                        If strDFMStatus <> "Error" Then
                            If strDFMStatus <> "Warning" Then
                                strDFMStatus = "Question"
                            End If
                        End If
                    Case DFM_Item.ClosedFolder_Warning, DFM_Item.OpenFolder_Warning
                        ' Turn the Parent Node folder image a Red color to indicate warning
                        If strDFMStatus <> "Error" Then
                            strDFMStatus = "Warning"
                        End If
                    Case DFM_Item.ClosedFolder_Error, DFM_Item.OpenFolder_Error
                        ' Turn the Parent Node folder image a Red color to indicate error
                        strDFMStatus = "Error"
                End Select
            Next
        End If

        Return strDFMStatus
    End Function

    ''' <summary>
    ''' This handles requests from a rule's DFMUserControl: "Yes" unlocks the interface, while "No"
    ''' and "" record the sender and ask the host to run the rule.
    ''' </summary>
    Private Sub WF_DFMResults_EventRaised(ByVal sender As Object, ByVal e As DFMUserControl.WF_DFMResults_EventArgs)
        ' Get the values passed back in the Event Arguments
        Dim strEnableInterface As String = e.EnableInterface
        Dim strDFMRule As String = e.DFMRule

        ' A Nothing EnableInterface compares equal to "" in Visual Basic and takes the "" branch.
        ' Any value other than "Yes", "No" or "" does nothing.
        Select Case strEnableInterface
            Case "Yes"
                Me.Enabled = True
                Me.Cursor = Cursors.Default
            ' "No" disables the control before the analysis is requested. Only "Yes" enables it
            ' again, so the caller must send "Yes" when the analysis finishes.
            Case "No"
                ' This is an instruction line to prepare the interface for DFM Analysis
                Me.Cursor = Cursors.WaitCursor
                ' Disable the interface
                Me.Enabled = False
                Dim DoDFM_e As New DoDFMEventArgs(strDFMRule)
                ' Call the DFM User Control Analysis
                m_DFMSourceControl = "DFMUserControl"

                ' Save a reference to the DFMUserControl that raised this event
                ' DFM_Results must use a link to this DFMUserControl because the user may click on another node on the Treeview, 
                ' resulting in a change to SelectedNode which may or may not be (depending upon which node is selected) the link 
                ' to the DFMUserControl that raised this event
                DFMUserControlThatRaisedDoDFM_Event = CType(sender, DFMUserControl)

                RaiseEvent DoDFM_Event(sender, DoDFM_e)
            ' Unlike "No", this branch shows the wait cursor but leaves the control enabled.
            Case ""
                ' This is an instruction line to prepare the interface for DFM Analysis
                Me.Cursor = Cursors.WaitCursor

                ' Call the DFM User Control Analysis
                m_DFMSourceControl = "DFMUserControl"

                ' Save a reference to the DFMUserControl that raised this event 
                ' DFM_Results must use a link to this DFMUserControl because the user may click on another node on the Treeview, 
                ' resulting in a change to SelectedNode which may or may not be (depending upon which node is selected) the link
                ' to the DFMUserControl that raised this event 
                DFMUserControlThatRaisedDoDFM_Event = CType(sender, DFMUserControl)

                Dim DoDFM_e As New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, DoDFM_e)
        End Select
    End Sub


    ''' <summary>
    ''' This handles the same requests coming from frmShowNextError.
    ''' </summary>
    Private Sub WF_DFMResults_EventRaised_FromfrmShowNextError(ByVal sender As Object, ByVal e As frmShowNextError.WF_DFMResults_EventArgs)
        ' Get the values passed back in the Event Arguments
        Dim strEnableInterface As String = e.EnableInterface
        Dim strDFMRule As String = e.DFMRule

        Select Case strEnableInterface
            Case "Yes"
                Me.Enabled = True
                Me.Cursor = Cursors.Arrow
            ' This path sets the source to "ShowNextError" and leaves
            ' DFMUserControlThatRaisedDoDFM_Event at whatever control last raised WF_DFMResults.
            Case "No"
                ' This is an instruction line to prepare the interface for DFM Analysis
                Me.Cursor = Cursors.WaitCursor
                ' Disable the interface
                Me.Enabled = False
                ' Call the DFM User Control Analysis
                m_DFMSourceControl = "ShowNextError"
                Dim DoDFM_e As New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, DoDFM_e)
            Case ""
                ' This is an instruction line to prepare the interface for DFM Analysis
                Me.Cursor = Cursors.WaitCursor

                ' Call the DFM User Control Analysis
                m_DFMSourceControl = "ShowNextError"
                Dim DoDFM_e As New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, DoDFM_e)
        End Select
    End Sub

End Class
