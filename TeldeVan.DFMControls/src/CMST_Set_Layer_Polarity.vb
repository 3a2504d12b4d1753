Imports System.IO
Imports System.Collections.ObjectModel

'Note: this file is called two different things at two different times:
' Set_Layer_Polarity when the constraint is being added.
' CMST_Set_Layer_Polarity when the constraint is being used.

Partial Public Class CMST_Set_Layer_Polarity
    Inherits DFMUserControl

    Private swSW As Stopwatch = New Stopwatch
    Private strSelectedSpec As String = ""
    Private cstrDrillRoutSpecs As New Collection(Of String)
    ''' <summary>
    ''' This is set on the first load and read only by the combo handler.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Private cstrLayerNames As New System.Collections.ObjectModel.Collection(Of String)

    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        If blnMeLoadedAlready = False Then
            Exit Sub
        End If
    End Sub

    Private Sub SCQT_Set_Plane_Polarity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        'all this sub does is start things off
        If blnMeLoadedAlready = False Then
            blnMeLoadedAlready = True
        End If
        ' DrawControls must run before InitializeComboBoxes, which finds the combos in pnlBottom
        ' by name.
        DrawControls()
        InitializeComboBoxes()
        SetEZPCBQuoteProperty("BackButtonStatus", "Disabled")
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
        ' The command name matches the GetF10LayerNames case in ProcessDFMResults, which refills
        ' cstrLayerNames.
        WF_DFMResults("", "GetF10LayerNames")
        WF_DFMResults("Yes", "")
        Me.DFMStatus = "OK"
        SetEZPCBQuoteProperty("Advance", "False")

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        Me.AutoOrManual = strAutoOrManual
        Me.StopAfter = strStopAfter
        Me.DFMTitle = strDFMTitle
    End Sub

    Private Sub DrawControls()
        strSelectedSpec = GetSelectedSpec()
        Dim ctyp As New Collection(Of String)
        ctyp = GetLayerNames(strSelectedSpec)
        ' Returning before the Clear below leaves any controls from an earlier call on the panel.
        If ctyp.Count = 0 Then
            'we are probably not coming from Specs_Required, but from something else that would
            'be an error. So get outta here!
            Exit Sub
        End If
        ' Layout is suspended while the rows are added, and resumed once at the end.
        Me.pnlBottom.SuspendLayout()
        If (Me.pnlBottom.Controls.Count <> 0) Then Me.pnlBottom.Controls.Clear()

        Dim intLabelHeight As Integer = 22
        Dim intLabelWidth As Integer = 120
        Dim intLabelLeft As Integer = 27
        Dim intLabelTop As Integer = 3

        Dim intCBHeight As Integer = 21
        Dim intCBWidth As Integer = 120
        Dim intCBLeft As Integer = 150
        Dim intCBTop As Integer = 3
        Const intStep As Integer = 25 'distance between top of each label or comboBox

        Dim strPrevLayer As String = ""

        For intLoop = 0 To ctyp.Count - 1
            Select Case ctyp.Item(intLoop)
                Case "Board Outline", "Plated Drills", "NonPlated Drills", _
                        "Plated Internal Routs", "NonPlated Internal Routs"
                    'these cases are skipped in this control
                Case Else


                    Dim lbl As New Label
                    lbl.Name = "lbl" & ctyp.Item(intLoop).Replace(" ", "")
                    lbl.Parent = Me.pnlBottom
                    lbl.Left = intLabelLeft
                    lbl.Height = intLabelHeight
                    lbl.Width = intLabelWidth
                    ' Top comes from the index in ctyp, so each skipped layer still takes up a
                    ' 25-pixel row. For example, item 4 sits at 3 + 4 * 25 = 103.
                    lbl.Top = intLabelTop + (intLoop * intStep)
                    lbl.ForeColor = SystemColors.ControlText
                    Select Case lbl.Name
                        Case "lblPlatedDrills"
                            lbl.BackColor = Color.PaleGoldenrod
                        Case "lblNonPlatedDrills"
                            lbl.BackColor = Color.PaleTurquoise
                        Case "lblPlatedInternalRouts"
                            lbl.BackColor = Color.AliceBlue
                        Case "lblNonPlatedInternalRouts"
                            lbl.BackColor = Color.BlanchedAlmond
                        Case "lblTopSilkScreen", "lblBottomSilkScreen"
                            lbl.BackColor = Color.White
                        Case "lblTopSolderMask", "lblBottomSolderMask"
                            lbl.BackColor = Color.FromArgb(192, 255, 192)
                        Case Else
                            'copper.
                            lbl.BackColor = Color.FromArgb(255, 192, 192)
                    End Select
                    lbl.Text = ctyp.Item(intLoop)
                    lbl.TextAlign = ContentAlignment.MiddleCenter
                    Dim cbo As New ComboBox
                    ' Spaces are removed so that the same name works as a control name and as an
                    ' XML element name. For example, "Top Copper" becomes "cboTopCopper".
                    cbo.Name = "cbo" & ctyp.Item(intLoop).Replace(" ", "")
                    cbo.Parent = Me.pnlBottom
                    cbo.Left = intCBLeft
                    cbo.Height = intCBHeight
                    cbo.Width = intCBWidth
                    cbo.Top = intCBTop + (intLoop * intStep)


                    cbo.MaxDropDownItems = 15
                    cbo.DropDownWidth = 120
                    ' DropDownList limits the choice to "Positive" or "Negative", the only two
                    ' values InitializeComboBoxes accepts.
                    cbo.DropDownStyle = ComboBoxStyle.DropDownList
                    cbo.Items.Add("Positive")
                    cbo.Items.Add("Negative")
            End Select
        Next

        Me.pnlBottom.ResumeLayout()
    End Sub

    Private Sub InitializeComboBoxes()
        'initializes the comboBox to what text is stored in the Identify_Layers section in the 
        'report file.  

        Dim cbo As ComboBox = Nothing

        Dim xn As Xml.XmlNode  'child node of each layer node.

        Dim xdoc As New Xml.XmlDocument 'this component represents the entire model in xml format.
        xdoc = GetXMLDocument(Me.XMZFormName)
        Dim xLayersNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xdoc, "DFMRules, Identify_Layers")
        Dim strLayer As String = ""
        Dim strLayerPolarity As String = ""
        Dim strCBOName As String = ""
        ' Getting the document element back is treated as having no Identify_Layers data, so every
        ' combo stays unselected.
        If xLayersNode Is xdoc.DocumentElement Then
            'Nothing to do, saved with doc being set to blank

        Else
            If xLayersNode.HasChildNodes Then
                For Each xLayerNode As Xml.XmlNode In xLayersNode.ChildNodes
                    If xLayerNode.Name = "Layer" Then
                        strLayer = ""
                        strLayerPolarity = ""
                        For Each xn In xLayerNode.ChildNodes
                            Select Case xn.Name
                                Case "LayerName"
                                    strLayer = xn.InnerText
                                Case "LayerPolarity"
                                    strLayerPolarity = xn.InnerText
                                Case Else
                            End Select
                            ' This test sits inside the child loop, so it fires as soon as both
                            ' values are seen and again for each later child of the same layer.
                            If strLayer <> "" AndAlso strLayerPolarity <> "" Then
                                'populate this cbo
                                strCBOName = "cbo" & strLayer  'this is the control name
                                For Each ctl As Control In Me.pnlBottom.Controls
                                    ' This compares the exact type name, so only plain ComboBox
                                    ' controls are matched, not subclasses.
                                    If ctl.GetType.Name = "ComboBox" Then
                                        cbo = CType(ctl, ComboBox)
                                        If cbo.Name = strCBOName Then
                                            'then this is the comboBox
                                            Select Case strLayerPolarity
                                                Case "Positive"
                                                    cbo.SelectedItem = "Positive"
                                                Case "Negative"
                                                    cbo.SelectedItem = "Negative"
                                                ' Any other stored text leaves the combo unselected
                                                ' after the message.
                                                Case Else
                                                    MessageBox.Show("Additional cases need to be handled in SCQT_Set_Copper_Layer_Polarity; InitializeComboBoxes;", _
                                                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End Select
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub SetLayerColors()

        SetEZPCBQuoteProperty("SetLayerColors", "")

    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strCommand As String = ""
        Dim strAddlInfo As String = ""
        Dim strThirdInfo As String = ""

        ' Only the first two comma-separated fields are used. For example, "GetElementCounts,
        ' False, False, All" gives the command "GetElementCounts" and the extra info "False".
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strArray() As String = DoDFM_EventArgument.Split(","c)  'Note that the array will go from 0 to x.
            strCommand = strArray(0).Trim
            strAddlInfo = strArray(1).Trim
        Else
            strCommand = DoDFM_EventArgument
        End If

        Select Case strCommand
            Case "GetF10LayerNames"
                'clear collection
                If Me.cstrLayerNames.Count <> 0 Then
                    Me.cstrLayerNames.Clear()
                End If
                ' The collection is replaced by the new result, and SetLayerPolarities in
                ' UpdateFormReport reads this field.
                Me.cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetUnits"
                Dim [cstr] As New System.Collections.ObjectModel.Collection(Of String)
                [cstr] = ReadDFMResultsFile(strReturnedFromVMEZQ)
                'GetUnits returns only one value, the units.
                strVMEZUnits = [cstr].Item(0).Trim
                Select Case strVMEZUnits
                    ' Only "inch" is shortened; any other unit is kept as returned.
                    Case "inch"
                        strVMEZUnits = "in"
                End Select

            Case "LoadBinFile"
                'delete the temporary bin file.
                Dim strTempBinFile As String = TempDirectory & "\Temp.bin"
                ' A failed delete is shown to the user and processing goes on.
                Try
                    If File.Exists(strTempBinFile) Then File.Delete(strTempBinFile)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Case "RemoveRedundantElements"
                Dim [cstr] As New System.Collections.ObjectModel.Collection(Of String)
                [cstr] = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Element counts are requested again after the redundant elements have been
                ' removed.
                WF_DFMResults("", "GetElementCounts, False, False, All")
                If [cstr].Count <> 0 Then
                    SaveRedundantData([cstr])
                End If

            Case "GetElementCounts"
                Dim [cstr] As New System.Collections.ObjectModel.Collection(Of String)
                [cstr] = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Dim strInfo As String = ""
                For Each strNext In [cstr]
                    strInfo &= ControlChars.CrLf & "ElementCounts Results = " & strNext
                Next

            Case Else
        End Select
    End Sub

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'Called when user clicks Next.
        ReorderViewMasterEZFiles() 'to enable all output to have same order of layers.
        Dim cstrLayersToRedraw As New System.Collections.ObjectModel.Collection(Of String)

        'In the old code, there was a section "Fix the mapping of the layer names in each BIN file".
        'That entire step has be taken care of automatically now in FinishMeUpVMEZ and FinishMeUpF10.
        WF_DFMResults("No", "RemoveRedundantElements, All")
        Dim xdoc As New Xml.XmlDocument 'this component represents the entire model in xml format.
        xdoc = GetXMLDocument(Me.XMZFormName)
        Dim xNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xdoc, "DFMRules, Set_Layer_Polarity")
        Dim cboComboBox As ComboBox = Nothing
        Dim strCondenseControlName_AddRemoveLayers As String = ""
        Dim xel As Xml.XmlElement
        If xNode.HasChildNodes Then
            ' RemoveAll drops the child nodes and the attributes, so layers no longer shown leave
            ' no old entries behind.
            xNode.RemoveAll() 'clear old information
        End If
        For Each ctl As Control In Me.pnlBottom.Controls
            If ctl.GetType.Name = "ComboBox" Then
                cboComboBox = CType(ctl, ComboBox)
                ' The name always starts with "cbo", so index 3 is the first character of the
                ' layer name. XML element names cannot start with a digit, so such names get a
                ' "Layer" prefix. For example, "cbo2" gives the element "Layer2", while
                ' "cboTopCopper" gives "TopCopper".
                strCondenseControlName_AddRemoveLayers = cboComboBox.Name.Substring(3, 1)
                If Char.IsDigit(CChar(strCondenseControlName_AddRemoveLayers)) Then
                    xel = xdoc.CreateElement("Layer" & cboComboBox.Name.Substring(3))
                Else
                    xel = xdoc.CreateElement(cboComboBox.Name.Substring(3))
                End If

                ' With no selection, the element is still written, but left empty.
                If cboComboBox.SelectedItem IsNot Nothing Then xel.InnerText = cboComboBox.SelectedItem.ToString
                xNode.AppendChild(xel)

            End If
        Next

        Dim xn As Xml.XmlNode  'child node of each layer node.

        'Set the polarities of the layers
        Dim xLayersNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xdoc, "DFMRules, Identify_Layers")
        Dim strLayer As String = ""
        Dim strLayerName As String = "" 'layer name
        If xLayersNode Is xdoc.DocumentElement Then
            'Then nothing to do. Indeterminate.
        Else
            If xLayersNode.HasChildNodes Then
                For Each xLayerNode As Xml.XmlNode In xLayersNode.ChildNodes
                    If xLayerNode.HasChildNodes Then
                        For Each xn In xLayerNode.ChildNodes
                            Select Case xn.Name
                                Case "LayerName"
                                    strLayerName = xn.InnerText
                                ' LayerName must come before LayerPolarity inside each layer node.
                                ' Otherwise strLayerName still holds the previous layer's name,
                                ' and the wrong combo is read.
                                Case "LayerPolarity"
                                    'Grab the polarity y combo box, which holds the possibly changed text, and put 
                                    'that in the polarity variable.
                                    xn.InnerText = "" 'erase
                                    ' The polarity is blanked first, so a layer with no matching
                                    ' combo, or with nothing selected, is saved empty.
                                    For Each ctl As Control In Me.pnlBottom.Controls
                                        If ctl.GetType.Name = "ComboBox" Then
                                            cboComboBox = CType(ctl, ComboBox)
                                            ' This matches only when the stored LayerName has no
                                            ' spaces, because the combo names were built with
                                            ' spaces removed.
                                            If cboComboBox.Name.Substring(3) = strLayerName Then
                                                If cboComboBox.SelectedItem IsNot Nothing Then xn.InnerText = cboComboBox.SelectedItem.ToString
                                                Exit For
                                            End If
                                        End If
                                    Next
                                Case Else
                            End Select
                        Next
                    End If
                Next
            End If
        End If
        ' The form name and the whole document travel in one string, separated by "|".
        SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xdoc.InnerXml)
        ' This request refreshes cstrLayerNames, through the GetF10LayerNames case, for the
        ' SetLayerPolarities call below.
        WF_DFMResults("", "GetF10LayerNames")
        SetLayerPolarities(cstrLayerNames) 'This routine changes all bin files to proper polarities. Since it cycles thru 
        'all bin files, there is nothing more to do, ie: the layers don't need to be redrawn. And since layers don't need
        'to be redrawn, there is nothing to do for the f10 file.
        SetLayerColors()

        WF_DFMResults("", "GetUnits")
        SetEZPCBQuoteProperty("SaveVMEZData", "")
        WF_DFMResults("Yes", "")

    End Sub

End Class
