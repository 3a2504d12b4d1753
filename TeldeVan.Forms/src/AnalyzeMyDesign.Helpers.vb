#Region " Imports "

Imports System.IO
Imports System.Xml
Imports System.Drawing.Printing
Imports System.Text
Imports System.Security.Cryptography
Imports System.Collections.ObjectModel
Imports Microsoft.VisualBasic
Imports TeldeVan.DFMControls

#End Region

Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

#Region " Methods Section "

#Region " Methods that Need to be Resolved "


    ''' <summary>
    ''' Parses two "value units" strings and returns them as {OK, Warning} doubles in the Warning
    ''' entry's units. Element 0 is the OK threshold and element 1 the warning threshold. Numbers
    ''' are always read with ciUS, not the rule set culture. For example, ("8 mil", "10 mil") has
    ''' equal units, so no conversion is done and the result is {8, 10}.
    ''' </summary>
    Private Function GetDoublesFromStringArray(ByVal astrStringsToConvert() As String) As Double()
        Dim strThresholdOK As String = ""
        Dim strThresholdWarning As String = ""
        Dim strOKUnits As String = ""
        Dim strWarningUnits As String = ""
        Dim dblOK As Double = 0
        Dim dblWarning As Double = 0
        strThresholdOK = astrStringsToConvert(0)
        strThresholdWarning = astrStringsToConvert(1)

        ' astrNextParts is a form-level array that several helpers reuse, so each Split here
        ' overwrites whatever an earlier caller left in it.
        astrNextParts = strThresholdOK.Split(" ")
        Try
            dblOK = UC.c2dbl(astrNextParts(0).Trim, ciUS)
            ' An upper bound above 1 means at least three parts, so a two-word unit is rebuilt
            ' with one space. For example, "5 sq mil" gives the units "sq mil". A bare number with
            ' no unit makes index 1 throw. The catch then shows the message and leaves the units
            ' as "".
            If astrNextParts.GetUpperBound(0) > 1 Then
                strOKUnits = astrNextParts(1).Trim & " " & astrNextParts(2).Trim
            Else
                strOKUnits = astrNextParts(1).Trim
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        astrNextParts = strThresholdWarning.Split(" ")
        Try
            ' Same parsing as the OK string above, applied to the warning string. A failure here
            ' likewise leaves dblWarning at 0 and strWarningUnits at "".
            dblWarning = UC.c2dbl(astrNextParts(0).Trim, ciUS)
            If astrNextParts.GetUpperBound(0) > 1 Then
                strWarningUnits = astrNextParts(1).Trim & " " & astrNextParts(2).Trim
            Else
                strWarningUnits = astrNextParts(1).Trim
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Dim adblBothValues(1) As Double
        ' Only the OK value is moved into the warning units. After this step both returned numbers
        ' share strWarningUnits and can be compared directly by the caller.
        If strOKUnits <> strWarningUnits Then
            dblOK = UC.ConvertNumber(dblOK, strOKUnits, strWarningUnits)
        End If
        adblBothValues(0) = dblOK
        adblBothValues(1) = dblWarning
        Return adblBothValues
    End Function

#End Region

