Imports System.Collections.ObjectModel

Public Class CMST_Hole_Density
  Dim blnMeLoadedAlready As Boolean = False
  Dim blnSurchargeAccepted As Boolean = False
  Dim cstrLayerNames As Collection(Of String) = New Collection(Of String)
  Dim strDrillLayerNumber As String = ""
  Dim strDrillLayerName As String = ""
  Dim astrDFMRule_HoleDensityParts() As String
  Dim strHoleDensityRequirement As String = ""
  Dim dblHoleDensityRequirement As Double = 0.0#
  Dim strDFMRule_HoleDensityUnits As String = ""
  Dim cstrHoleDensity As New Collection(Of String)
  Dim cstrDrillRoutSpecs As New Collection(Of String)
  ''' <summary>
  ''' Starts True and changes only when GetDrillRoutSpecs reports this key. Nothing resets these
  ''' flags, so each check reuses the previous check's value if the key is missing.
  ''' </summary>
  Dim blnContainsPlatedThroughHoles As Boolean = True
  Dim blnContainsNonPlatedThroughHoles As Boolean = False
  Dim blnContainsPlatedInternalRouts As Boolean = False
  Dim blnContainsNonPlatedInternalRouts As Boolean = False

#Region "Basic Button EventHandler"
  Private Sub AddEventHandlers()
    AddHandler btn10PercentSurchargeOK.Click, AddressOf btnButton_Click
    AddHandler btnReCheck.Click, AddressOf btnButton_Click
  End Sub
  Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
    Dim btn As Button
    btn = CType(sender, Button)

    Select Case btn.Name
      Case "btn10PercentSurchargeOK"
        lblStatus.ImageIndex = 0
        ' Nothing in this class sets this back to False. Once accepted, it stays True for later
        ' saves even if a recheck passes.
        blnSurchargeAccepted = True
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        ' Auto mode advances to the next step unless this step is the one to stop after.
        If AutoOrManual = "Auto" Then
          If Not StopAfter = DFMTitle Then
            SetEZPCBQuoteProperty("Advance", "True")
          End If
        End If
      Case "btnReCheck"
        PerformCheck()
      Case Else
        ' Shouldn't ever get here, but just in case...

    End Select
  End Sub
#End Region

  Private Sub CMST_Hole_Density_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
  End Sub

