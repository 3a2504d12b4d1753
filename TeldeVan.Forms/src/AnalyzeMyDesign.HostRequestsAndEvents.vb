' Drives a host application through events and turns its replies into rout data and rout info
' records. Text commands such as SaveBinFile, LoadBinFile, ConvertDataToRoutPaths and GetRoutInfo
' go out through WF_DFMResults, which raises WF_DFMResults_Event, so subscribed handlers run
' before the call returns. Rout tool sizes come from the allowed-size list or from default
' settings, and they move between rule-set units and strVMEZUnits. Replies left in cstrDFMResults
' are copied into cstrRoutData and cstrRoutInfo under pipe-delimited keys. Property changes go out
' through SetEZPCBQuoteProperty, and changes made in the request-quote dialog are relayed through
' this form while the dialog is open.
Imports TeldeVan.Forms.AnalyzeMyDesign
Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies a source layer onto its rout layer in two host steps: save the source layer to a
    ''' temporary bin file, then load that file into the rout layer number. Any old temporary file
    ''' is deleted first. If the delete fails, only a message is shown and the copy still goes
    ''' ahead.
    ''' </summary>
    Private Sub CopyMyLayer(ByVal strLayerNameToCopy As String)
        If IO.File.Exists(strTempFileName) Then
            Try
                IO.File.Delete(strTempFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        Dim strLayerNumberToCopy As String = ""
        Dim strToPasteToLayerNumber As String = ""
        Dim strLayerStartNumber As String = ""
        Dim strPastedLayerFriendlyName As String = ""
        Dim strPastedLayerAbbreviatedName As String = ""

        ' An unrecognised layer name leaves every field empty, and both host commands are still
        ' sent with those empty fields.
        Select Case strLayerNameToCopy
            Case "BoardOutline"
                strLayerNumberToCopy = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                strToPasteToLayerNumber = strRoutLayerNumber_BoardOutline
                strLayerStartNumber = strRoutLayerNumber_BoardOutline
                strPastedLayerFriendlyName = "BoardOutline Rout Data"
                strPastedLayerAbbreviatedName = "RNE"
            Case "NonPlatedInternalRouts"
                strLayerNumberToCopy = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
                strToPasteToLayerNumber = strRoutLayerNumber_NonPlatedInternalRouts
                strLayerStartNumber = strRoutLayerNumber_NonPlatedInternalRouts
                strPastedLayerFriendlyName = "NonPlated Internal Rout Data"
                strPastedLayerAbbreviatedName = "RNI"
            Case "PlatedInternalRouts"
                strLayerNumberToCopy = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
                strToPasteToLayerNumber = strRoutLayerNumber_PlatedInternalRouts
                strLayerStartNumber = strRoutLayerNumber_PlatedInternalRouts
                strPastedLayerFriendlyName = "Plated Internal Rout Data"
                strPastedLayerAbbreviatedName = "RPI"
        End Select
        ' Copy the layer

        WF_DFMResults("", "SaveBinFile, " & strTempFileName & ", All, True, " & strLayerNumberToCopy)

        ' The start and paste-to layer numbers are the same in every case. For BoardOutline this
        ' sends "LoadBinFile, <temp file>, n, n, BoardOutline Rout Data, RNE", where n is
        ' strRoutLayerNumber_BoardOutline.
        WF_DFMResults("", "LoadBinFile, " & strTempFileName & ", " & strLayerStartNumber & ", " & strToPasteToLayerNumber & ", " & strPastedLayerFriendlyName & ", " & strPastedLayerAbbreviatedName)

    End Sub
    ''' <summary>
    ''' Asks the host to turn one rout layer into rout paths with the chosen tool size. It then
    ''' records the host's path lines in cstrRoutData and its rout details in cstrRoutInfo.
    ''' strDefaultOrSmallest selects either the default tool size or the smallest allowed tool size.
    ''' </summary>
    Private Sub ConvertDataToRoutPaths(ByVal strLayerNameToConvert As String, ByVal strDefaultOrSmallest As String)
        ' Makes the whole span of rout layers visible, sent as a range "first-last" from the
        ' BoardOutline number to the PlatedInternalRouts number.
        WF_DFMResults("", "SetLayerVisibility, On, " & strRoutLayerNumber_BoardOutline & "-" & strRoutLayerNumber_PlatedInternalRouts)

        Dim strIrregularMoveDirection As String = ""
        Dim strIrregularMoveDirectionAfterMove As String = ""
        Dim strRoutSizeToUse As String = ""
        Dim strRoutSizeToUse_In_VMEZUnits As String = ""
        Dim dblRoutSizeInVMEZUnits As Double
        Dim strRoutNumber As String = ""

        ' The board outline is cut clockwise and internal routs counter-clockwise. Plated routs
        ' take the plated tool size and both other layers take the non-plated size.
        Select Case strLayerNameToConvert
            Case "BoardOutline"
                strRoutNumber = strRoutLayerNumber_BoardOutline
                strRoutSizeToUse = GetRoutToolSize("NonPlated", strDefaultOrSmallest)
                strIrregularMoveDirection = "ClockWise"
                strIrregularMoveDirectionAfterMove = "Left"
            Case "NonPlatedInternalRouts"
                strRoutNumber = strRoutLayerNumber_NonPlatedInternalRouts
                strRoutSizeToUse = GetRoutToolSize("NonPlated", strDefaultOrSmallest)
                strIrregularMoveDirection = "CounterClockWise"
                strIrregularMoveDirectionAfterMove = "Left"
            Case "PlatedInternalRouts"
                strRoutNumber = strRoutLayerNumber_PlatedInternalRouts
                strRoutSizeToUse = GetRoutToolSize("Plated", strDefaultOrSmallest)
                strIrregularMoveDirection = "CounterClockWise"
                strIrregularMoveDirectionAfterMove = "Left"
        End Select
        ' An empty size stops the method before any conversion command is sent. This happens when
        ' no allowed size was found, the parsed size was infinite, or the layer name was not
        ' recognised.
        If strRoutSizeToUse = "" Then Exit Sub
        WF_DFMResults("", "ConvertDataToRoutPaths, " & strRoutNumber & ", " & strIrregularMoveDirection & ", " & strIrregularMoveDirectionAfterMove & ", 0, " & strRoutSizeToUse)

        ' Parsed with ciUS because GetRoutToolSize formats its result with ciUS. The unit
        ' conversion runs only when strVMEZUnits and m_DFMRuleSetUnits_Rout differ.
        dblRoutSizeInVMEZUnits = UC.c2dbl(strRoutSizeToUse, ciUS)
        If strVMEZUnits <> m_DFMRuleSetUnits_Rout Then
            dblRoutSizeInVMEZUnits = UC.ConvertNumber(dblRoutSizeInVMEZUnits, strVMEZUnits, m_DFMRuleSetUnits_Rout)
        Else
            strRoutSizeToUse_In_VMEZUnits = strRoutSizeToUse
        End If
        ' Formats with the rule-set culture: at least one decimal and at most five. For example, 3
        ' becomes "3.0" and 2.54 becomes "2.54".
        strRoutSizeToUse_In_VMEZUnits = dblRoutSizeInVMEZUnits.ToString("#####0.0####", m_DFMRuleSetCulture)

        ' Save the current rout data
        ' *** Use this key -> RoutData | LayerNameToConvert | DefaultOrSmallest | RoutSize | xo.xxx, yo.yyy, xf.fff, yf.fff
        If cstrDFMResults.Count = 0 Then
        Else
            For Each strNext As String In cstrDFMResults
                ' Each host line after the conversion becomes one record. For example, a line "a,
                ' b, c, d" for BoardOutline with default size 2.4 gives "RoutData | BoardOutline |
                ' Default | 2.4 <units> | a, b, c, d".
                cstrRoutData.Add("RoutData | " & strLayerNameToConvert & " | " & strDefaultOrSmallest & " | " & strRoutSizeToUse_In_VMEZUnits & " " & m_DFMRuleSetUnits_Rout & " | " & strNext)
            Next
        End If

        ' Save the rout info
        ' *** Use this key -> RoutInfo | DefaultOrSmallest | LayerNameToConvert | VariableName = VariableValue | RoutSize | Units
        WF_DFMResults("", "GetRoutInfo, " & strRoutNumber)
        ' cstrDFMResults is read again here, so the lines now come from the GetRoutInfo request
        ' just raised, not from the conversion.
        If cstrDFMResults.Count = 0 Then
        Else
            For Each strNext As String In cstrDFMResults
                ' In these keys the size choice comes before the layer name, which is the reverse
                ' of the RoutData keys.
                cstrRoutInfo.Add("RoutInfo | " & strDefaultOrSmallest & " | " & strLayerNameToConvert & " | " & strNext)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Returns a tool size as text in strVMEZUnits, formatted with ciUS, or "" when no usable size
    ''' exists. "Smallest" scans m_AllowedRoutSizes for entries whose first pipe field matches the
    ''' plating kind. "Default" takes the stored default for that kind.
    ''' </summary>
    Private Function GetRoutToolSize(ByVal strNonPlatedOrPlated As String, ByVal strDefaultOrSmallest As String) As String
        Dim strRoutToolSize As String = ""
        Select Case strDefaultOrSmallest
            Case "Smallest"
                Dim cstrAllowedRoutSizes As New System.Collections.ObjectModel.Collection(Of String)
                ' Entries are read as "Kind | size unit". Kinds other than PlatedRout and
                ' NonPlatedRout are ignored.
                For Each strNext In m_AllowedRoutSizes
                    astrNextParts = strNext.Split(CChar("|"))
                    Select Case astrNextParts(0).Trim
                        Case "PlatedRout"
                            If strNonPlatedOrPlated = "Plated" Then
                                cstrAllowedRoutSizes.Add(strNext)
                            End If
                        Case "NonPlatedRout"
                            If strNonPlatedOrPlated = "NonPlated" Then
                                cstrAllowedRoutSizes.Add(strNext)
                            End If
                    End Select
                Next
                If cstrAllowedRoutSizes.Count <> 0 Then
                    Dim astrAllowedRoutSizesOnly(cstrAllowedRoutSizes.Count - 1) As String
                    Dim adblAllowedRoutSizes(cstrAllowedRoutSizes.Count - 1) As Double
                    Dim intPrevious As Integer = -1
                    For intLoop = 0 To cstrAllowedRoutSizes.Count - 1
                        strNext = cstrAllowedRoutSizes.Item(intLoop)
                        astrNextParts = strNext.Split(CChar("|"))
                        ' The second field is split on spaces and its first token is kept. For
                        ' example, "NonPlatedRout | 2.4 mm" yields "2.4".
                        astrNextParts = astrNextParts(1).Trim().Split(CChar(" "))
                        astrAllowedRoutSizesOnly(intLoop) = astrNextParts(0).Trim
                        adblAllowedRoutSizes(intLoop) = UC.c2dbl(astrAllowedRoutSizesOnly(intLoop), m_DFMRuleSetCulture)
                    Next
                    ' The sizes are sorted by their numeric values, and the first one after
                    ' sorting is returned as the smallest.
                    Array.Sort(adblAllowedRoutSizes, astrAllowedRoutSizesOnly)
                    strRoutToolSize = astrAllowedRoutSizesOnly(0)
                Else
                    ' With no matching entries the size stays "" and processing continues into the
                    ' parse step below.
                    MessageBox.Show("No Allowed Rout Sizes Found.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Case "Default"
                Select Case strNonPlatedOrPlated
                    Case "NonPlated"
                        strRoutToolSize = m_NonPlatedRoutDefaultSize
                    Case "Plated"
                        strRoutToolSize = m_PlatedRoutDefaultSize
                End Select
        End Select
        Try
            Dim dblRoutSize As Double = UC.c2dbl(strRoutToolSize, m_DFMRuleSetCulture)
            ' An infinite value returns "", which makes ConvertDataToRoutPaths stop at its
            ' empty-size check.
            If Double.IsInfinity(dblRoutSize) Then Return ""
            If strVMEZUnits <> DFMRuleSetUnits_Rout Then
                dblRoutSize = UC.ConvertNumber(dblRoutSize, DFMRuleSetUnits_Rout, strVMEZUnits)
            End If
            ' Up to six decimals in ciUS, so callers can parse it back with ciUS; 0.8 becomes
            ' "0.8". If an exception is caught, the message is shown and the string held at that
            ' point is returned unconverted.
            strRoutToolSize = dblRoutSize.ToString("#####0.0#####", ciUS)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return strRoutToolSize
    End Function
    ''' <summary>
    ''' Runs whenever the form closes, including the close triggered by the StartNewJob relay below.
    ''' </summary>
    Private Sub AnalyzeMyDesign_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If blnUpdateStatus Then
            SetEZPCBQuoteProperty("Update Status", "True") ' Don't have any items in the status list so update the status in EZPCBQuote
        End If
    End Sub
    ''' <summary>
    ''' Reads "copper weight | cost tier | value" entries and stores the value for each tier
    ''' matching strSelectedCopperWeight. A later duplicate line overwrites an earlier one. Tiers
    ''' with no matching line keep whatever value they held before. blnCopperWeightFound is reset
    ''' first, so after the call it is True only if some entry matched.
    ''' </summary>
    Private Sub GetMinimumTraceWidthRequirements(ByVal strSelectedCopperWeight As String)
        blnCopperWeightFound = False
        Dim intIndex As Integer = -1
        For intLoop = 0 To m_MinimumTraceWidths.GetUpperBound(0)
            astrNextParts = m_MinimumTraceWidths(intLoop).Split(CChar("|"))
            If astrNextParts(0).Trim = strSelectedCopperWeight Then
                blnCopperWeightFound = True
                Select Case astrNextParts(1).Trim
                    Case "LowestCost"
                        strMTW_Requirement_LowestCost = astrNextParts(2).Trim
                    Case "MediumCost"
                        strMTW_Requirement_MediumCost = astrNextParts(2).Trim
                    Case "HighestCost"
                        strMTW_Requirement_HighestCost = astrNextParts(2).Trim
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works the same way as the trace-width lookup but on m_MinimumSpacings. Both lookups set the
    ''' same blnCopperWeightFound flag, so a caller must check it between the two calls.
    ''' </summary>
    Private Sub GetMinimumSpacingRequirements(ByVal strSelectedCopperWeight As String)
        blnCopperWeightFound = False
        Dim intIndex As Integer = -1
        For intLoop = 0 To m_MinimumSpacings.GetUpperBound(0)
            astrNextParts = m_MinimumSpacings(intLoop).Split(CChar("|"))
            If astrNextParts(0).Trim = strSelectedCopperWeight Then
                blnCopperWeightFound = True
                Select Case astrNextParts(1).Trim
                    Case "LowestCost"
                        strMS_Requirement_LowestCost = astrNextParts(2).Trim
                    Case "MediumCost"
                        strMS_Requirement_MediumCost = astrNextParts(2).Trim
                    Case "HighestCost"
                        strMS_Requirement_HighestCost = astrNextParts(2).Trim
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the lines in board stack order. Each line is matched by the layer number before its
    ''' first comma, mapped through GetLayerNameOf. Matched lines are removed from the passed
    ''' collection object, so the caller's collection shrinks. Lines whose layer name is not in the
    ''' order list are left there and are missing from the result.
    ''' </summary>
    Private Function ReOrderItemsInCollection(ByVal cstrCollectionToReOrder As System.Collections.ObjectModel.Collection(Of String)) As System.Collections.ObjectModel.Collection(Of String)
        Dim intLoop As Integer
        Dim intIndexFound As Integer = -1

        Dim cstrLayerNamesSorted As New System.Collections.ObjectModel.Collection(Of String)
        cstrLayerNamesSorted.Add("TopSilkScreen")
        cstrLayerNamesSorted.Add("TopSolderMask")
        cstrLayerNamesSorted.Add("TopCopper")
        ' Inner layers are listed by number. With four board layers the order is TopSilkScreen,
        ' TopSolderMask, TopCopper, 2, 3, BottomCopper, BottomSolderMask, BottomSilkScreen.
        If intNumberOfBoardLayers > 2 Then
            For intLoop = 2 To intNumberOfBoardLayers - 1
                cstrLayerNamesSorted.Add(CStr(intLoop))
            Next
        End If
        cstrLayerNamesSorted.Add("BottomCopper")
        cstrLayerNamesSorted.Add("BottomSolderMask")
        cstrLayerNamesSorted.Add("BottomSilkScreen")

        Dim cstrCollectionToReturn As New System.Collections.ObjectModel.Collection(Of String)
        Dim strLineFromCollection As String = ""
        Dim astrParts() As String
        Dim strLayerName As String = ""
        Dim strLayerNumber As String = ""
        For Each strLayerNameSorted As String In cstrLayerNamesSorted
            For intLoop = 0 To cstrCollectionToReOrder.Count - 1
                strLineFromCollection = cstrCollectionToReOrder.Item(intLoop)
                astrParts = strLineFromCollection.Split(CChar(","))
                strLayerNumber = astrParts(0).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                If strLayerName = strLayerNameSorted Then
                    intIndexFound = intLoop
                    ' Only the first line per layer name is taken. A second line for the same
                    ' layer stays in the input and is left out of the result.
                    cstrCollectionToReturn.Add(strLineFromCollection)
                    Exit For
                End If
            Next
            ' Removal happens after the scan so indices stay valid during it. The index is reset
            ' so an unmatched name removes nothing.
            If intIndexFound <> -1 Then cstrCollectionToReOrder.RemoveAt(intIndexFound)
            intIndexFound = -1
        Next
        Return cstrCollectionToReturn
    End Function
#Region "Functions Being Offered In This User Control/Form"
    ''' <summary>
    ''' Handlers run during RaiseEvent, so code after this call can read whatever the host set in
    ''' response, such as cstrDFMResults. Every call in this class passes "" for EnableInterface.
    ''' </summary>
    Public Sub WF_DFMResults(ByVal EnableInterface As String, ByVal DFMRule As String)
        RaiseEvent WF_DFMResults_Event(Me, New WF_DFMResults_EventArgs(EnableInterface, DFMRule))
    End Sub

    ''' <summary>
    ''' Sends a property name and value to the host in the same synchronous way.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue))
    End Sub

#End Region
#Region "Functions Being Called On This User Control/Form"
    ''' <summary>
    ''' Shows the request for quotes from the favorite PCB manufacturers with this form's quote settings.
    ''' Its property changes reach the host through this form while it is open.
    ''' </summary>
    Friend Sub RequestQuoteFromMyFavoritePCBManufacturers()
        Dim frmRequestQuote As New RequestQuoteFromFavoritePCBManufacturers
        frmRequestQuote.VMEZ_VersionNumber = m_VMEZ_VersionNumber
        frmRequestQuote.EZPCBQuoteFileName = m_EZPCBQuoteFileName
        frmRequestQuote.XMZFormFileName = m_strXMZFormName
        frmRequestQuote.ExcelXMLParametersFileName = m_ExcelXMLParametersFilename
        frmRequestQuote.ActiveDFMRuleName = m_ActiveDFMRuleName
        frmRequestQuote.DataDirectory = m_DataDirectory
        frmRequestQuote.QuoteDirectory = m_QuoteDirectory
        frmRequestQuote.RuleSetID = m_RuleSetID
        frmRequestQuote.EZPCBQuoteUserID = m_EZPCBQuoteUserID
        frmRequestQuote.MyQuoteReturnEmailAddresses = m_MyQuoteReturnEmailAddresses
        frmRequestQuote.FavoritePCBManufacturerIDs = m_FavoritePCBManufacturerIDs
        frmRequestQuote.RFQDefaultBoardQty_0 = m_RFQDefaultBoardQty_0
        frmRequestQuote.RFQDefaultBoardQty_1 = m_RFQDefaultBoardQty_1
        frmRequestQuote.RFQDefaultDelivery_0 = m_RFQDefaultDelivery_0
        frmRequestQuote.RFQDefaultDelivery_1 = m_RFQDefaultDelivery_1
        frmRequestQuote.ReturnQuoteVia = m_ReturnQuoteVia
        frmRequestQuote.QuoteBrowser_Location = m_QuoteBrowser_Location
        frmRequestQuote.QuoteBrowser_Size = m_QuoteBrowser_Size
        frmRequestQuote.DontShowQuoteProcessMessage = m_DontShowQuoteProcessMessage
        frmRequestQuote.QuoteProcessMessage_FileOptions = m_QuoteProcessMessage_FileOptions
        ' ShowDialog blocks until the dialog closes, so every property event it raises arrives
        ' between this subscription and the removal below.
        AddHandler frmRequestQuote.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteFromMyFavoritePCBManufacturers
        frmRequestQuote.ShowDialog()
        RemoveHandler frmRequestQuote.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteFromMyFavoritePCBManufacturers
    End Sub
    ''' <summary>
    ''' Keeps this form's copy of each relayed setting in step with the host, then forwards it.
    ''' Where a property setter is used, the forwarded value is read back from the backing field, so
    ''' the host receives whatever the setter stored. Job and bin-file names pass straight through
    ''' unchanged.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteFromMyFavoritePCBManufacturers(ByVal sender As Object, ByVal e As RequestQuoteFromFavoritePCBManufacturers.SetEZPCBQuoteProperty_EventArgs)
        Dim PropertyToSet As String = e.PropertyToSet
        Dim PropertyValue As String = e.PropertyValue
        Select Case PropertyToSet
            Case "QuoteWebBrowser_Location"
                m_QuoteBrowser_Location = PropertyValue
                SetEZPCBQuoteProperty("QuoteWebBrowser_Location", PropertyValue)
            Case "QuoteWebBrowser_Size"
                m_QuoteBrowser_Size = PropertyValue
                SetEZPCBQuoteProperty("QuoteWebBrowser_Size", PropertyValue)
            Case "FavoritePCBManufacturerIDs"
                FavoritePCBManufacturerIDs = PropertyValue
                SetEZPCBQuoteProperty("FavoritePCBManufacturerIDs", m_FavoritePCBManufacturerIDs)
            Case "MyQuoteReturnEmailAddresses"
                MyQuoteReturnEmailAddresses = PropertyValue
                SetEZPCBQuoteProperty("MyQuoteReturnEmailAddresses", m_MyQuoteReturnEmailAddresses)
            Case "RFQDefaultBoardQty_0"
                RFQDefaultBoardQty_0 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultBoardQty_0", m_RFQDefaultBoardQty_0)
            Case "RFQDefaultBoardQty_1"
                RFQDefaultBoardQty_1 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultBoardQty_1", m_RFQDefaultBoardQty_1)
            Case "RFQDefaultDelivery_0"
                RFQDefaultDelivery_0 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultDelivery_0", m_RFQDefaultDelivery_0)
            Case "RFQDefaultDelivery_1"
                RFQDefaultDelivery_1 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultDelivery_1", m_RFQDefaultDelivery_1)
            Case "ReturnQuoteVia"
                ReturnQuoteVia = PropertyValue
                SetEZPCBQuoteProperty("ReturnQuoteVia", m_ReturnQuoteVia)
            Case "DontShowQuoteProcessMessage"
                m_DontShowQuoteProcessMessage = PropertyValue
                SetEZPCBQuoteProperty("DontShowQuoteProcessMessage", m_DontShowQuoteProcessMessage)
            Case "QuoteProcessMessage_FileOptions"
                m_QuoteProcessMessage_FileOptions = PropertyValue
                SetEZPCBQuoteProperty("QuoteProcessMessage_FileOptions", m_QuoteProcessMessage_FileOptions)
            Case "JobNumber", "JobName", "SaveMasterBinFile", "SaveTempBinFile"
                SetEZPCBQuoteProperty(PropertyToSet, PropertyValue)
            Case "StartNewJob"
                ' The form is hidden before the host is told to start a new job. Closing it then
                ' runs FormClosing, which may also send "Update Status".
                Me.Visible = False
                SetEZPCBQuoteProperty("StartNewJob", "AnalyzeMyDesign")
                Me.Close()
            Case Else
                ' Any property name not listed reaches this branch and only shows an error
                ' message. Nothing is stored or forwarded.
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Carries one host command: an interface flag and the comma-separated command text sent as
    ''' DFMRule.
    ''' </summary>
    Public Class WF_DFMResults_EventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Private m_EnableInterface As String
        Private m_DFMRule As String
        Public Sub New(ByVal EnableInterface As String, ByVal DFMRule As String)
            m_EnableInterface = EnableInterface
            m_DFMRule = DFMRule
        End Sub
        Public ReadOnly Property EnableInterface() As String
            Get
                Return m_EnableInterface
            End Get
        End Property
        Public ReadOnly Property DFMRule() As String
            Get
                Return m_DFMRule
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Carries one property name and its value as text for the host.
    ''' </summary>
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Private m_PropertyToSet As String
        Private m_PropertyValue As String
        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub
        Public ReadOnly Property PropertyToSet() As String
            Get
                Return m_PropertyToSet
            End Get
        End Property
        Public ReadOnly Property PropertyValue() As String
            Get
                Return m_PropertyValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Numeric codes for item states and actions. The value 12 is not assigned, so Standard starts
    ''' at 13.
    ''' </summary>
    Public Enum DFM_Item As Integer
        Check_OK = 0
        Question = 1
        Warning = 2
        Cross_Error = 3
        ClosedFolder_OK = 4
        ClosedFolder_Question = 5
        ClosedFolder_Warning = 6
        ClosedFolder_Error = 7
        OpenFolder_OK = 8
        OpenFolder_Question = 9
        OpenFolder_Warning = 10
        OpenFolder_Error = 11
        Standard = 13
        Extended = 14
        Premium = 15
        One = 16
        Two = 17
        Analyze = 18
        Calculate = 19
    End Enum

    ''' <summary>
    ''' Handler signatures matching the two events raised by this form.
    ''' </summary>
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As AnalyzeMyDesign.SetEZPCBQuoteProperty_EventArgs)
    Public Delegate Sub WF_DFMResults_EventHandler(ByVal sender As Object, ByVal e As AnalyzeMyDesign.WF_DFMResults_EventArgs)
End Class
