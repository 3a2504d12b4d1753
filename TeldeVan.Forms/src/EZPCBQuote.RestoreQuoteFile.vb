' Restores a saved quote into the main form and writes unpacked data files back to disk.
' RepopulateMainFormFromXMLFile decrypts the quote file into an XmlDocument and checks that its
' PCB vendor and DFM rule set still exist. It then applies the saved settings in a fixed order:
' region option, rule set selection, quote type, error limit, quote flow, menu items, toolbar
' buttons, and tree view images. It returns one of several status strings, and "OK" only when
' every check passes. WriteFilesToDirectoryFromByteArrayCollection empties a folder and refills it
' from alternating name/content byte arrays, and IsPathInsideFolder keeps each written path inside
' that folder.
Imports Ionic.Zip
Imports TeldeVan.DFMControls
Imports System.Reflection
Imports System.Text
Imports System.Xml
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Math
Imports System.Web.Services.Protocols
Imports TeldeVan.DFMControls.XMLReportFile

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region "Declarations and Dimensions"
#End Region

    ''' <summary>
    ''' Returns "OK" on success, or the constant naming the first check that failed. When a check
    ''' fails, a message box has already been shown and the form settings that follow that check are
    ''' left as they were. GetXMLNode is called with a comma-separated path such as "MainForm,
    ''' QuoteType". Throughout this method, a returned node equal to XmlDoc.DocumentElement is
    ''' treated as "not present", and that section is skipped.
    ''' </summary>
    Private Function RepopulateMainFormFromXMLFile() As String

        ' Called before anything is read from the file, so the Enabled values restored later for
        ' menu items and toolbar buttons are applied after it.
        DetermineUserInterfaceStatus("Enable")

        ' Create an XmlDocument to hold the contents of the xmz file.
        ' This is done in the form, as the XmlDoc will hold/load 
        ' the DFMDataFile for this user.
        ' After the XmlDoc is loaded, data in it (e.g, the selected
        ' DFMRuleSet) will be used in the form to present information
        ' to the user, and to control the operation of the program.
        Dim XmlDoc As New Xml.XmlDocument
        ' With no resolver, the document does not fetch external DTDs or entities that the
        ' decrypted text may reference.
        XmlDoc.XmlResolver = Nothing

        ' Define return strings
        Const strOK As String = "OK"
        ' Returned when the vendor or rule set is not offered in the welcome control's lists, as
        ' opposed to being absent from PCBVendors altogether.
        Const strCancel As String = "Cancel"
        ' Returned when no entry in PCBVendors has the vendor name stored in the file.
        Const strPCBVendorNotAvailable As String = "PCBVendor Not Available"
        ' Returned when the vendor exists but its RuleSetCollection lacks the stored rule set
        ' name.
        Const strDFMRuleSetNotAvailable As String = "DFMRuleSet Not Available"
        ' Returned when the QuoteFlow StopAfter value matches no rule of SelectedDFMRuleSet.
        Const strInvalidStopAfterEntry As String = "Invalid Stop After Entry"

        ' Shown, not returned, whenever a stored value falls outside the cases handled below;
        ' processing then continues.
        Const strAdditionalCasesNeedToBeHandled As String = "Additional cases need to be handled in EZPCBQuote; RepopulateMainFormFromXMLFile;"
        Const strAdditionalCasesNeedToBeHandledTitle As String = "Alert to programmer!"

        ' OK, if we've made it this far, we're going to repopulate the
        ' form from the XML file info

        ' Read and decrypt the xml file
        Try
            ' Only an XmlException from LoadXml is caught here. Any exception raised by
            ' DecryptXMZFile itself passes to the caller, and after a caught parse error the
            ' method carries on with the document unloaded.
            Dim strPlainText As String
            strPlainText = DecryptXMZFile(strXMZFormFileName)
            XmlDoc.LoadXml(strPlainText)
        Catch ex As System.Xml.XmlException
            MessageBox.Show(ex.Message)
        End Try

        ' PCBVendor DFMRuleSet Selection -------------------------------------------------
        ' Get the PCBVendor for the file being opened from the GeneralInfo
        Dim xmlNodePCBVendor As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, PCBVendorName")
        ' Stays empty when the file has no PCBVendorName node, so the vendor search below only
        ' succeeds for a vendor whose Name is also empty.
        Dim strPCBVendor As String = ""
        ' The node is compared with DocumentElement by reference, because that is the "not found"
        ' result used throughout this method.
        If xmlNodePCBVendor IsNot XmlDoc.DocumentElement Then
            strPCBVendor = xmlNodePCBVendor.InnerText
        End If

        ' Get the selected DFMRuleSet name
        Dim xmlNodeSelectedDFMRuleSetName As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, SelectedDFMRuleSetName")
        Dim strSelectedDFMRuleSetNodeName As String = ""
        If xmlNodeSelectedDFMRuleSetName IsNot XmlDoc.DocumentElement Then
            strSelectedDFMRuleSetNodeName = xmlNodeSelectedDFMRuleSetName.InnerText
        End If

        ' Confirm that the Quote File provided is still available !!!
        ' 1) that the PCBVendor of the quote file is stll available:
        Dim blnPCBVendorIsAvailable As Boolean = False
        ' These flags record which of the two lookups succeeded, so the user gets a message about
        ' the vendor or about the rule set, whichever is missing.
        Dim blnDFMRuleSetIsAvailable As Boolean = False
        Dim vQuotePCBVendor As PCBVendor = Nothing
        Dim vQuoteSelectedDFMRuleSet As DFMRuleSet = Nothing

        ' Vendors are matched by exact, case-sensitive Name. The first match ends the outer loop,
        ' so with duplicate names only the first vendor's rule sets are searched.
        For Each vAvailablePCBVendor As PCBVendor In PCBVendors
            If vAvailablePCBVendor.Name = strPCBVendor Then
                vQuotePCBVendor = vAvailablePCBVendor
                blnPCBVendorIsAvailable = True
                ' The inner Exit For stops at the first rule set whose RuleSetName equals the
                ' stored name.
                For Each vAvailableDFMRuleSet As DFMRuleSet In vAvailablePCBVendor.RuleSetCollection
                    If vAvailableDFMRuleSet.RuleSetName = strSelectedDFMRuleSetNodeName Then
                        vQuoteSelectedDFMRuleSet = vAvailableDFMRuleSet
                        blnDFMRuleSetIsAvailable = True
                        Exit For
                    End If

                Next
                ' Reached whether or not a rule set matched, so no later vendor with the same name
                ' is examined.
                Exit For
            End If
        Next
        Dim UserResponse As DialogResult
        ' The vendor check comes first. A missing vendor returns strPCBVendorNotAvailable without
        ' looking at the rule set flag, which would also be False.
        If Not blnPCBVendorIsAvailable Then
            UserResponse = MessageBox.Show("The file you are opening was verified against a DFM Rule Set associated with the following PCB Manufacturer:" & vbCrLf & vbCrLf & _
                                           "   " & strPCBVendor & vbCrLf & vbCrLf & _
                                           "This PCB Manufacturer is no longer associated with the EZPCBQuote project." & vbCrLf & vbCrLf & _
                                           "The associated Quote File is no longer valid and cannot be opened.", _
                                           "Invalid Quote File", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
            ' Returns before any control on the form has been changed.
            Return (strPCBVendorNotAvailable)
        Else
            ' Reached only when the vendor was found, so this message refers only to the rule set.
            If Not blnDFMRuleSetIsAvailable Then
                UserResponse = MessageBox.Show("The file you are opening was verified against the following DFM Rule Set:" & vbCrLf & vbCrLf & _
                                           "   " & strSelectedDFMRuleSetNodeName & vbCrLf & vbCrLf & _
                                           "This DFM Rule Set is no longer available." & vbCrLf & vbCrLf & _
                                           "The associated Quote File is no longer valid and cannot be opened.", _
                                           "Invalid Quote File", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
                Return (strDFMRuleSetNotAvailable)
            Else
                ' do nothing right here...
            End If
        End If

        ' Now check to see if the PCBVendor is offered.
        ' Note that even if the DFMRuleSet is available, it may not be available as part of a PCBVendor 
        ' in the cboPrimarySpecOrManufacturer list.  (E.g., the PCBVendor may have been removed from the 
        ' list of available PCBVendors.
        If Not DFMWelcomeControl.PCBVendorNames.Contains(strPCBVendor) Then
            ' A second, independent check against the welcome control's offered vendor names. A
            ' vendor can exist in PCBVendors and still be left out of that list.
            MessageBox.Show("The file you are opening was checked against the following DFM Rule Set:" & vbCrLf & vbCrLf & _
                            "   PCB Manufacturer = " & strPCBVendor & vbCrLf & _
                            "   Rule Set Name = " & xmlNodeSelectedDFMRuleSetName.InnerText & vbCrLf & vbCrLf & _
                            "The ""PCB Manufacturer"" is not currently available." & vbCrLf & vbCrLf & _
                            "The file cannot be opened.", _
                            "DFM Rule Set Not Available", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returns strCancel here rather than strPCBVendorNotAvailable, so callers can tell
            ' "not offered in the list" from "does not exist".
            Return (strCancel)
        End If
        ' Each of the four recognized vendor names checks one region option on the welcome
        ' control. This presumably refills cboSelectedDFMRuleSet for that region before the
        ' IndexOf check below.
        Select Case strPCBVendor
            Case "Advanced Circuits"

                DFMWelcomeControl.optUSFullSpecPCBs.Checked = True
            Case "RalneRio"
                DFMWelcomeControl.optChina.Checked = True
            Case "LeitOn GmbH"
                DFMWelcomeControl.optEurope.Checked = True
            Case "RB Design"
                DFMWelcomeControl.optUSQuickTurnPCBs.Checked = True
            ' An unrecognized vendor name only raises the programmer alert. No region option is
            ' changed, and the method goes on to the rule set combo check.
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; RepopulateMainFormFromXMLFile", _
                        strAdditionalCasesNeedToBeHandledTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' IndexOf returns -1 when the stored rule set name is not among the combo's current items,
        ' so the quote is refused with strCancel.
        If DFMWelcomeControl.cboSelectedDFMRuleSet.Items.IndexOf(strSelectedDFMRuleSetNodeName) = -1 Then
            ' DFMRuleSet not found in the list of available rule sets
            MessageBox.Show("The file you are opening was checked against the following DFM Rule Set:" & vbCrLf & vbCrLf & _
                            "   " & xmlNodeSelectedDFMRuleSetName.InnerText & vbCrLf & vbCrLf & _
                            "This DFM Rule Set is not currently available." & vbCrLf & _
                            "The file cannot be opened", _
                            "DFM Rule Set Not Available", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (strCancel)
        End If
        ' The item is assigned only when the selected item is not the same object as the stored
        ' name string.
        If DFMWelcomeControl.cboSelectedDFMRuleSet.SelectedItem IsNot strSelectedDFMRuleSetNodeName Then
            DFMWelcomeControl.cboSelectedDFMRuleSet.SelectedItem = strSelectedDFMRuleSetNodeName
        End If

        ' Now, Let's set the FabOrAssy radiobutton
        Dim xmlNodeQuoteType As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, QuoteType")
        ' "Fabrication" and "Assembly" each check their matching option. Any other text raises the
        ' alert and leaves both options as they are. A missing node changes nothing.
        If xmlNodeQuoteType IsNot XmlDoc.DocumentElement Then
            Dim strQuoteType As String = xmlNodeQuoteType.InnerText
            Select Case strQuoteType
                Case "Fabrication"
                    Me.optFabrication.Checked = True
                Case "Assembly"
                    Me.optAssembly.Checked = True
                Case Else
                    MessageBox.Show(strAdditionalCasesNeedToBeHandled, _
                        strAdditionalCasesNeedToBeHandledTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End If

        ' Now, set the StopAfterXErrors value, and change the menu item Checked status
        Dim xmlNodeStopAfterXErrors As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, DFMErrors, MaximumErrorCount")
        ' The stored count is kept in strStopAfterXErrors as text and is never converted here.
        If xmlNodeStopAfterXErrors IsNot XmlDoc.DocumentElement Then
            strStopAfterXErrors = xmlNodeStopAfterXErrors.InnerText
            ' The value is sent to DoDFM inside a comma-joined command, so a stored "25" produces
            ' "StopAfterXErrors, 25, False".
            DoDFM("StopAfterXErrors, " + strStopAfterXErrors + ", False")
        End If

        ' Now let's get the QuoteFlow Stop After entry
        Dim xmlNodeQuoteFlow As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, QuoteFlow")
        ' Child elements are handled by name, in file order. Unknown element names are ignored, as
        ' are AnalyzeMyDesign values other than "True" or "False".
        If xmlNodeQuoteFlow IsNot XmlDoc.DocumentElement Then
            If xmlNodeQuoteFlow.HasChildNodes Then
                For Each xmlNodeChildNode As Xml.XmlNode In xmlNodeQuoteFlow.ChildNodes
                    Select Case xmlNodeChildNode.Name
                        Case "AnalyzeMyDesign"
                            Select Case xmlNodeChildNode.InnerText
                                Case "True"
                                    blnAnalyzeMyDesign = True
                                Case "False"
                                    blnAnalyzeMyDesign = False
                            End Select
                        Case "AutoOrManual"
                            Select Case xmlNodeChildNode.InnerText
                                Case "Auto"
                                    AutoOrManual = "Auto"
                                Case "Manual"
                                    AutoOrManual = "Manual"
                                Case Else
                                    MessageBox.Show(strAdditionalCasesNeedToBeHandled, _
                                                    strAdditionalCasesNeedToBeHandledTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        ' StopAfter must exactly equal the Rule of some DFMRule in
                        ' SelectedDFMRuleSet; only then is strStopAfter set.
                        Case "StopAfter"
                            Dim blnFound As Boolean = False
                            ' If SelectedDFMRuleSet is Nothing, no rule is searched, blnFound
                            ' stays False, and the file is rejected as having an invalid StopAfter
                            ' entry.
                            If Not SelectedDFMRuleSet Is Nothing Then
                                For Each vDFMRule As DFMRule In SelectedDFMRuleSet.DFMRules
                                    If vDFMRule.Rule = xmlNodeChildNode.InnerText Then
                                        strStopAfter = xmlNodeChildNode.InnerText
                                        blnFound = True
                                        Exit For
                                    End If
                                Next
                            End If
                            ' Only the failure branch does anything. A valid entry has already
                            ' been stored in strStopAfter inside the loop.
                            If blnFound Then
                            Else
                                ' For reasons I can't imagine, the User has modified the
                                ' .xmz file.  Show an error message and return
                                MessageBox.Show("The file named: " & vbCrLf & vbCrLf & _
                                                "   " & strXMZFormFileName & vbCrLf & vbCrLf & _
                                                "contains an invalid ""StopAfter"" entry.", _
                                                "Please contact TeldeVan Technical Support", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ' Returning here leaves the QuoteFlow values read before StopAfter
                                ' already applied, and skips the menu, toolbar and tree view
                                ' sections.
                                Return (strInvalidStopAfterEntry)

                            End If

                    End Select

                Next
            End If
        End If


        ' Now start checking and Enabling/Disabling Menuitems
        ' Get the associated node by name:
        Dim xmlNodeMsMain As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, msMain")
        ' Each child of msMain is expected to hold a "Name" element for a top-level menu, followed
        ' by "MenuItem" elements. Each MenuItem holds a sub-item "Name" and then its "Enabled"
        ' value.
        If xmlNodeMsMain IsNot XmlDoc.DocumentElement Then
            If xmlNodeMsMain.HasChildNodes Then
                Dim tsmiSearchItem As ToolStripMenuItem = Nothing
                Dim tsmiSearchSubItem As ToolStripMenuItem = Nothing
                ' tsmiSearchItem and tsmiSearchSubItem are declared outside this loop, so a later
                ' element relies on the value set by an earlier one. A "Name" must come before the
                ' "MenuItem" entries it governs.
                For Each xmlNodeToolStripMenuItems As Xml.XmlNode In xmlNodeMsMain.ChildNodes
                    If xmlNodeToolStripMenuItems.HasChildNodes Then

                        For Each xmlNodeToolStripMenuItemsDetails As Xml.XmlNode In xmlNodeToolStripMenuItems.ChildNodes

                            Select Case xmlNodeToolStripMenuItemsDetails.Name
                                Case "Name"
                                    ' Top-level items are compared only by Name, and the first
                                    ' match becomes the parent searched for sub-items.
                                    For Each vControl As ToolStripMenuItem In msMain.Items
                                        If vControl.Name = xmlNodeToolStripMenuItemsDetails.InnerText Then
                                            tsmiSearchItem = vControl
                                            Exit For
                                        End If
                                    Next

                                ' Only the child drop-down items are enabled or disabled; the
                                ' parent menu's own state is not read from the file.
                                Case "MenuItem"
                                    If xmlNodeToolStripMenuItemsDetails.HasChildNodes Then
                                        For Each xmlNodesub As Xml.XmlNode In xmlNodeToolStripMenuItemsDetails.ChildNodes
                                            Select Case xmlNodesub.Name
                                                Case "Name"
                                                    ' If no sub-item matches, tsmiSearchSubItem is left
                                                    ' as Nothing, and the Enabled value that follows
                                                    ' shows a message instead.
                                                    tsmiSearchSubItem = Nothing
                                                    ' With no matched parent, the sub-item stays
                                                    ' Nothing, and its Enabled entry produces the
                                                    ' support message.
                                                    If tsmiSearchItem IsNot Nothing Then
                                                        For Each vMenuItemPossibleControl As Object In tsmiSearchItem.DropDownItems
                                                            ' The drop-down list can also hold other kinds of
                                                            ' ToolStripItem, so only items whose runtime type
                                                            ' name is exactly ToolStripMenuItem are cast and
                                                            ' compared.
                                                            If vMenuItemPossibleControl.GetType().Name = "ToolStripMenuItem" Then
                                                                Dim tsmiCandidate As ToolStripMenuItem = DirectCast(vMenuItemPossibleControl, ToolStripMenuItem)
                                                                If tsmiCandidate.Name = xmlNodesub.InnerText Then
                                                                    tsmiSearchSubItem = tsmiCandidate
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                Case "Enabled"
                                                    ' Text other than "True" or "False" leaves the
                                                    ' sub-item's Enabled state unchanged without any
                                                    ' message.
                                                    If tsmiSearchSubItem IsNot Nothing Then
                                                        Select Case xmlNodesub.InnerText
                                                            Case "True"
                                                                tsmiSearchSubItem.Enabled = True
                                                            Case "False"
                                                                tsmiSearchSubItem.Enabled = False
                                                        End Select
                                                    Else
                                                        MessageBox.Show("Could not set the enable status of a main form menu item.", _
                                                                        "Please contact TeldeVan Technical Support")
                                                    End If

                                            End Select

                                        Next
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If

        End If
        ' Note: Do not set the parent menu, set the child menu

        ' Now start checking and Enabling/Disabling ToolStripButtons
        ' Get the associated node by name:
        Dim xmlNodeTsButtons As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, tsButtons")
        ' Each child of tsButtons holds a button "Name" followed by its "Enabled" value. They are
        ' handled in file order, like the menu entries above.
        If xmlNodeTsButtons IsNot XmlDoc.DocumentElement Then
            If xmlNodeTsButtons.HasChildNodes Then
                Dim TSContainer As ToolStrip = Nothing
                Dim tsiSearchButton As ToolStripButton = Nothing
                Dim blnFound As Boolean = False
                ' tsiSearchButton and blnFound live outside this loop, so each Enabled entry
                ' applies to the button named just before it.
                For Each xmlNodeToolStrips As Xml.XmlNode In xmlNodeTsButtons.ChildNodes
                    If xmlNodeToolStrips.HasChildNodes Then

                        For Each xmlNodeToolStripsDetails As Xml.XmlNode In xmlNodeToolStrips.ChildNodes

                            Select Case xmlNodeToolStripsDetails.Name
                                Case "Name"
                                    ' blnFound is reset for each button name, and tsiSearchButton
                                    ' is cleared when nothing matches.
                                    blnFound = False
                                    ' Searches every ToolStrip directly inside pnlBottom, in
                                    ' control order, and stops at the first ToolStripButton with
                                    ' the given Name.
                                    For Each vControl As Control In pnlBottom.Controls
                                        If vControl.GetType.Name = "ToolStrip" Then
                                            TSContainer = DirectCast(vControl, ToolStrip)
                                            ' Every ToolStrip that is scanned is enabled,
                                            ' including ones that do not contain the named button.
                                            TSContainer.Enabled = True
                                            For Each vMenuItemPossible As ToolStripItem In TSContainer.Items
                                                If vMenuItemPossible.GetType().Name = "ToolStripButton" Then
                                                    tsiSearchButton = DirectCast(vMenuItemPossible, ToolStripButton)
                                                    If tsiSearchButton.Name = xmlNodeToolStripsDetails.InnerText Then
                                                        blnFound = True
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                        End If
                                        If blnFound Then
                                            Exit For
                                        End If
                                    Next
                                    ' tsiSearchButton holds the last button examined during the
                                    ' search, so it is cleared when no name matched. Without this,
                                    ' the next Enabled value would go to the wrong button.
                                    If Not blnFound Then
                                        tsiSearchButton = Nothing
                                    End If
                                ' Text other than "True" or "False" leaves the button unchanged. A
                                ' missing match shows the support message instead.
                                Case "Enabled"
                                    If tsiSearchButton IsNot Nothing Then
                                        Select Case xmlNodeToolStripsDetails.InnerText
                                            Case "True"
                                                tsiSearchButton.Enabled = True
                                            Case "False"
                                                tsiSearchButton.Enabled = False
                                        End Select
                                    Else
                                        MessageBox.Show("Could not set the enable status of a main form toolstrip button.", _
                                                        "Please contact TeldeVan Technical Support")
                                    End If

                            End Select
                        Next
                    End If
                Next
            End If

        End If
        ' Now start re-populating the main form lblStep (applyimageindex & text)
        ' Again, Get the associated node by name:
        Dim xmlNodeLblStep As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, lblStep")
        ' Walks the lblStep entries and reads each Name and ImageIndex. Nothing read here is
        ' assigned to any control.
        If xmlNodeLblStep IsNot XmlDoc.DocumentElement Then
            If xmlNodeLblStep.HasChildNodes Then
                Dim strName As String = ""
                Dim strImageIndex As String = ""
                Dim iImageIndex As Integer = -1
                Dim blnStartofNewLabel As Boolean = False
                ' A non-numeric ImageIndex makes CInt throw. The exception message is shown, and
                ' iImageIndex keeps its previous value, which is -1 for the first entry.
                For Each xmlNodeLblStepChild As Xml.XmlNode In xmlNodeLblStep.ChildNodes
                    If xmlNodeLblStepChild.HasChildNodes Then
                        For Each xmlNodeLblStepDetails As Xml.XmlNode In xmlNodeLblStepChild.ChildNodes
                            Select Case xmlNodeLblStepDetails.Name
                                Case "Name"
                                    strName = xmlNodeLblStepDetails.InnerText
                                    blnStartofNewLabel = False
                                Case "ImageIndex"
                                    strImageIndex = xmlNodeLblStepDetails.InnerText
                                    Try
                                        iImageIndex = CInt(strImageIndex)
                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message, _
                                                        "Error occurred in EZPCBQuote; RepopulateMainFormFromXMLFile", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                    End Try
                                    blnStartofNewLabel = True
                            End Select


                        Next
                    End If
                Next
            End If
        End If

        ' Now start re-populating the main form lblStatus (applyimageindex & text)
        ' Again, Get the associated node by name:
        Dim xmlNodelblStatus As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, lblStatus")
        ' Reads the lblStatus entries in the same way as lblStep above, with the same handling of
        ' a non-numeric ImageIndex.
        If xmlNodelblStatus IsNot XmlDoc.DocumentElement Then
            If xmlNodelblStatus.HasChildNodes Then
                Dim strName As String = ""
                Dim strImageIndex As String = ""
                Dim iImageIndex As Integer = -1
                Dim blnStartofNewLabel As Boolean = False
                For Each xmlNodeLblStatusChild As Xml.XmlNode In xmlNodelblStatus.ChildNodes
                    If xmlNodeLblStatusChild.HasChildNodes Then
                        For Each xmlNodeLblStatuDetails As Xml.XmlNode In xmlNodeLblStatusChild.ChildNodes
                            Select Case xmlNodeLblStatuDetails.Name
                                Case "Name"
                                    strName = xmlNodeLblStatuDetails.InnerText
                                    blnStartofNewLabel = False
                                Case "ImageIndex"
                                    strImageIndex = xmlNodeLblStatuDetails.InnerText
                                    Try
                                        iImageIndex = CInt(strImageIndex)
                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message, _
                                                        "Error occurred in EZPCBQuote; RepopulateMainFormFromXMLFile", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                    End Try
                                    blnStartofNewLabel = True
                            End Select


                        Next
                    End If
                Next
            End If
        End If

        ' Now start re-populating the maintreeview
        ' Get the associated node by name:
        Dim xmlNodeDFMTreeView As Xml.XmlNode = GetXMLNode(XmlDoc, "MainForm, DFMTreeView")
        ' Each child of DFMTreeView describes one top-level node of tvDFM with Name, Expanded,
        ' ImageIndex and ChildNode elements. The loop variables below are shared across entries,
        ' so a value carries over until the file sets it again.
        If xmlNodeDFMTreeView IsNot XmlDoc.DocumentElement Then
            If xmlNodeDFMTreeView.HasChildNodes Then
                Dim tnSearchTreeNode As TreeNode = Nothing
                Dim strName As String = ""
                Dim blnExpanded As Boolean = False
                Dim tnSearchChildTreeNode As TreeNode = Nothing
                Dim strChildName As String = ""
                Dim strImageIndex As String = ""
                Dim iImageIndex As Integer = -1
                Dim strChildImageIndex As String = ""
                Dim iChildImageIndex As Integer = -1

                ' Entries without child elements are skipped entirely.
                For Each xmlNodeDFMTreeViewChild As Xml.XmlNode In xmlNodeDFMTreeView.ChildNodes
                    If xmlNodeDFMTreeViewChild.HasChildNodes Then
                        For Each xmlNodeDFMTreeViewChildDetail As Xml.XmlNode In xmlNodeDFMTreeViewChild
                            ' Order inside an entry matters: ImageIndex triggers the update, so
                            ' Name and Expanded must come before it, and ChildNode entries must
                            ' come after it.
                            Select Case xmlNodeDFMTreeViewChildDetail.Name
                                Case "Name"
                                    strName = xmlNodeDFMTreeViewChildDetail.InnerText
                                Case "Expanded"
                                    If xmlNodeDFMTreeViewChildDetail.InnerText = "True" Then
                                        blnExpanded = True
                                    Else
                                        blnExpanded = False
                                    End If
                                ' If CInt fails, the message is shown and the node still receives
                                ' the previous iImageIndex, for example -1 on the first entry.
                                Case "ImageIndex"
                                    strImageIndex = xmlNodeDFMTreeViewChildDetail.InnerText
                                    Try
                                        iImageIndex = CInt(strImageIndex)
                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message, _
                                                        "Error occurred in EZPCBQuote; RepopulateMainFormFromXMLFile", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                    End Try
                                    ' Every top-level node with the matching Name is updated.
                                    ' tnSearchTreeNode ends as the last such node and is the
                                    ' parent used by the ChildNode entries that follow.
                                    For Each vDFMTreeNode As TreeNode In tvDFM.Nodes
                                        If vDFMTreeNode.Name = strName Then
                                            tnSearchTreeNode = vDFMTreeNode
                                            tnSearchTreeNode.ImageIndex = iImageIndex
                                            If blnExpanded Then
                                                tnSearchTreeNode.Expand()
                                            Else
                                                tnSearchTreeNode.Collapse()
                                            End If

                                        End If

                                    Next
                                ' Each ChildNode holds a Name and then an ImageIndex. The image is
                                ' applied when ImageIndex is read, so Name must come first.
                                Case "ChildNode"
                                    If xmlNodeDFMTreeViewChildDetail.HasChildNodes Then
                                        For Each xmlNodeDFMTreeViewGrandChildDetail As Xml.XmlNode In xmlNodeDFMTreeViewChildDetail.ChildNodes
                                            Select Case xmlNodeDFMTreeViewGrandChildDetail.Name
                                                Case "Name"
                                                    strChildName = xmlNodeDFMTreeViewGrandChildDetail.InnerText
                                                Case "ImageIndex"
                                                    strChildImageIndex = xmlNodeDFMTreeViewGrandChildDetail.InnerText
                                                    Try
                                                        iChildImageIndex = CInt(strChildImageIndex)
                                                    Catch ex As Exception
                                                        MessageBox.Show(ex.Message, _
                                                                        "Error occurred in EZPCBQuote; RepopulateMainFormFromXMLFile", _
                                                                        MessageBoxButtons.OK, _
                                                                        MessageBoxIcon.Error)
                                                    End Try
                                                    ' When no top-level node has been matched yet,
                                                    ' ChildNode entries are read but applied to nothing.
                                                    ' Every direct child with the matching Name gets the
                                                    ' image index.
                                                    If tnSearchTreeNode IsNot Nothing Then
                                                        For Each vDFMTreeNodeChild As TreeNode In tnSearchTreeNode.Nodes
                                                            If vDFMTreeNodeChild.Name = strChildName Then
                                                                vDFMTreeNodeChild.ImageIndex = iChildImageIndex
                                                            End If
                                                        Next
                                                    End If
                                            End Select
                                        Next
                                    End If

                            End Select


                        Next
                    End If
                Next
            End If
        End If
        ' Now Set the btnChangeGeographicRegion to Enabled = False
        btnChangeGeographicRegion.Enabled = False
        ' Done
        Return (strOK)
    End Function

    ''' <summary>
    ''' cbytDataFiles holds pairs: even indexes hold file names, and odd indexes hold the bytes for
    ''' the name before them. For example, [nameA, dataA, nameB, dataB] writes two files. Every
    ''' existing file directly in the folder is deleted first, and subfolders are not touched. The
    ''' folder must already exist, or GetFiles throws.
    ''' </summary>
    Private Sub WriteFilesToDirectoryFromByteArrayCollection(ByVal strDirectoryName As String, ByVal cbytDataFiles As Collection(Of Byte()))
        ' This method deletes the files in the given folder so they can be
        ' replaced. This assumes that all the stored data in the 
        ' folder should be replaced by the supplied data files.
        ' If this doesn't meet the application requirements, other
        ' methods should be employed.

        ' First, get references to the folder and its constituent files
        Dim diTempFiles As System.IO.DirectoryInfo = New DirectoryInfo(strDirectoryName)
        ' Holds the snapshot taken by GetFiles before deletion, so the new files written below are
        ' never in this list.
        Dim fiTempFiles As FileInfo()

        ' Get a reference to each file in that directory.
        fiTempFiles = diTempFiles.GetFiles()

        ' Delete the files in the folder to clean up from previous runs
        ' of the program.
        For Each fiTempFile As FileInfo In fiTempFiles
            ' A file that cannot be deleted only produces a message, and the remaining files are
            ' still processed.
            Try
                File.Delete(fiTempFile.FullName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Next

        Dim strDataFileName As String
        ' Second, we'll set up a save loop to save each of the data files
        ' to the folder (which has just been cleared)
        strDataFileName = ""
        ' With an odd Count, the last name has no matching data, so no file is written for it.
        For intLoop = 0 To cbytDataFiles.Count - 1
            ' get a reference to each data file
            Dim bytDataFile As Byte() = cbytDataFiles.Item(intLoop)
            ' The name is decoded with the encoding field and kept in strDataFileName until the
            ' next, odd, index supplies the content.
            If intLoop Mod 2 = 0 Then
                ' retieve the file name, convert from the bytDataFileName to
                ' the strDataFileName string 
                strDataFileName = encoding.GetString(bytDataFile)
            Else
                Try
                    ' write the data file into the directory
                    Dim strDataFilePath As String = strDirectoryName & "\" & strDataFileName
                    ' A decoded name that resolves outside strDirectoryName, such as "..\x.bin",
                    ' fails this check, and that file is skipped without any message.
                    If IsPathInsideFolder(strDirectoryName, strDataFilePath) Then
                        File.WriteAllBytes(strDataFilePath, bytDataFile)
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when strFilePath resolves to something strictly below strFolder. The
    ''' comparison ignores case and works on full paths after "." and ".." are resolved.
    ''' </summary>
    Private Function IsPathInsideFolder(ByVal strFolder As String, ByVal strFilePath As String) As Boolean
        ' The appended separator makes GetFullPath produce the folder with a trailing separator,
        ' so "C:\Data" becomes "C:\Data\".
        Dim strBase As String = Path.GetFullPath(strFolder & "\")
        ' Guarantees the trailing separator, so a sibling such as "C:\Data2\f" cannot pass the
        ' StartsWith test against "C:\Data".
        If Not strBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            strBase &= Path.DirectorySeparatorChar
        End If
        ' Resolving the target in the same way turns "C:\Data\..\x" into "C:\x", which then fails
        ' the prefix test against "C:\Data\".
        Dim strTarget As String = Path.GetFullPath(strFilePath)
        ' The length test rejects a path equal to the folder itself. "C:\Data\" has the same
        ' length as the base and returns False, while "C:\Data\a.bin" is longer and matches the
        ' prefix.
        Return strTarget.Length > strBase.Length AndAlso _
               strTarget.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
