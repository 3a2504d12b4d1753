Imports System.Collections.ObjectModel

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region " Private MemberVariables "

#Region " DFM Layers Group Variables "
    'These variables contain the string of layers data for the associated DFM calculations.
    'In case any specialty processing needs to occur between the ArtExpert processing and
    '   when the data is receieved by the PreAnalysis Control for DFM processing, the 
    '   PreAnalysis Control is setup to first check unprocessed layers data that is assigned
    '   to the Layers property.

#End Region

    'The following variable is used to accumulate the time to assure that the EZPCBQuoteProgress
    'control is not disabled before it's normal time to be disabled.

    'The following variable is to flag whether PostEvent was successful.

    'The following number is used to hold the UserID for the EZPrefixCode.

    'The following variable intLoop is made global purely for optimization
    'reasons.  The reason is to prevent the sub intLoop variable from being
    'created and destroyed at each call to a subroutine.

    'The following variable is included here rather than within a sub to
    'optimize performance.  In particular so that when strNext is assigned
    'from arrays, it is not dynamically declared and destroyed over repeated
    'loops.

    'The astrNextParts variable is made global purely for optimization
    'reasons.  The reason is to prevent the sub astrNextParts variable
    '    from being created and destroyed at each call to a subroutine.

    'The strDataDirectory variable contains the directory for the command files.

    'The following references the WebComm control contained within this control


    'I suspect that if the string is longer than 64000 characters, that an error
    'occurs.  To get around that, I can parcel out the information.


    'The following variable has been added in an effort to track the geographic region
    'so that files can be accessed within loadable DLLs.

    'The following variable holds the string of layer color preferences.