#Region "Standard Public Methods"
  Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
    ' Guards against adding the click handlers twice. A second AddHandler would make each click
    ' run twice.
    If blnMeLoadedAlready = False Then
      AddEventHandlers()

      ' Populate whatever result values we have
      If Not HoleDensitySurcharge = "" Then
        btn10PercentSurchargeOK.Text = HoleDensitySurcharge & "Surcharge OK"
      End If

      blnMeLoadedAlready = True
    End If

    SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
    SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
  End Sub
  Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
    AutoOrManual = strAutoOrManual
    StopAfter = strStopAfter
    DFMTitle = strDFMTitle

    PerformCheck()
  End Sub
  Private Sub PerformCheck()
    ' Get Layer Numbers. They are needed to specify the correct artwork in the VMEZQ's GetDrillInfo command(s).
    WF_DFMResults("No", "GetF10LayerNames")

    ' Get units
    WF_DFMResults("No", "GetUnits")

    ' Get any plated and non-plated, thru-holes and/or internal rout box info
    If cstrDrillRoutSpecs.Count <> 0 Then
      cstrDrillRoutSpecs.Clear()
    End If
    cstrDrillRoutSpecs = GetDrillRoutSpecs()
    For Each strNext In cstrDrillRoutSpecs
      astrNextParts = strNext.Split("=")
      Select Case astrNextParts(0).Trim
        Case "ContainsPlatedThroughHoles"
          If astrNextParts(1).Trim = "True" Then
            blnContainsPlatedThroughHoles = True
          Else
            blnContainsPlatedThroughHoles = False
          End If

        Case "ContainsNonPlatedThroughHoles"
          If astrNextParts(1).Trim = "True" Then
            blnContainsNonPlatedThroughHoles = True
          Else
            blnContainsNonPlatedThroughHoles = False
          End If

        Case Else
          ' Ignore extra info like layers and number of holes
      End Select
    Next

    ' Setup for Maximum hole density requirement
    astrDFMRule_HoleDensityParts = MaximumHoleDensity.Split(" ")   ' "**.** Holes / sq in"
    strDFMRule_HoleDensityUnits = astrDFMRule_HoleDensityParts(3).Trim & " " & astrDFMRule_HoleDensityParts(4).Trim
    strHoleDensityRequirement = astrDFMRule_HoleDensityParts(0).Trim
    Try
      ' On a parse failure the limit keeps its previous value, which is 0.0 on the first check, so
      ' any positive density is flagged.
      dblHoleDensityRequirement = c2dbl(strHoleDensityRequirement, m_DFMRuleSetCulture)

    Catch ex As Exception
      MessageBox.Show(ex.Message)

    End Try

    ' Get drill info
    If cstrHoleDensity.Count <> 0 Then
      cstrHoleDensity.Clear()
    End If


    ' ProcessDFMResults tags each GetDrillInfo line with whatever strDrillLayerNumber holds when
    ' the result is processed, so it must be set before each request.
    If blnContainsPlatedThroughHoles = True Then
      strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
      WF_DFMResults("No", "GetDrillInfo, " & strDrillLayerNumber)

    End If
    If blnContainsNonPlatedThroughHoles = True Then
      strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
      WF_DFMResults("No", "GetDrillInfo, " & strDrillLayerNumber)

    End If

    ' EvaluateResults reads cstrHoleDensity, so it has to run after both drill info requests.
    EvaluateResults()

    WF_DFMResults("Yes", "")    ' When processing `Yes`, do not send DoDFM_EventArgument


  End Sub
  Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
    Dim strWhatToProcess As String = ""
    Dim astrParts As String()
    Dim cstrUnits As ObjectModel.Collection(Of String)
    Dim cstrTemp As ObjectModel.Collection(Of String)

    ' The DoDFM_EventArgument is the "name" of the vbTextBox control; however, a second value may accompany it;
    ' Also, DoDFM_EventArgument may actually be longer than 2 values if the extra values come from DFM Rule Sets instead of controls.
    ' Nevertheless, only the first value is called `strWhatToProcess` for ease of reading the code.
    If DoDFM_EventArgument.IndexOf(",") <> -1 Then
      astrParts = DoDFM_EventArgument.Split(",")
      strWhatToProcess = astrParts(0).Trim
    Else
      strWhatToProcess = DoDFM_EventArgument
    End If

    Select Case strWhatToProcess
      Case "GetF10LayerNames"
        If cstrLayerNames.Count <> 0 Then
          cstrLayerNames.Clear()
        End If
        cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

      Case "GetUnits"
        ' Returned from VMEZQ will be similar to:
        '   inch, 1
        cstrUnits = New Collection(Of String)
        cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
        strVMEZUnits = cstrUnits(0).Trim
        ' Only "inch" is shortened; other unit names pass through unchanged.
        Select Case strVMEZUnits
          Case "inch"
            strVMEZUnits = "in"
          Case Else
        End Select

      Case "GetDrillInfo"
        ' Returned from VMEZQ will be similar to:
        ' - Layer 13 has **** holes
        cstrTemp = New Collection(Of String)
        cstrTemp = ReadDFMResultsFile(strReturnedFromVMEZQ)

        For Each strNext In cstrTemp
          ' Each entry becomes the returned line plus ", " and the layer number.
          cstrHoleDensity.Add(strNext & ", " & strDrillLayerNumber)
        Next

      Case Else

    End Select

  End Sub
  Private Sub EvaluateResults()
    Dim strNumberOfHoles As String
    Dim intN As Integer = 0
    Dim strNext As String = ""
    Dim astrTemp As String()

    ' Calculate the total number of holes
    If cstrHoleDensity.Count <> 0 Then
      strNumberOfHoles = ""
      For Each strNext In cstrHoleDensity
        astrTemp = strNext.Split(",")
        ' The third comma-separated field is read as the hole count. A shorter entry throws
        ' IndexOutOfRangeException here, outside the Try.
        strNumberOfHoles = astrTemp(2).Trim
        Try
          ' If CInt fails, a message is shown and that entry adds nothing to the total.
          intN += CInt(strNumberOfHoles)
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try

      Next
      txtN.Text = intN & " Holes"

      ' Now we can calculate the hole density
      Dim strXTimesY As String = ""
      Dim dblXTimesY As Double = 0.0#
      Dim xmlDoc As New System.Xml.XmlDocument
      xmlDoc = GetXMLDocument(XMZFormName)
      Select Case m_DFMSummaryDataSource
        Case "AnalyzeMyDesign"
          Dim XMLN_MyDimensions As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(xmlDoc, "Board Dimensions")
          If XMLN_MyDimensions IsNot Nothing Then
            If XMLN_MyDimensions.HasChildNodes Then
              For Each XMLN_DimensionsChild As Xml.XmlNode In XMLN_MyDimensions.ChildNodes
                Select Case XMLN_DimensionsChild.Name
                  Case "DFMValues"
                    If XMLN_DimensionsChild.HasChildNodes Then
                      For Each XMLN_DimValues As Xml.XmlNode In XMLN_DimensionsChild.ChildNodes
                        Select Case XMLN_DimValues.Name
                          Case "Width"
                          Case "Height"
                          Case "Area"
                            strXTimesY = XMLN_DimValues.InnerText
                            dblXTimesY = ReturnDoubleValue(strXTimesY)
                          Case Else
                            ' Shouldn't pick up other child nodes at this level

                        End Select
                      Next
                    End If
                    ' Only the first DFMValues node is read.
                    Exit For
                  Case Else
                    ' Skip "current-units," "New-units," "info-level," etc.

                End Select
              Next

            End If

          End If


        Case "EZPCBQuote"
          Dim xmlNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Board_Dimensions")
          ' A result equal to the document element is treated as "node not found", and the area
          ' stays empty.
          If Not xmlNode Is xmlDoc.DocumentElement Then
            If xmlNode.HasChildNodes Then
              For Each xn_Child As Xml.XmlNode In xmlNode.ChildNodes
                Select Case xn_Child.Name
                  Case "BoardWidth"
                  Case "BoardHeight"
                  Case "BoardArea"
                    strXTimesY = xn_Child.InnerText
                    dblXTimesY = ReturnDoubleValue(strXTimesY)
                  Case Else
                    ' Shouldn't pick up other child nodes at this level
                    MessageBox.Show("Additional cases need to be handled in CMST_Hole_Density; EvaluateResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
              Next
            Else
              MessageBox.Show("Could not process ""Hole Density"" DFM Rule. The file may be corrupt. Please start your quote from the beginning.", "Corrupt Quote File", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

          End If

        Case Else
          MessageBox.Show("Additional cases need to be handled in CMST_Hole_Density; EvaluateResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Select

      txtXTimesY.Text = strXTimesY

      ' Now display the results
      Dim dblHoleDensity As Double = (intN / dblXTimesY)
      Dim strHD As String = ""
      ' Two decimals for "sq in" and "sq cm", four for any other units.
      Select Case strDFMRule_HoleDensityUnits
        Case "sq in", "sq cm"
          strHD = Format(dblHoleDensity, "###0.00")
        Case Else
          strHD = Format(dblHoleDensity, "###0.0000")
      End Select
      txtHD.Text = strHD & " Holes / " & strDFMRule_HoleDensityUnits

      ' Display
      Dim strMessage As String = ""
      ' Strictly greater, so a density equal to the maximum passes.
      If dblHoleDensity > dblHoleDensityRequirement Then
        strMessage = "HD is > " & MaximumHoleDensity & ". Click button" & Chr(13) & Chr(10) & "below to confirm " & HoleDensitySurcharge & " surcharge."
        btn10PercentSurchargeOK.Enabled = True

        lblStatus.ImageIndex = 1
        DFMStatus = "Error"

      Else
        strMessage = "HD is " & txtHD.Text & "." & Chr(13) & Chr(10) & "No surcharge required."
        btn10PercentSurchargeOK.Enabled = False

        lblStatus.ImageIndex = 0
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        If AutoOrManual = "Auto" Then
          If Not StopAfter = DFMTitle Then
            SetEZPCBQuoteProperty("Advance", "True")
          End If
        End If
      End If
      lblHoleDensityMessage.Text = strMessage

    End If

  End Sub
  ''' <summary>
  ''' Expects "value unit unit", for example "30.00 sq in". Converts the value to the rule's units
  ''' so density and limit are compared in the same units. On a parse or conversion failure a
  ''' message is shown and 0 is returned. Fewer than three parts throws before the Try.
  ''' </summary>
  Private Function ReturnDoubleValue(ByVal strDimension As String) As Double
    Dim strDimensionUnits As String = ""
    Dim dblDimensionValue As Double
    Dim astrParts As String() = strDimension.Split(" ")
    strDimensionUnits = astrParts(1).Trim & " " & astrParts(2).Trim
    Try
      dblDimensionValue = c2dbl(astrParts(0).Trim, m_DFMRuleSetCulture)
      If Not strDimensionUnits = strDFMRule_HoleDensityUnits Then
        dblDimensionValue = ConvertNumber(dblDimensionValue, strDimensionUnits, strDFMRule_HoleDensityUnits)
      End If
      Return dblDimensionValue
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try
  End Function
  Overrides Sub UpdateFormReport(ByVal strFileName As String)
    Dim xmlDoc As New System.Xml.XmlDocument
    xmlDoc = GetXMLDocument(XMZFormName)
    Dim xn_Density As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Hole_Density")
    ' Existing children are removed first, so the node holds exactly one Density and one
    ' SurchargeAccepted element.
    If Not xn_Density Is xmlDoc.DocumentElement Then
      If xn_Density.HasChildNodes Then
        xn_Density.RemoveAll()
      End If

      Dim xe_Density As Xml.XmlElement = xmlDoc.CreateElement("Density")
      xe_Density.InnerText = txtHD.Text
      xn_Density.AppendChild(xe_Density)

      Dim xe_SurchargeAccepted As Xml.XmlElement = xmlDoc.CreateElement("SurchargeAccepted")
      ' Boolean.ToString writes "True" or "False"; RunDFMReview compares against "True".
      xe_SurchargeAccepted.InnerText = blnSurchargeAccepted.ToString
      xn_Density.AppendChild(xe_SurchargeAccepted)

    End If
    ' The whole document is saved even when the Hole_Density node was not found.
    SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)

  End Sub
  Overrides Function RunDFMReview() As Collections.ObjectModel.Collection(Of String)
    If blnMeLoadedAlready = False Then
      ' The user has accepted the quote so we can assume the file has been loaded; DFMReview is
      ' probably being run to change `DFMStatus` if a rule set like "Board Height (Gross)" has shrunk
      ' or expanded to edge of board.
      '
      ' Here, LoadDFMControlFromFormReport is called to ensure that `blnMeLoadedAlready` actually
      ' becomes `True`.
      LoadDFMControlFromFormReport("")
    End If

    Dim cstrReturned As New Collection(Of String)
    Me.Cursor = Cursors.WaitCursor

    ' PerformCheck recomputes DFMStatus from the current board data before the saved acceptance is
    ' checked.
    PerformCheck()

    Me.Cursor = Cursors.Arrow

    ' The `DFMStatus` property that just got updated during the PerformCheck procedure
    ' does not factor in the possible acceptance of a surcharge. So, make sure to update `DFMStatus`
    ' if necessary.
    If DFMStatus = "Error" Then
      Dim xmlDoc As New Xml.XmlDocument
      xmlDoc = GetXMLDocument(XMZFormName)
      Dim xnResults As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Hole_Density")
      If Not xnResults Is xmlDoc.DocumentElement Then
        If xnResults.HasChildNodes Then
          ' Loop through the child nodes to find the "SurchargeAccepted" node; look for a "True" value.
          Dim xn_Child As Xml.XmlNode
          For Each xn_Child In xnResults.ChildNodes
            Select Case xn_Child.Name
              Case "SurchargeAccepted"
                ' Any value other than "True", including an empty element, leaves the rule in
                ' error.
                If xn_Child.InnerText = "True" Then
                  DFMStatus = "OK"
                Else
                  DFMStatus = "Error"
                End If
              Case Else
                ' Other nodes are ignored
            End Select
          Next
        End If
      End If
    End If

    ' Callers read status, error count and warning count in this order.
    cstrReturned.Add(DFMStatus)
    cstrReturned.Add(ErrorQty.ToString)
    cstrReturned.Add(WarningQty.ToString)

    Return cstrReturned

  End Function
#End Region

End Class