#Region " Methods that Have Been Resolved "

    ''' <summary>
    ''' Tallies the top-level tree nodes by status icon. It shows the counts, posts a summary block
    ''' to the host through SetEZPCBQuoteProperty, and sets the buttons and the worst-case status
    ''' image. Child nodes are not counted, and nodes with any other image index fall into no tally.
    ''' </summary>
    Private Sub SetLabelCountsAndStatusImages()

        intOKQty = 0
        intWarningQty = 0
        intErrorQty = 0
        For Each tvDFMRuleSetNode As TreeNode In tvDFM.Nodes
            Select Case tvDFMRuleSetNode.ImageIndex
                Case DFM_Item.Check_OK
                    intOKQty += 1
                Case DFM_Item.Warning
                    intWarningQty += 1
                Case DFM_Item.Cross_Error
                    intErrorQty += 1
            End Select
        Next

        lblOKCount.Text = intOKQty.ToString
        lblWarningCount.Text = intWarningQty.ToString
        lblErrorCount.Text = intErrorQty.ToString

        Dim strMesg As String = ""
        strMesg = "***********************************************"
        ' Each line is queued with AddToPostEventCollection. Nothing is sent until the final
        ' PostEvent call, so that call must stay after all the lines.
        Call SetEZPCBQuoteProperty("AddToPostEventCollection", strMesg)
        strMesg = "DFM Rule Set Analyzer Results"
        Call SetEZPCBQuoteProperty("AddToPostEventCollection", strMesg)
        strMesg = "  Processed on " & DateTime.Now.ToString
        Call SetEZPCBQuoteProperty("AddToPostEventCollection", strMesg)
        strMesg = "  DFM Rule Set = " & strDFMRuleSetNameToCheck
        Call SetEZPCBQuoteProperty("AddToPostEventCollection", strMesg)
        strMesg = "    ErrorQty = " & intErrorQty.ToString
        Call SetEZPCBQuoteProperty("AddToPostEventCollection", strMesg)
        strMesg = "    WarningQty = " & intWarningQty.ToString
        Call SetEZPCBQuoteProperty("AddToPostEventCollection", strMesg)
        strMesg = "    OKQty = " & intOKQty.ToString
        Call SetEZPCBQuoteProperty("AddToPostEventCollection", strMesg)
        strMesg = "***********************************************"
        Call SetEZPCBQuoteProperty("AddToPostEventCollection", strMesg)
        Call SetEZPCBQuoteProperty("PostEvent", "True")

        btnGenerateReports.Enabled = True

        ' Getting a quote stays enabled whatever the result. Sending is enabled only when there
        ' are no errors. For example, 3 OK, 1 warning and 0 errors enables both buttons.
        If intErrorQty = 0 Then
            btnGetAQuote.Enabled = True
            btnSendToTeldeVan.Enabled = True
        Else
            btnSendToTeldeVan.Enabled = False
            btnGetAQuote.Enabled = True
        End If

        ' Errors outrank warnings. Any error gives Error_Blocking, otherwise any warning gives
        ' Warning, and only all-OK gives OK. The 3/1/0 example above yields Warning.
        If intErrorQty = 0 Then

            If intWarningQty = 0 Then
                intWorstCaseStatus = TeldeVan.DFMControls.ListViewStatusUC.StatusCodes.OK
            Else
                intWorstCaseStatus = TeldeVan.DFMControls.ListViewStatusUC.StatusCodes.Warning
            End If
        Else
            intWorstCaseStatus = TeldeVan.DFMControls.ListViewStatusUC.StatusCodes.Error_Blocking
        End If

        ' A status label keeps its previous image when its Show checkbox is cleared.
        If chkShow0.Checked Then
            lblStatus0.ImageIndex = intWorstCaseStatus
        End If

        If chkShow1.Checked Then
            lblStatus1.ImageIndex = intWorstCaseStatus
        End If

        If chkShow2.Checked Then
            lblStatus2.ImageIndex = intWorstCaseStatus
        End If

    End Sub


    ''' <summary>
    ''' Returns the leading number of a "value units" string, read in the rule set culture; the
    ''' units part is ignored. On a parse failure it shows the message and returns 0. For example,
    ''' "0.25 mm" returns 0.25.
    ''' </summary>
    Private Function CheckMargin(ByVal strStringToCheck As String) As Double

        astrNextParts = strStringToCheck.Split(" ")
        Dim dblMargin As Double = 0
        Try
            dblMargin = UC.c2dbl(astrNextParts(0).Trim, m_DFMRuleSetCulture)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return dblMargin

    End Function

    ''' <summary>
    ''' This function stores the DFM status in the form's XML file.
    ''' </summary>
    ''' <param name="Doc">This is the current DFM Rule Set Form.</param>
    ''' <param name="strDFMRuleSetName">This is the name of the current DFM Rule Set to be considered when setting the DFM status
    ''' in the form's XML file.</param>
    Private Sub SaveDFMStatusToXMLFile(ByVal Doc As XmlDocument, ByVal strDFMRuleSetName As String)

        ' The code treats getting the document element back as "DFMResults node not found" and
        ' then saves nothing.
        Dim xml_DFMResults As XmlNode = XMLReportFile.GetXMLNode(Doc, "AnalyzeMyDesign, DFMResults")
        If xml_DFMResults Is Doc.DocumentElement Then Exit Sub
        If xml_DFMResults.HasChildNodes Then
            ' Finds the first earlier DFMRuleSet entry whose Name child matches the rule set being
            ' saved. That entry is removed so each rule set keeps a single result block. Only that
            ' first match is removed.
            Dim intPreviousDFMResults As Integer = -1
            For intLoop = 0 To xml_DFMResults.ChildNodes.Count - 1
                xml_ChildNode = xml_DFMResults.ChildNodes.Item(intLoop)
                If xml_ChildNode.HasChildNodes Then
                    For Each xml_ItemChild As XmlNode In xml_ChildNode.ChildNodes
                        If xml_ItemChild.Name = "Name" Then
                            If xml_ItemChild.InnerText = strDFMRuleSetName Then
                                intPreviousDFMResults = intLoop
                                ' This Exit For leaves only the inner For Each over the entry's
                                ' children. The outer loop then removes the match just below.
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' The removal and the exit of the outer loop happen together. This is done before
                ' the index loop advances over a ChildNodes list that has just shrunk.
                If intPreviousDFMResults <> -1 Then
                    xml_DFMResults.RemoveChild(xml_DFMResults.ChildNodes.Item(intPreviousDFMResults))
                    Exit For
                End If
            Next
        End If
        ' Builds the replacement block as DFMRuleSet > Name plus one DFMRule (Name, Status) per
        ' top-level tree node. The tree node's Name, not its Text, is stored.
        Dim xml_DFMRuleSet As XmlElement = Doc.CreateElement("DFMRuleSet")
        Dim xml_RuleSetName As XmlElement = Doc.CreateElement("Name")
        xml_RuleSetName.InnerText = strDFMRuleSetName
        xml_DFMRuleSet.AppendChild(xml_RuleSetName)
        For Each tvDFMRuleSetNode As TreeNode In tvDFM.Nodes
            Dim xml_DFMRule As XmlElement = Doc.CreateElement("DFMRule")
            Dim xml_DFMRuleName As XmlElement = Doc.CreateElement("Name")
            xml_DFMRuleName.InnerText = tvDFMRuleSetNode.Name
            xml_DFMRule.AppendChild(xml_DFMRuleName)
            Dim xml_Status As XmlElement = Doc.CreateElement("Status")
            Select Case tvDFMRuleSetNode.ImageIndex
                Case DFM_Item.Check_OK
                    xml_Status.InnerText = "OK"
                Case DFM_Item.Warning
                    xml_Status.InnerText = "Warning"
                Case DFM_Item.Cross_Error
                    xml_Status.InnerText = "Error"
                ' For an unrecognised icon, a Status element is still appended, but with no text.
                Case Else
                    MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; " & _
                        "SaveDFMStatusToXMLFile;", "Alert to programmer!", MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            End Select
            xml_DFMRule.AppendChild(xml_Status)
            xml_DFMRuleSet.AppendChild(xml_DFMRule)
        Next
        xml_DFMResults.AppendChild(xml_DFMRuleSet)
        Try
            ' The host receives the form name and the whole document XML joined by "|". The XML is
            ' written back as a whole rather than as a patch.
            Call SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This function decrypts this form's XMZ file and returns the resulting XML format string to the
    ''' calling function.
    ''' </summary>
    ''' <param name="strXMZFileName">This is the name of this form's XMZ file.</param>
    ''' <returns>This function returns this form's XML format string.</returns>
    Private Function DecryptXMZFile(ByVal strXMZFileName As String) As String

        'Create a new instance of the RijndaelManaged class.
        Dim encAlgorithm As SymmetricAlgorithm = New RijndaelManaged
        Dim encPassword As String = "YOUR-ENCRYPTION-PASSPHRASE"

        Dim encSalt() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}

        Dim derivedPassword As New Rfc2898DeriveBytes(encPassword, encSalt)
        Dim keySize As Integer = 0
        Dim blockSize As Integer = 0
        Dim xml_String As String = ""
        Dim xml_FileStream As FileStream = Nothing
        Dim xml_CryptoStream As CryptoStream

        Try
            ' The smallest legal Rijndael key and block sizes are 128 bits, so both values come to
            ' 16 bytes.
            keySize = encAlgorithm.LegalKeySizes(0).MinSize / 8
            blockSize = encAlgorithm.LegalBlockSizes(0).MinSize / 8
            ' Key and IV are drawn one after the other from the same derivation object. Swapping
            ' these two calls would produce a different key and IV.
            encAlgorithm.Key = derivedPassword.GetBytes(keySize)
            encAlgorithm.IV = derivedPassword.GetBytes(blockSize)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Try
            xml_FileStream = New FileStream(strXMZFileName, FileMode.Open)
            ' A VB array bound is the upper index, so the buffer is one byte longer than the file.
            ' Decrypted output is never longer than the ciphertext, so the unused tail stays zero.
            Dim xml_Bytes(xml_FileStream.Length) As Byte
            xml_CryptoStream = New CryptoStream(xml_FileStream, encAlgorithm.CreateDecryptor, CryptoStreamMode.Read)

            xml_CryptoStream.Read(xml_Bytes, 0, xml_FileStream.Length)
            xml_String = encoding.GetString(xml_Bytes, 0, xml_Bytes.Length)
            If xml_CryptoStream IsNot Nothing Then
                xml_CryptoStream.Close()
            End If
            xml_FileStream.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If xml_FileStream IsNot Nothing Then
                xml_FileStream.Close()
            End If
        End Try

        ' Strips whitespace and the zero bytes left at the end of the buffer. This leaves only the
        ' decrypted text for XML loading.
        xml_String = xml_String.Trim.Trim(Chr(0))
        Return xml_String

    End Function

    ''' <summary>
    ''' Finds the copper layers marked Negative and exports the board outline geometry. It then
    ''' inserts that outline, at the given width, into each of those layers. The width string is
    ''' "value units", for example "10 mil".
    ''' </summary>
    Private Sub CopyBoardOutlineToNegativeCopperLayers(ByVal strOutlineWidth As String)

        WF_DFMResults("", "GetF10LayerNames")

        Dim strCopperLayerNumber As String = ""
        Dim strNegativeLayerNumberCollection As String = ""

        ' m_XMLString is parsed right after this request, so the request must come first.
        Call SetEZPCBQuoteProperty("GetXMLString", XMZFormName)

        Dim xml_Doc As New XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities.
        xml_Doc.XmlResolver = Nothing
        Try
            xml_Doc.LoadXml(m_XMLString)
        Catch ex As Xml.XmlException
            MessageBox.Show(ex.Message)
        End Try

        Dim xml_DFMRules As XmlNode = GetXMLNode(xml_Doc, "DFMRules, Identify_Layers")
        If xml_DFMRules Is xml_Doc.DocumentElement Then
            Exit Sub
        End If

        If xml_DFMRules.HasChildNodes Then
            ' Relies on each layer entry listing LayerName before LayerPolarity. LayerName sets
            ' strCopperLayerNumber, and LayerPolarity then reads it. Non-copper layers get "0", so
            ' their polarity is ignored.
            For Each xml_ChildNode As XmlNode In xml_DFMRules.ChildNodes
                If xml_ChildNode.HasChildNodes Then
                    For Each xml_GrandChild As XmlNode In xml_ChildNode.ChildNodes
                        Select Case xml_GrandChild.Name
                            Case "LayerName"
                                strCopperLayerNumber = "0"
                                If IsACopperLayer(xml_GrandChild.InnerText) Then
                                    strCopperLayerNumber = GetLayerNumberOf(xml_GrandChild.InnerText, cstrLayerNames)
                                End If
                            Case "LayerPolarity"
                                If strCopperLayerNumber <> "0" Then
                                    Select Case xml_GrandChild.InnerText
                                        Case "Positive"
                                            'LayerPolarity = Positive
                                        Case "Negative"
                                            ' Builds a comma-separated list of layer numbers. For
                                            ' example, negative layers 3 and 5 give "3, 5", which
                                            ' is passed unchanged to InsertElements.
                                            If strNegativeLayerNumberCollection = "" Then
                                                strNegativeLayerNumberCollection = strCopperLayerNumber
                                            Else
                                                strNegativeLayerNumberCollection = strNegativeLayerNumberCollection & ", " & strCopperLayerNumber
                                            End If
                                    End Select
                                End If
                        End Select
                    Next
                End If
            Next
        End If

        ' With no negative copper layer, no command is sent and the outline is left untouched.
        If strNegativeLayerNumberCollection <> "" Then

            Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
            WF_DFMResults("No", "SetLayerVisibility, On, " & strBoardOutlineLayerNumber)

            Dim strBoardOutlineGeometryFileName As String = "BoardOutlineGeometryFile.txt"
            WF_DFMResults("No", "ExportGeometryFile, " & strBoardOutlineGeometryFileName & ", " & strBoardOutlineLayerNumber)

            ' Splits at the first space. "10 mil" gives strWidth "10" and strWidthUnits "mil". The
            ' width is then converted to strVMEZUnits when those differ.
            Dim strWidthUnits As String = strOutlineWidth.Substring(strOutlineWidth.IndexOf(" "c) + 1).Trim
            Dim strWidth As String = strOutlineWidth.Substring(0, strOutlineWidth.IndexOf(" "c))
            Dim dblWidth As Double = 0
            Try
                dblWidth = UC.c2dbl(strWidth, m_DFMRuleSetCulture)
                If strVMEZUnits <> strWidthUnits Then
                    dblWidth = UC.ConvertNumber(dblWidth, strWidthUnits, strVMEZUnits)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' Reads the geometry file exported just above from TempDirectory. The export therefore
            ' has to come before this step.
            UC.InsertElements(TempDirectory & "\" & strBoardOutlineGeometryFileName, _
                strNegativeLayerNumberCollection, strVMEZUnits, dblWidth, "Scratch")

            ' The earlier commands in this sequence pass "No", and only this closing call passes
            ' "Yes".
            WF_DFMResults("Yes", "")

        End If

    End Sub

    ''' <summary>
    ''' Returns False only for the nine listed non-copper layer names. Any other name, including an
    ''' unknown or empty one, counts as copper.
    ''' </summary>
    Private Function IsACopperLayer(ByVal strLyrName As String) As Boolean

        Dim blnIsACopperLayer As Boolean = False

        Select Case strLyrName

            Case "BoardOutline"
            Case "PlatedDrills"
            Case "NonPlatedDrills"
            Case "PlatedInternalRouts"
            Case "NonPlatedInternalRouts"
            Case "TopSilkScreen"
            Case "BottomSilkScreen"
            Case "TopSolderMask"
            Case "BottomSolderMask"

            Case Else
                blnIsACopperLayer = True

        End Select

        Return blnIsACopperLayer

    End Function

    ''' <summary>
    ''' This function The GetDrillRoutSpecs function gets the selected drill types information
    ''' from EZPCBQuote and returns the following string collection to the calling function.
    ''' </summary>
    ''' <remarks>
    ''' 1)  ContainsPlatedThroughHoles
    ''' 2)  ContainsNonPlatedThroughHoles
    ''' 3)  ContainsPlatedInternalRouts
    ''' 4)  ContainsNonPlatedInternalRouts
    ''' 
    ''' </remarks>
    Private Function GetDrillRoutSpecs() As Collection(Of String)

        ' Each entry has the form "Name = value". For example,
        ' <ContainsPlatedThroughHoles>True</ContainsPlatedThroughHoles> becomes
        ' "ContainsPlatedThroughHoles = True".
        Dim strDrillRoutSpecs As New Collection(Of String)

        Call SetEZPCBQuoteProperty("GetXMLString", XMZFormName)

        Dim xml_Doc As New XmlDocument
        xml_Doc.XmlResolver = Nothing
        Try
            xml_Doc.LoadXml(m_XMLString)
        Catch ex As Xml.XmlException
            MessageBox.Show(ex.Message)
        End Try

        ' A single "Error" entry is returned when the Select_Specs node is missing or empty.
        ' Callers must check for it before reading the flags.
        Dim xml_DFMRules As XmlNode = XMLReportFile.GetXMLNode(xml_Doc, "DFMRules, Select_Specs")
        If xml_DFMRules Is xml_Doc.DocumentElement Then
            strDrillRoutSpecs.Add("Error")
            Return strDrillRoutSpecs
        End If
        If xml_DFMRules.HasChildNodes Then
            For Each xml_ChildNode As XmlNode In xml_DFMRules.ChildNodes
                Select Case xml_ChildNode.Name
                    ' SelectedSpec is skipped without adding an entry.
                    Case "SelectedSpec"
                    Case "ContainsPlatedThroughHoles"
                        strDrillRoutSpecs.Add("ContainsPlatedThroughHoles = " & xml_ChildNode.InnerText)
                    Case "ContainsNonPlatedThroughHoles"
                        strDrillRoutSpecs.Add("ContainsNonPlatedThroughHoles = " & xml_ChildNode.InnerText)
                    Case "ContainsPlatedInternalRouts"
                        strDrillRoutSpecs.Add("ContainsPlatedInternalRouts = " & xml_ChildNode.InnerText)
                    Case "ContainsNonPlatedInternalRouts"
                        strDrillRoutSpecs.Add("ContainsNonPlatedInternalRouts = " & xml_ChildNode.InnerText)
                    ' Unknown child names show a message, and the loop carries on with the rest.
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in DFMUserControl; " & _
                            "GetDrillRoutSpecs;", "Alert to programmer!", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
                End Select
            Next
        Else
            strDrillRoutSpecs.Add("Error")
            Return strDrillRoutSpecs
        End If

        Return strDrillRoutSpecs

    End Function


    ''' <summary>
    ''' Reads from the form's Doc field, not a freshly loaded copy. Returns "" when nothing is
    ''' found.
    ''' </summary>
    Private Function GetCopperWeight() As String

        Dim strWeightsReturned As String = ""

        Dim xml_DFMRules As XmlNode = GetXMLNode(Doc, "DFMRules, General_PCB_Info")
        If xml_DFMRules IsNot Doc.DocumentElement Then
            If xml_DFMRules.HasChildNodes Then
                For Each xml_ChildNode As XmlNode In xml_DFMRules.ChildNodes
                    ' Takes the first CopperWeight child that exists. Only if it is absent or
                    ' empty does the method fall back to the separate outer and inner weights
                    ' below.
                    If xml_ChildNode.Name = "CopperWeight" Then
                        Try
                            strWeightsReturned = xml_ChildNode.InnerText
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
        If strWeightsReturned = "" Then
            If xml_DFMRules IsNot Doc.DocumentElement Then
                If xml_DFMRules.HasChildNodes Then
                    ' Outer and inner weights are joined in document order with " | ". For
                    ' example, outer "1 oz" and inner "0.5 oz" give "Outer 1 oz | Inner 0.5 oz".
                    For Each xml_ChildNode As XmlNode In xml_DFMRules.ChildNodes
                        If xml_ChildNode.Name = "CopperWeight_Outer" Then
                            If strWeightsReturned = "" Then
                                strWeightsReturned = "Outer " & xml_ChildNode.InnerText
                            Else
                                strWeightsReturned = strWeightsReturned & " | Outer " & xml_ChildNode.InnerText
                            End If
                        End If
                        If xml_ChildNode.Name = "CopperWeight_Inner" Then
                            If strWeightsReturned = "" Then
                                strWeightsReturned = "Inner " & xml_ChildNode.InnerText
                            Else
                                strWeightsReturned = strWeightsReturned & " | Inner " & xml_ChildNode.InnerText
                            End If
                        End If
                    Next
                End If
            End If
        End If

        Return strWeightsReturned

    End Function

    ''' <summary>
    ''' Fills the message list with one line per child of the rule's Status_Message node. A
    ''' placeholder is shown when the rule is not found or has no message.
    ''' </summary>
    Private Sub UpdateStatusMessage(ByVal strDFMRuleName As String)

        ' A nonzero Count converts to True, so the list is cleared only when it has items.
        If lstStatusMessage.Items.Count Then
            lstStatusMessage.Items.Clear()
        End If
        Dim strStatusMessage As String = ""
        Dim xml_DFMRule As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, strDFMRuleName)
        If xml_DFMRule IsNot Nothing Then
            If xml_DFMRule.HasChildNodes Then
                For Each xml_ChildNode In xml_DFMRule.ChildNodes
                    If xml_ChildNode.Name = "Status_Message" Then
                        If xml_ChildNode.HasChildNodes Then
                            For Each xml_StatusMessageParagraph As Xml.XmlNode In xml_ChildNode.ChildNodes
                                lstStatusMessage.Items.Add(xml_StatusMessageParagraph.InnerText)
                            Next
                        End If
                    End If
                Next
            End If
        End If
        If lstStatusMessage.Items.Count = 0 Then
            lstStatusMessage.Items.Add("No Status Message Available")
        End If

    End Sub

    ''' <summary>
    ''' Returns "OK", "Error" or the given strErrorOrWarning for a hole spacing. The hole diameters
    ''' decide whether the Low or the High minimum-spacing threshold applies.
    ''' </summary>
    Private Function HighOrLowHoleSpacingErrorOrWarning(ByVal strHS As String, ByVal strHD1 As String, _
        ByVal strHD2 As String, ByVal strErrorOrWarning As String) As String

        'Rounding effects near-edge cases and their assumption that (Hole Spacing = Minimum Hole Spacing)
        'is not OK (warning) when you have outlying High/Low hole diameters.
        'This caused additional False-Positive warnings when performing DFM Rule Set Analysis.
        Dim strThresholdOK As String = ""
        Dim adblBothValues(1) As Double
        Dim strBothValues(1) As String

        Dim strStatus As String = "OK"
        Dim HoleDiameter1 As Double = 0
        Dim HoleDiameter2 As Double = 0
        Dim HR_Low_Min As Double = 0
        Dim HR_Low_Max As Double = 0
        Dim HR_High_Min As Double = 0
        Dim HR_High_Max As Double = 0

        'Gather data for calculations
        astrNextParts = strHD1.Split(" ")
        ' Each diameter is "value units" and is converted into the rule set's geometry units so it
        ' can be compared with the hole ranges.
        Dim HD1_Units As String = astrNextParts(1).Trim
        HoleDiameter1 = UC.c2dbl(astrNextParts(0).Trim, m_DFMRuleSetCulture)
        If HD1_Units <> m_DFMRuleSetUnits_Geometry Then
            HoleDiameter1 = UC.ConvertNumber(HoleDiameter1, HD1_Units, m_DFMRuleSetUnits_Geometry)
        End If
        astrNextParts = strHD2.Split(" ")
        Dim HD2_Units As String = astrNextParts(1).Trim
        HoleDiameter2 = UC.c2dbl(astrNextParts(0).Trim, m_DFMRuleSetCulture)
        If HD2_Units <> m_DFMRuleSetUnits_Geometry Then
            HoleDiameter2 = UC.ConvertNumber(HoleDiameter2, HD2_Units, m_DFMRuleSetUnits_Geometry)
        End If
        ' Expects a range such as "0.2 - 0.5 mm". Split("-") gives "0.2 " and " 0.5 mm". The
        ' second part, split on spaces, gives "", "0.5" and "mm", so index 1 holds the maximum.
        ' Range values are not unit-converted.
        astrNextParts = m_HoleRangeLow.Split("-")
        HR_Low_Min = UC.c2dbl(astrNextParts(0).Trim, m_DFMRuleSetCulture)
        astrNextParts = astrNextParts(1).Split(" ")
        HR_Low_Max = UC.c2dbl(astrNextParts(1).Trim, m_DFMRuleSetCulture)

        astrNextParts = m_HoleRangeHigh.Split("-")
        HR_High_Min = UC.c2dbl(astrNextParts(0).Trim, m_DFMRuleSetCulture)
        astrNextParts = astrNextParts(1).Split(" ")
        HR_High_Max = UC.c2dbl(astrNextParts(1).Trim, m_DFMRuleSetCulture)

        '-----------------------------------------------------------------------------
        '***********************Determine If High or Low***************************
        Dim strHighOrLow As String = ""
        ' Any diameter below the low range's minimum, or above the high range's maximum, returns
        ' "Error" below. This happens even when only a warning check was requested.
        If HoleDiameter1 < HR_Low_Min Then
            strHighOrLow = "Outside"
        End If
        If HoleDiameter2 < HR_Low_Min Then
            strHighOrLow = "Outside"
        End If
        If HoleDiameter1 > HR_High_Max Then
            strHighOrLow = "Outside"
        End If
        If HoleDiameter2 > HR_High_Max Then
            strHighOrLow = "Outside"
        End If
        If strHighOrLow = "Outside" Then
            'Do Nothing
        Else
            ' High applies only when both diameters are strictly above the high range's minimum;
            ' everything else is Low. With a low range of 0.2-0.5 and a high range of 0.5-6.0,
            ' diameters 0.8 and 1.0 give High, and 0.3 and 1.0 give Low.
            If HoleDiameter1 > HR_High_Min And HoleDiameter2 > HR_High_Min Then
                strHighOrLow = "High"
            Else
                strHighOrLow = "Low"
            End If
        End If

        '********************************************************************************
        '***********************Get Threshold Values to Check Against********************
        Dim strThresholdErr As String = ""

        If strHighOrLow = "Outside" Then
            Return "Error"
        End If

        If strHighOrLow = "Low" Then
            Select Case strErrorOrWarning
                Case "Error"
                    strThresholdErr = UC.MinimumHoleSpacing_Low_Error
                Case "Warning"
                    strThresholdErr = UC.MinimumHoleSpacing_Low_Warning
            End Select
        Else
            Select Case strErrorOrWarning
                Case "Error"
                    strThresholdErr = UC.MinimumHoleSpacing_High_Error
                Case "Warning"
                    strThresholdErr = UC.MinimumHoleSpacing_High_Warning
            End Select
        End If

        ' GetDoublesFromStringArray converts the spacing into the threshold's units. Both numbers
        ' can then be compared directly.
        strThresholdOK = GetMyValueFromString(strHS, m_DFMRuleSetCulture)
        strThresholdErr = GetMyValueFromString(strThresholdErr, m_DFMRuleSetCulture)
        strBothValues(0) = strThresholdOK
        strBothValues(1) = strThresholdErr
        adblBothValues = GetDoublesFromStringArray(strBothValues)
        Dim dblOK As Double = adblBothValues(0)
        Dim dblErr As Double = adblBothValues(1)

        '********************************************************************************
        '**************Check value to determine OK, Warning, or Error*******************
        'We assume that if we go outside of the threshold, that we have given a warning.
        If dblOK < dblErr Then
            ' A spacing below the threshold is reported only when it differs by more than
            ' strAllowableErrorPercentage. A near-equal value is OK, and a spacing at or above the
            ' threshold is always OK.
            If Not UC.ValuesAreCloseEnough(strAllowableErrorPercentage, dblOK, dblErr) Then
                Return strErrorOrWarning
            Else
                Return "OK"
            End If
        Else
            Return strStatus
        End If
        '********************************************************************************
    End Function


    ''' <summary>
    ''' Runs two conversion passes, "Default" then "Smallest", over the board outline and any
    ''' internal rout layers the flags enable. Each layer is copied before it is converted.
    ''' InitializeLayerNumbers runs before the first pass, between the passes and after the last, so
    ''' each pass starts from fresh temporary layers.
    ''' </summary>
    Private Sub ConvertAllRoutData()

        Call InitializeLayerNumbers()
        Call CopyMyLayer("BoardOutline")
        If blnContainsNonPlatedInternalRouts Then Call CopyMyLayer("NonPlatedInternalRouts")
        If blnContainsPlatedInternalRouts Then Call CopyMyLayer("PlatedInternalRouts")
        Call ConvertDataToRoutPaths("BoardOutline", "Default")
        If blnContainsNonPlatedInternalRouts Then Call ConvertDataToRoutPaths("NonPlatedInternalRouts", "Default")
        If blnContainsPlatedInternalRouts Then Call ConvertDataToRoutPaths("PlatedInternalRouts", "Default")
        Call InitializeLayerNumbers()

        Call CopyMyLayer("BoardOutline")
        If blnContainsNonPlatedInternalRouts Then Call CopyMyLayer("NonPlatedInternalRouts")
        If blnContainsPlatedInternalRouts Then Call CopyMyLayer("PlatedInternalRouts")
        Call ConvertDataToRoutPaths("BoardOutline", "Smallest")
        If blnContainsNonPlatedInternalRouts Then Call ConvertDataToRoutPaths("NonPlatedInternalRouts", "Smallest")
        If blnContainsPlatedInternalRouts Then Call ConvertDataToRoutPaths("PlatedInternalRouts", "Smallest")
        Call InitializeLayerNumbers()

    End Sub

    ''' <summary>
    ''' Places one temporary layer and three rout layers directly after the existing layers. With 12
    ''' layers, the temporary layer is 13, the board outline is 14, non-plated routs are 15 and
    ''' plated routs are 16.
    ''' </summary>
    Private Sub InitializeLayerNumbers()

        ' Zero means no temporary layers exist yet, so the first call deletes nothing. Later calls
        ' delete the four-layer block, for example "13-16", and request the layer names again.
        If intTempLayerNumber <> 0 Then
            Dim strLayersToDelete As String = ""

            strLayersToDelete = intTempLayerNumber.ToString _
                 & "-" & (intTempLayerNumber + 3).ToString
            WF_DFMResults("", "DeleteData, " & strLayersToDelete)
            WF_DFMResults("", "GetF10LayerNames")
        End If

        ' The count is read after the layer names are requested again, so the new numbers follow
        ' whatever layers remain.
        intTempLayerNumber = cstrLayerNames.Count + 1
        strTempLayerNumber = intTempLayerNumber.ToString

        intRoutLayerNumber_BoardOutline = intTempLayerNumber + 1
        intRoutLayerNumber_NonPlatedInternalRouts = intTempLayerNumber + 2
        intRoutLayerNumber_PlatedInternalRouts = intTempLayerNumber + 3

        strRoutLayerNumber_BoardOutline = intRoutLayerNumber_BoardOutline.ToString
        strRoutLayerNumber_NonPlatedInternalRouts = intRoutLayerNumber_NonPlatedInternalRouts.ToString
        strRoutLayerNumber_PlatedInternalRouts = intRoutLayerNumber_PlatedInternalRouts.ToString

    End Sub

#End Region


#End Region

End Class