#End Region


    ''' <summary>
    ''' Only factory locations are compared. The sales regions and the sub-region parts are
    ''' parsed into their collections but never take part in the result.
    ''' </summary>
    Private Function MyDFMRuleSetRegionMatchesMyGeographicRegion(ByVal DFMRuleSetToCheck As DFMRuleSet) As Boolean
        'This Function returns a Boolean value that flags whether the DFM Rule Set Region Matches My Geographic Region.

        Dim result As Boolean
        result = False

        'Create 2 Collections, one to hold the full list of Factory Loctions (that 
        'could be listed separated with the vertical bar (|) symbol.
        Dim cstrMyGeographicRegions As New Collection(Of String)

        'The other will hold the first part of my Factory Location, which is
        'important for the Sales Regions binding.
        Dim cstrMyGeographicSubRegions As New Collection(Of String)


        ' An empty selected region leaves cstrMyGeographicRegions empty, so no rule set can
        ' match and the function returns False.
        If m_SelectedGeographicRegion <> "" Then
            'The following 'code converts the m_SelectedGeographicRegion into a Collection(Of String)
            'that can be iterated over.
            If m_SelectedGeographicRegion.IndexOf("|"c) <> -1 Then
                ' Each "|" part has its text before the first comma taken as a region, with
                ' the remaining comma parts kept as sub-regions.
                astrNextParts = m_SelectedGeographicRegion.Split("|"c)
                For Each strNextPart As String In astrNextParts
                    If strNextPart.IndexOf(","c) <> -1 Then
                        Dim strTempParts() As String
                        strTempParts = strNextPart.Split(","c)
                        cstrMyGeographicRegions.Add(strTempParts(0).Trim)
                        For intLoop = 1 To strTempParts.GetUpperBound(0)
                            cstrMyGeographicSubRegions.Add(strTempParts(intLoop).Trim)
                        Next
                    Else
                        cstrMyGeographicRegions.Add(strNextPart.Trim)
                    End If
                Next
            Else
                ' For example, "North America, East" gives the region "North America" and the
                ' sub-region "East", while "Europe" alone gives just the region "Europe".
                If m_SelectedGeographicRegion.IndexOf(","c) <> -1 Then
                    astrNextParts = m_SelectedGeographicRegion.Split(","c)
                    cstrMyGeographicRegions.Add(astrNextParts(0).Trim)
                    For intLoop = 1 To astrNextParts.GetUpperBound(0)
                        cstrMyGeographicSubRegions.Add(astrNextParts(intLoop).Trim)
                    Next
                Else
                    cstrMyGeographicRegions.Add(m_SelectedGeographicRegion.Trim)
                End If
            End If
        End If

        'At the same time that we iterate the parsing of the LoadableExpert, we will also
        'parse out the applicable data from the incoming Argument.
        Dim cstrFLs As New Collection(Of String)
        Dim cstrFL_subs As New Collection(Of String)
        Dim cstrSRs As New Collection(Of String)
        Dim cstrSR_subs As New Collection(Of String)
        ' GeographicRegion must not be Nothing, or the Split call below throws a
        ' NullReferenceException.
        Dim X As String = DFMRuleSetToCheck.GeographicRegion
        Dim Y As String = ""
        Dim astrTempArray1() As String = X.Split("|"c)
        For intLoop = 0 To astrTempArray1.GetUpperBound(0)
            strNext = astrTempArray1(intLoop)
            'Do string transliteration and assigment to appropriate collection here.

            Select Case strNext.Trim
                ' "Factory Locations" and "Sales Regions" are header entries, not values.
                ' Every entry after a header goes to that header's collection until the next
                ' header appears. Entries before any header match neither case of Y and are
                ' dropped. For example, "Factory Locations|Asia, South|Sales Regions|Europe"
                ' gives cstrFLs {"Asia"}, cstrFL_subs {"South"} and cstrSRs {"Europe"}.
                Case "Factory Locations", "Sales Regions"
                    Y = strNext.Trim
                    Continue For

                Case Else
                    If strNext.IndexOf(","c) <> -1 Then
                        astrNextParts = strNext.Split(","c)
                        Select Case Y
                            Case "Factory Locations"
                                cstrFLs.Add(astrNextParts(0).Trim)
                                For Z As Integer = 1 To astrNextParts.GetUpperBound(0)
                                    cstrFL_subs.Add(astrNextParts(Z).Trim)
                                Next
                            Case "Sales Regions"
                                cstrSRs.Add(astrNextParts(0).Trim)
                                For Z As Integer = 1 To astrNextParts.GetUpperBound(0)
                                    cstrSR_subs.Add(astrNextParts(Z).Trim)
                                Next
                        End Select
                    Else
                        Select Case Y
                            Case "Factory Locations"
                                cstrFLs.Add(strNext.Trim)
                            Case "Sales Regions"
                                cstrSRs.Add(strNext.Trim)
                        End Select
                    End If
            End Select
        Next

        'Take the Collection of strings that contain the DFMRuleSets and 
        'flag whether they exist on my computer.
        Dim str_Factory_Location As String = ""
        Dim str_Sales_Region As String = ""

        If cstrFLs.Count <> 0 Then
            For Each str_Sales_Region In cstrFLs
                'If the FACTORY_LOCATION is part of my geographic regions, 
                'the DFM Rule Set matches.
                If cstrMyGeographicRegions.Contains(str_Sales_Region) = True Then
                    Return True
                End If
            Next
        End If

        Return result

    End Function


    Private Sub tmrPE_Elapsed(ByVal sender As Object, ByVal tea As System.Timers.ElapsedEventArgs)
        'Accumulates the elapsed time of the timer.
        Dim tmrTempTimer As System.Timers.Timer = DirectCast(sender, System.Timers.Timer)
        ' This adds the configured Interval on every tick, not the measured time between
        ' ticks. Four ticks of a 500 ms timer give 2000. The sender must be a
        ' System.Timers.Timer, or the DirectCast throws.
        dblTotalTimerTime += tmrTempTimer.Interval
    End Sub


    Private Function PostWebCommEvent(ByVal blnSendEmail As Boolean) As String
        'The following code is being added to allow switching between the 
        'WebComm PostEvent feature.
        Dim strError As String = "OK"

        Try
            Me.Cursor = Cursors.WaitCursor
            blnPostEventSuccessful = False
            ' RunWorkerAsync returns at once, so "OK" only means the worker was started, not
            ' that the post succeeded. If the worker is already busy it throws, and that
            ' message is returned instead. blnPostEventSuccessful is cleared first, so a stale
            ' True from an earlier post cannot remain.
            bwPostEvent.RunWorkerAsync(blnSendEmail)

        Catch ex As Exception
            'The following is added to trap for receiving exceptions from the WebComm client.
            strError = ex.Message
        Finally
            ' The cursor is restored as soon as the worker has been started, not when the post
            ' finishes.
            Me.Cursor = Cursors.Default
        End Try

        Return strError

    End Function

    Private Sub bwPostEvent_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPostEvent.DoWork
        ' When the collection is empty, nothing is posted and e.Result stays Nothing.
        If cstrPostEventCollection.Count <> 0 Then
            'The following code segment is to change the Collection
            '   of strings to an Array of String.
            Dim intTemp As Integer = cstrPostEventCollection.Count
            Dim astrPostEvent(intTemp - 1) As String
            For intLoop = 0 To cstrPostEventCollection.Count - 1
                astrPostEvent(intLoop) = cstrPostEventCollection(intLoop)
            Next
            ' The argument is the Boolean passed to RunWorkerAsync, whose ToString gives
            ' "True" or "False".
            Select Case e.Argument.ToString
                Case "True"
                    e.Result = PE(strMyUserID, astrPostEvent, True)
                Case "False"
                    e.Result = PE(strMyUserID, astrPostEvent, False)
            End Select

        End If


    End Sub

    ''' <summary>
    ''' This returns "Done" on success. On an exception whose Data has entries, it returns the
    ''' exception message. On an exception with no Data entries, it also returns the exception message.
    ''' </summary>
    Private Function PE(ByVal strMyUserID As String, ByVal astrPostEvent() As String, ByVal blnSendEmail As Boolean) As String
        Dim strError As String = ""

        Select Case blnSendEmail
            Case False

                'The following code is being added to allow switching between the 
                'WebComm PostEvent feature.
                Try
                    MyWebComm.PostEvent(strMyUserID, astrPostEvent, False)
                    strError = "Done"
                Catch ex As Exception
                    'The following is added to trap for receiving exceptions from the WebComm client.
                    If ex.Data.Count <> 0 Then
                        'Here we are adding each entry of the data,
                        '   followed by the current reply.
                        For Each deNext As DictionaryEntry In ex.Data
                            ' Each Data entry is stored as key, five spaces, value and a
                            ' trailing "|". These entries go into the same collection that
                            ' DoWork posts, so they remain there until the collection is
                            ' cleared.
                            cstrPostEventCollection.Add(deNext.Key.ToString & "     " & deNext.Value.ToString & "|")
                        Next
                        ' strError is still "" at this point, so the entry added here is an
                        ' empty string.
                        cstrPostEventCollection.Add(strError)
                        strError = ex.Message
                    Else
                        strError = ex.Message
                    End If
                End Try

            Case True

                'The following code is being added to allow switching between the 
                'WebComm PostEvent feature.
                Try
                    MyWebComm.PostEvent(strMyUserID, astrPostEvent, True)
                    strError = "Done"
                Catch ex As Exception
                    'The following is added to trap for receiving exceptions from the WebComm client.
                    If ex.Data.Count <> 0 Then
                        'Here we are adding each entry of the data,
                        '   followed by the current reply.
                        For Each deNext As DictionaryEntry In ex.Data
                            cstrPostEventCollection.Add(deNext.Key.ToString & "     " & deNext.Value.ToString & "|")
                        Next
                        cstrPostEventCollection.Add(strError)
                        strError = ex.Message
                    Else
                        strError = ex.Message
                    End If
                End Try

        End Select

        Return strError

    End Function

    Private Sub bwPostEvent_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bwPostEvent.ProgressChanged
        ' Only a progress value of 100 sets the success flag and does the cleanup.
        If e.ProgressPercentage = 100 Then
            blnPostEventSuccessful = True
            Dim strFile As String = (strDataDirectory & "\EZSystem.bin")
            'The following code deletes the Command file.
            If System.IO.File.Exists(strFile) = True Then
                Try
                    System.IO.File.Delete(strFile)

                    ' The collection is cleared only after the command file has been found and
                    ' deleted. If the file is absent, or the delete throws, the queued events
                    ' are kept, but blnPostEventSuccessful is still set to True.
                    If cstrPostEventCollection.Count <> 0 Then
                        cstrPostEventCollection.Clear()
                    End If

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If
    End Sub

    Private Sub bwPostEvent_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bwPostEvent.RunWorkerCompleted
        ' This reports 100 only when the run raised no error and PE returned "Done", or when
        ' there was nothing to post, so only those runs are treated as a success by the
        ' ProgressChanged handler.
        If e.Error Is Nothing AndAlso (e.Result Is Nothing OrElse CStr(e.Result) = "Done") Then
            bwPostEvent.ReportProgress(100)
        End If
    End Sub

    'This routine take the string containing each layername and corresponding color
    'and assigns the colors to each layer.
    Private Sub SetLayerColors(ByVal strColorPreferences As String)
        'The color preferences string looks like:
        'PlatedDrills, 255, 000, 000|NonPlatedDrills, 255, 000, 000|InternalRouts, 000, 000, 000|...

        Dim cstrColorIndexes As New Collection(Of String)
        Dim strLayerType As String = ""
        Dim strRed As String = ""
        Dim strGreen As String = ""
        Dim strBlue As String = ""
        Dim strColorIndex As String = ""

        ' This reads the ColorPreferences property rather than the strColorPreferences
        ' argument.
        If Me.ColorPreferences <> "" Then
            ' Every entry must have at least four comma parts, and the string must not end
            ' with "|". An empty last entry would make astrNextParts(1) throw.
            Dim astrColorPreferences() As String = Me.ColorPreferences.Split("|"c)
            For intPreference As Integer = 0 To astrColorPreferences.GetUpperBound(0)
                strNext = astrColorPreferences(intPreference)
                astrNextParts = strNext.Split(","c)
                ' Trim is needed because AssignDefaultColorPreferences separates entries with
                ' "| ", which leaves a leading space on each part after the split.
                strLayerType = astrNextParts(0).Trim
                strRed = astrNextParts(1).Trim
                strGreen = astrNextParts(2).Trim
                strBlue = astrNextParts(3).Trim

                ' The indexes 1 to 14 must stay identical to those in the second Select Case
                ' below and to the entry order in AssignDefaultColorPreferences. For example,
                ' "TopCopper, 200, 100, 0" becomes "7, 200, 100, 0".
                Select Case strLayerType
                    Case "PlatedDrills"
                        strColorIndex = CStr(intColorIndex.PlatedDrills) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "NonPlatedDrills"
                        strColorIndex = CStr(intColorIndex.NonPlatedDrills) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "InternalRouts"
                        strColorIndex = CStr(intColorIndex.InternalRouts) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "BoardOutline"
                        strColorIndex = CStr(intColorIndex.BoardOutline) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "TopSilkScreen"
                        strColorIndex = CStr(intColorIndex.TopSilkScreen) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "TopSolderMask"
                        strColorIndex = CStr(intColorIndex.TopSolderMask) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "TopCopper"
                        strColorIndex = CStr(intColorIndex.TopCopper) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "2"
                        strColorIndex = CStr(intColorIndex.Layer2) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "3"
                        strColorIndex = CStr(intColorIndex.Layer3) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "4"
                        strColorIndex = CStr(intColorIndex.Layer4) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "5"
                        strColorIndex = CStr(intColorIndex.Layer5) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "BottomCopper"
                        strColorIndex = CStr(intColorIndex.BottomCopper) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "BottomSolderMask"
                        strColorIndex = CStr(intColorIndex.BottomSolderMask) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case "BottomSilkScreen"
                        strColorIndex = CStr(intColorIndex.BottomSilkScreen) & ", " & strRed & ", " & strGreen & ", " & strBlue
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetLayerColors;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End Select

                ' Duplicates are detected by exact string match, so the same layer type with
                ' different spacing or colors is added twice.
                If Not cstrColorIndexes.Contains(strColorIndex) Then
                    cstrColorIndexes.Add(strColorIndex)
                End If
            Next
        End If

        'Map each color index to its RGB values.
        For Each strNext In cstrColorIndexes
            DoDFM("MapColorIndexToRGB, " & strNext)
        Next

        ' The loop below reads cstrLayerNames, so this call is kept ahead of it.
        DoDFM("GetF10LayerNames")

        Dim strLayerName As String = ""
        Dim strColorID As String = ""
        Dim strColorIndecesFile As String = TempDirectory & "\ColorIndeces.txt"
        Dim cstrLayerColorIndexes As New Collection(Of String)

        ' Each entry needs at least four comma parts: name, layer type, an unused third field,
        ' and the color ID at index 3. For example, "Top, TopCopper, x, 5" adds "7, Top".
        ' Layer types not listed are skipped without any message.
        For Each strNext In cstrLayerNames
            astrNextParts = strNext.Split(","c)
            strLayerName = astrNextParts(0).Trim
            strLayerType = astrNextParts(1).Trim
            strColorID = astrNextParts(3).Trim

            Select Case strLayerType
                Case "PlatedDrills"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.PlatedDrills) & ", " & strLayerName)
                Case "NonPlatedDrills"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.NonPlatedDrills) & ", " & strLayerName)
                Case "InternalRouts"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.InternalRouts) & ", " & strLayerName)
                Case "BoardOutline"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.BoardOutline) & ", " & strLayerName)
                Case "TopSilkScreen"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.TopSilkScreen) & ", " & strLayerName)
                Case "TopSolderMask"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.TopSolderMask) & ", " & strLayerName)
                Case "TopCopper"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.TopCopper) & ", " & strLayerName)
                Case "2"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.Layer2) & ", " & strLayerName)
                Case "3"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.Layer3) & ", " & strLayerName)
                Case "4"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.Layer4) & ", " & strLayerName)
                Case "5"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.Layer5) & ", " & strLayerName)
                Case "BottomCopper"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.BottomCopper) & ", " & strLayerName)
                Case "BottomSolderMask"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.BottomSolderMask) & ", " & strLayerName)
                Case "BottomSilkScreen"
                    cstrLayerColorIndexes.Add(CStr(intColorIndex.BottomSilkScreen) & ", " & strLayerName)
            End Select
        Next

        'Write the layer color indeces to a temporary file.
        Dim swColorIndeces As New System.IO.StreamWriter(strColorIndecesFile)
        ' The file gets one "index, layer name" line per layer. StreamWriter replaces any
        ' existing file at this path.
        Try
            For Each strNext In cstrLayerColorIndexes
                swColorIndeces.WriteLine(strNext)
            Next
            swColorIndeces.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' The file is only deleted after this call, because the call is passed the file's
        ' path.
        DoDFM("MapLayerColorIndeces, " & strColorIndecesFile)

        'The following code deletes the temporary file.
        If System.IO.File.Exists(strColorIndecesFile) Then
            Try
                System.IO.File.Delete(strColorIndecesFile)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' This builds the same "type, R, G, B" list that SetLayerColors parses, in index order 1
    ''' to 14.
    ''' </summary>
    Private Sub AssignDefaultColorPreferences()
        'In both cases, we want to assign the default colors to some member
        'variables and to the ColorPreference variable.
        Dim sb As New System.Text.StringBuilder
        'This control has a number of private colors setup to be assigned.
        'Here we use them to create the string that we will pass off to the 
        'Document class.
        sb.Append("PlatedDrills, " & clrPlatedDrills.R.ToString & ", " & clrPlatedDrills.G.ToString & ", " & clrPlatedDrills.B.ToString & "| ")
        sb.Append("NonPlatedDrills, " & clrNonPlatedDrills.R.ToString & ", " & clrNonPlatedDrills.G.ToString & ", " & clrNonPlatedDrills.B.ToString & "| ")
        sb.Append("InternalRouts, " & clrInternalRouts.R.ToString & ", " & clrInternalRouts.G.ToString & ", " & clrInternalRouts.B.ToString & "| ")

        sb.Append("BoardOutline, " & clrBoardOutline.R.ToString & ", " & clrBoardOutline.G.ToString & ", " & clrBoardOutline.B.ToString & "| ")
        sb.Append("TopSilkScreen, " & clrTopSilkScreen.R.ToString & ", " & clrTopSilkScreen.G.ToString & ", " & clrTopSilkScreen.B.ToString & "| ")
        sb.Append("TopSolderMask, " & clrTopSolderMask.R.ToString & ", " & clrTopSolderMask.G.ToString & ", " & clrTopSolderMask.B.ToString & "| ")
        sb.Append("TopCopper, " & clrTopCopper.R.ToString & ", " & clrTopCopper.G.ToString & ", " & clrTopCopper.B.ToString & "| ")

        sb.Append("2, " & clr2.R.ToString & ", " & clr2.G.ToString & ", " & clr2.B.ToString & "| ")
        sb.Append("3, " & clr3.R.ToString & ", " & clr3.G.ToString & ", " & clr3.B.ToString & "| ")
        sb.Append("4, " & clr4.R.ToString & ", " & clr4.G.ToString & ", " & clr4.B.ToString & "| ")
        sb.Append("5, " & clr5.R.ToString & ", " & clr5.G.ToString & ", " & clr5.B.ToString & "| ")

        sb.Append("BottomCopper, " & clrBottomCopper.R.ToString & ", " & clrBottomCopper.G.ToString & ", " & clrBottomCopper.B.ToString & "| ")
        sb.Append("BottomSolderMask, " & clrBottomSolderMask.R.ToString & ", " & clrBottomSolderMask.G.ToString & ", " & clrBottomSolderMask.B.ToString & "| ")
        ' The last entry has no trailing "| ", so splitting on "|" gives no empty entry. A
        ' color of (200, 100, 0) becomes "200, 100, 0", with byte values in decimal without
        ' zero padding, and the alpha channel is dropped.
        sb.Append("BottomSilkScreen, " & clrBottomSilkScreen.R.ToString & ", " & clrBottomSilkScreen.G.ToString & ", " & clrBottomSilkScreen.B.ToString)

        m_ColorPreferences = sb.ToString
        ColorPreferences = m_ColorPreferences

    End Sub

End Class
