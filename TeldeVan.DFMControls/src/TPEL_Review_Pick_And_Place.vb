' Loads a pick-and-place CSV chosen through Browse and finds the header row whose first field is
' REFDES. Every line after that row becomes a component record, and the REFDES combo box is filled
' with one entry per record. A marker line is built for each record, kept in cstrMarkers and
' written to Markers.txt. Selecting a REFDES validates that record, shows its fields, updates the
' navigation buttons and sends its marker and layer-visibility requests through WF_DFMResults.
' Component data, markers and combo items all share one index, and layer numbers resolve through
' cstrLayerNames, which is filled when ProcessDFMResults handles "GetF10LayerNames".
Imports System.IO

Public Class TPEL_Review_Pick_And_Place
    ''' <summary>
    ''' Makes the handler wiring in LoadDFMControlFromFormReport run only once. A second run would
    ''' attach every handler again, and each click would then be handled twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' Replaced by the result of ReadDFMResultsFile for the "GetF10LayerNames" action.
    ''' GetLayerNumberOf and GetLayerNameOf look up TopCopper, BottomCopper and the silk screen
    ''' layers in it.
    ''' </summary>
    Private cstrLayerNames As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' One pipe-separated marker per working component, in the same order as cstrNewComponentData.
    ''' ShowMarker can therefore take the combo box index directly.
    ''' </summary>
    Private cstrMarkers As New ObjectModel.Collection(Of String)

    ''' <summary>
    ''' Both line collections receive every raw line of the last loaded file, header and preamble
    ''' lines included.
    ''' </summary>
    Private cstrOriginalLinesInPickAndPlaceFile As New ObjectModel.Collection(Of String)
    Private cstrNewLinesInPickAndPlaceFile As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Shared scratch strings. The For Each in WriteMarkerFile uses strNewLine as its loop
    ''' variable, so afterwards it holds the last marker written.
    ''' </summary>
    Private strCurrentLine As String = ""
    Private strNewLine As String = ""

    ''' <summary>
    ''' Only the lines after the REFDES header. Position i here matches item i of cboREFDES.
    ''' </summary>
    Private cstrOriginalComponentData As New ObjectModel.Collection(Of String)
    Private cstrNewComponentData As New ObjectModel.Collection(Of String)

    ''' <summary>
    ''' Stays -1 until a file has been loaded. After that it holds the number of component lines, or
    ''' 0 when the header is missing or is the last line.
    ''' </summary>
    Private intOriginalNumberOfComponents As Integer = -1
    Private intNewNumberOfComponents As Integer = -1

    ''' <summary>
    ''' The _Current fields describe the selected row. ShowOriginalComponentData sets them one by
    ''' one, so a row that fails validation part way leaves the earlier fields updated.
    ''' </summary>
    Private strREFDES_Current As String = ""
    Private strCOMP_DEVICE_TYPE_Current As String = ""
    Private strCOMP_VALUE_Current As String = ""
    Private strCOMP_TOL_Current As String = ""
    Private strCOMP_PACKAGE_Current As String = ""
    Private strSYM_X_Current As String = ""
    Private strSYM_Y_Current As String = ""
    Private strSYM_ROTATE_Current As String = ""
    Private strSYM_MIRROR_Current As String = ""
    Private dblSYM_X_Current As Double = 0
    Private dblSYM_Y_Current As Double = 0

    ''' <summary>
    ''' The _New fields are overwritten for each row in the BuildMarkerCollection loop, so
    ''' afterwards they hold the last row processed.
    ''' </summary>
    Private strREFDES_New As String = ""
    Private strCOMP_DEVICE_TYPE_New As String = ""
    Private strCOMP_VALUE_New As String = ""
    Private strCOMP_TOL_New As String = ""
    Private strCOMP_PACKAGE_New As String = ""
    Private strSYM_X_New As String = ""
    Private strSYM_Y_New As String = ""
    Private strSYM_ROTATE_New As String = ""
    Private strSYM_MIRROR_New As String = ""
    Private dblSYM_X_New As Double = 0
    Private dblSYM_Y_New As Double = 0

    ' Example: PickAndPlace.csv

    ' REFDES,COMP_DEVICE_TYPE,COMP_VALUE,COMP_TOL,COMP_PACKAGE,SYM_X,SYM_Y,SYM_ROTATE,SYM_MIRROR
    ' ZR1803,2001,8.2K,        ,50310001,-0.0475600000,-0.6351460000,0,NO
    ' ZR2019,2002,10K,        ,50310004,-0.1634000000,-0.0666460000,90,NO
    ' ZR2028,2002,10K,        ,50310004,0.4042300000,-1.4450700000,270,NO
    ' ZR2305,2003,68,         ,50310005,-0.7213500000,-0.7358700000,270,NO
    ' ZR4008,2004,1K,         ,50310002,1.8092810000,-2.0534880000,90,NO
    ' ZR6901,2005,4.75K,      ,50310013,-1.0555000000,0.7750000000,0,NO


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' All nine buttons share one handler that switches on the control's Name. A button renamed in
    ''' the designer would fall through to that handler's Case Else.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnBrowse.Click, AddressOf btnButton_Click
        AddHandler btnFirstREFDES.Click, AddressOf btnButton_Click
        AddHandler btnBackREFDES.Click, AddressOf btnButton_Click
        AddHandler btnNextREFDES.Click, AddressOf btnButton_Click
        AddHandler btnLastREFDES.Click, AddressOf btnButton_Click
        AddHandler btnDelete.Click, AddressOf btnButton_Click
        AddHandler btnAdd.Click, AddressOf btnButton_Click
        AddHandler btnRestoreOriginalValues.Click, AddressOf btnButton_Click
        AddHandler btnSaveChanges.Click, AddressOf btnButton_Click

        AddHandler cboREFDES.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
    End Sub

    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim btn As Button
        btn = CType(sender, Button)
        Select Case btn.Name
            Case "btnBrowse"
                Dim dlgOpenFile As New OpenFileDialog()

                dlgOpenFile.Multiselect = False
                ' The open dialog starts in the user's Personal (Documents) folder.
                dlgOpenFile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                dlgOpenFile.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"

                Dim dlgResult As DialogResult = dlgOpenFile.ShowDialog

                If dlgResult <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                ' Returns "OK", or "Error" after the exception message has already been shown.
                Dim strRetVal As String = LoadCSVPickAndPlaceFile(dlgOpenFile.FileName)

                If strRetVal = "OK" Then
                    intOriginalNumberOfComponents = BuildOriginalComponentCollection()

                    ' Zero means either no REFDES header was found or the header was the last
                    ' line.
                    Select Case intOriginalNumberOfComponents
                        Case Is > 0
                            ' OK
                        Case Else ' No component data found. Error.
                            MessageBox.Show("No Component Data was found in:" & vbCrLf _
                             & "" & vbCrLf _
                             & "  " & dlgOpenFile.FileName, _
                             "No Component Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                    End Select

                    txtDesignName.Text = GetDesignName()

                    ' Working copy of components for "what-if" processing.
                    If cstrNewComponentData.Count <> 0 Then
                        ' Cleared first so that loading a second file does not append to the
                        ' previous working copy.
                        cstrNewComponentData.Clear()
                    End If
                    For I As Integer = 0 To cstrOriginalComponentData.Count - 1
                        cstrNewComponentData.Add(cstrOriginalComponentData(I))
                    Next

                    ' Create Fiducial markers
                    Dim strMarkerRetVal As String = BuildMarkerCollection()
                    ' An empty string means every row produced a marker. On an error, the marker
                    ' file and combo box are left unchanged, so the combo box keeps any previous
                    ' file's entries.
                    If strMarkerRetVal <> "" Then
                        MessageBox.Show(strMarkerRetVal)
                        Exit Sub
                    End If
                    ' Write Marker file
                    WriteMarkerFile()
                    LoadREFDESComboBox()
                    cboREFDES.Enabled = True
                    ' Assigning index 0 raises SelectedIndexChanged, which validates and displays
                    ' the first component without any user action.
                    cboREFDES.SelectedIndex = 0
                End If

            Case "btnFirstREFDES"
                cboREFDES.SelectedIndex = 0


            Case "btnBackREFDES"
                ' Back and Next rely on DetermineButtonEnableStatus disabling them at the ends of
                ' the list.
                cboREFDES.SelectedIndex -= 1

            Case "btnNextREFDES"
                cboREFDES.SelectedIndex += 1

            Case "btnLastREFDES"
                ' The component count equals the number of combo items, because LoadREFDESComboBox
                ' adds exactly one item per component line.
                cboREFDES.SelectedIndex = cstrOriginalComponentData.Count - 1

            Case "btnAdd"

            Case "btnDelete"

            Case "btnRestoreOriginalValues"

            Case "btnSaveChanges"

            Case Else
                ' Reached only by a button whose Name matches none of the cases above.
                MessageBox.Show("Additional cases need to be handled in " & _
                "TPEL_Review_Pick_And_Place; btnButton_Click", _
                 "Alert To Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim cbo As ComboBox
        cbo = CType(sender, ComboBox)
        Select Case cbo.Name
            Case "cboREFDES"
                Dim intIndex As Integer
                intIndex = cbo.SelectedIndex

                Dim strRetVal2 As String

                ' The component line is validated before anything is displayed. Only an "OK"
                ' result updates the text boxes and the marker view, and any other result is shown
                ' as a message.
                strRetVal2 = ShowOriginalComponentData(intIndex)

                If strRetVal2 = "OK" Then
                    DisplayCurrentValues()
                    DetermineButtonEnableStatus()
                    ' Uses the same index for cstrMarkers, because markers were built in component
                    ' order.
                    ShowMarker(intIndex)
                Else
                    DetermineButtonEnableStatus()
                    MessageBox.Show(strRetVal2)
                End If

            Case Else
                ' Nothing
        End Select
    End Sub

    Private Sub TPEL_Review_Pick_And_Place_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The navigation controls stay disabled until a file is loaded and the first selection
        ' enables them.
        If blnMeLoadedAlready = False Then
            Me.AddEventHandlers()
            Me.btnFirstREFDES.Enabled = False
            Me.btnBackREFDES.Enabled = False
            Me.btnNextREFDES.Enabled = False
            Me.btnLastREFDES.Enabled = False
            Me.cboREFDES.Enabled = False
            Me.btnRestoreOriginalValues.Enabled = False
            Me.btnSaveChanges.Enabled = False
            blnMeLoadedAlready = True
        End If
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        ' Stores the step's parameters in the inherited properties and then requests the layer
        ' names.
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        ' Sends the "GetF10LayerNames" action. The returned layer names are stored by the matching
        ' case in ProcessDFMResults.
        WF_DFMResults("", "GetF10LayerNames")
        If cstrLayerNames.Count <= 0 Then
            MessageBox.Show("Please load your job data into " & EditorName, _
             "No Job Loaded", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        ' Status is Aborted, Error, Timeout or OK
        ' DoDFM_EventArgument contains parameters
        ' strReturnedFromVMEZQ contains file name of file containing values to populate control with

        Dim strAction As String = ""

        ' The action is the first comma-separated token. For example, "ShowErrors, True,
        ' Markers.txt" gives "ShowErrors", and an argument without a comma is used whole.
        If DoDFM_EventArgument.IndexOf(",") = -1 Then
            strAction = DoDFM_EventArgument
        Else
            Dim strTempAry() As String
            strTempAry = DoDFM_EventArgument.Split(",")
            ' strAction is set from first value in the strTempAry
            strAction = strTempAry(0).Trim
        End If

        Select Case strAction
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If

                ' Replaces the collection object with the one returned by ReadDFMResultsFile.
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetUnits"
                Dim cstrUnits As New ObjectModel.Collection(Of String)
                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first line of the returned file is used. "inch" becomes "in", and any
                ' other unit is kept as read.
                strVMEZUnits = cstrUnits(0).Trim

                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select

            Case "ShowErrors"
                WF_DFMResults("Yes", "")

            Case Else
                ' If we don't need VMEZQ's response, then nothing required in this case.
        End Select
    End Sub

    ''' <summary>
    ''' Reads the file line by line into both line collections. Returns "OK", or "Error" when
    ''' opening or reading throws.
    ''' </summary>
    Private Function LoadCSVPickAndPlaceFile(ByVal strFileNameToRead As String) As String
        Dim strRetVal As String = "OK"
        Dim strNextLine As String = ""

        If cstrOriginalLinesInPickAndPlaceFile.Count <> 0 Then
            cstrOriginalLinesInPickAndPlaceFile.Clear()
        End If

        If cstrNewLinesInPickAndPlaceFile.Count <> 0 Then
            cstrNewLinesInPickAndPlaceFile.Clear()
        End If

        ' Our read-only stream.
        Dim srRead As System.IO.StreamReader = Nothing
        Try
            srRead = New System.IO.StreamReader(strFileNameToRead)
            Me.Cursor = Cursors.WaitCursor
            ' Peek returns -1 at end of file. An empty file therefore leaves both collections
            ' empty and still returns "OK".
            While (srRead.Peek() <> -1) ' Not at end of file.
                strNextLine = srRead.ReadLine()
                cstrOriginalLinesInPickAndPlaceFile.Add(strNextLine)
                cstrNewLinesInPickAndPlaceFile.Add(strNextLine)
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        Finally
            ' The Finally block closes the reader and restores the cursor on both the normal path
            ' and the Return "Error" path.
            If srRead IsNot Nothing Then
                srRead.Close()
            End If

            Me.Cursor = Cursors.Default
        End Try
        Return strRetVal
    End Function

    ''' <summary>
    ''' Returns the value from the first line whose first comma field starts with "Design Name", or
    ''' an empty string when no line does.
    ''' </summary>
    Private Function GetDesignName() As String
        Dim strRetVal As String = ""

        For I As Integer = 0 To cstrOriginalLinesInPickAndPlaceFile.Count - 1
            Dim strTemp1 As String = cstrOriginalLinesInPickAndPlaceFile(I)
            Dim strAry() As String
            strAry = strTemp1.Split(",")
            Select Case strAry(0).StartsWith("Design Name")
                Case True ' Found it.
                    ' For "Design Name: Board", Substring(12) gives " Board" and Trim gives
                    ' "Board". When the first field holds only the label, the next field is read.
                    strRetVal = strAry(0).Substring(Math.Min(12, strAry(0).Length)).Trim
                    If strRetVal = "" AndAlso strAry.Length > 1 Then
                        strRetVal = strAry(1).Trim
                    End If

                    Exit For
                Case False

            End Select
        Next

        Return strRetVal
    End Function

    ''' <summary>
    ''' Returns the number of component lines copied into cstrOriginalComponentData. When no header
    ''' is found, intRetVal keeps its Integer default of 0.
    ''' </summary>
    Private Function BuildOriginalComponentCollection() As Integer
        ' cstrOriginalLinesInPickAndPlaceFile has all of the lines in the CSV file
        ' cstrOriginalComponentData is the goal of this method.

        Dim intRetVal As Integer

        If cstrOriginalComponentData.Count <> 0 Then
            cstrOriginalComponentData.Clear()
        End If

        Dim intIndex As Integer = -1

        For I As Integer = 0 To cstrOriginalLinesInPickAndPlaceFile.Count - 1
            Dim strTemp1 As String = cstrOriginalLinesInPickAndPlaceFile(I)
            Dim strAry() As String
            strAry = strTemp1.Split(",")
            ' A line without a comma has an upper bound of 0 and is skipped. A header candidate
            ' must contain at least two fields.
            If strAry.GetUpperBound(0) > 0 Then
                Select Case strAry(0).Trim
                    Case "REFDES" ' Found it.
                        intIndex = I + 1
                        Exit For
                    Case Else

                End Select
            End If
        Next


        Select Case intIndex
            Case Is <> -1
                Select Case intIndex
                    ' intIndex equals Count only when the header was the final line, so nothing
                    ' follows it.
                    Case Is <> cstrOriginalLinesInPickAndPlaceFile.Count ' More lines after REFDEF line
                        ' Read until end of file (line)
                        For I As Integer = intIndex To cstrOriginalLinesInPickAndPlaceFile.Count - 1
                            ' Every later line is copied unfiltered, blank lines included. A blank
                            ' line gets rejected later by the field-count checks.
                            strCurrentLine = cstrOriginalLinesInPickAndPlaceFile(I)
                            cstrOriginalComponentData.Add(strCurrentLine)
                        Next

                        intRetVal = cstrOriginalComponentData.Count
                    Case Else ' REFDEF is the last line in the file. (No component data)
                        intRetVal = 0
                End Select
            Case Else

        End Select

        Return intRetVal

    End Function

    ''' <summary>
    ''' Each item is the trimmed first field of a component line. A duplicate REFDES therefore
    ''' appears twice, at two different indexes.
    ''' </summary>
    Private Sub LoadREFDESComboBox()
        If cboREFDES.Items.Count <> 0 Then
            cboREFDES.Items.Clear()
        End If

        For I As Integer = 0 To cstrOriginalComponentData.Count - 1
            Dim strTemp1 As String = cstrOriginalComponentData(I)
            Dim strAry() As String
            strAry = strTemp1.Split(",")
            cboREFDES.Items.Add(strAry(0).Trim)
        Next

    End Sub

    Private Function ShowOriginalComponentData(ByVal intIndex As Integer) As String
        ' intIndex is to the selected REFDES
        Dim strRetVal As String = "OK"

        ' An index past the last component returns "Data Not Found." before any field is touched.
        If intIndex > cstrOriginalComponentData.Count - 1 Then
            Return "Data Not Found."
        End If

        strCurrentLine = cstrOriginalComponentData(intIndex)
        ' strNewLine starts equal to the selected original line.
        strNewLine = strCurrentLine

        Dim strTemp1 As String = strCurrentLine

        Dim strAry() As String
        strAry = strTemp1.Split(",")
        '   0      1       2    3     4      5    6      7       8 
        'REFDES,DEVTYPE,VALUE,TOL,COMPACK,SYMX,SYMY,SYMROTE,SYMMIR

        If strAry.GetUpperBound(0) > 7 Then
            ' At least nine fields (upper bound 8) are required, and any extra fields are ignored.
            strREFDES_Current = strAry(0).Trim
            strCOMP_DEVICE_TYPE_Current = strAry(1).Trim
            strCOMP_VALUE_Current = strAry(2).Trim
            strCOMP_TOL_Current = strAry(3).Trim
            strCOMP_PACKAGE_Current = strAry(4).Trim
            strSYM_X_Current = strAry(5).Trim
            Try
                ' c2dbl converts with ciUS. If it throws, the SYM_X text is returned in the
                ' message and the later fields are not parsed.
                dblSYM_X_Current = c2dbl(strSYM_X_Current, ciUS)
            Catch ex As Exception
                Return "SYM_X for REFDES " & strREFDES_Current & vbCrLf _
                 & "cannot be converted to a number." & vbCrLf _
                 & "" & vbCrLf _
                 & "  SYM_X = " & strSYM_X_Current
            End Try

            strSYM_Y_Current = strAry(6).Trim
            Try
                dblSYM_Y_Current = c2dbl(strSYM_Y_Current, ciUS)
            Catch ex As Exception
                Return "SYM_Y for REFDES " & strREFDES_Current & vbCrLf _
                 & "cannot be converted to a number." & vbCrLf _
                 & "" & vbCrLf _
                 & "  SYM_Y = " & strSYM_Y_Current
            End Try

            strSYM_ROTATE_Current = strAry(7).Trim
            ' Rotation is compared as exact text after Trim. "90" passes, but "90.0" or "-90" is
            ' reported.
            Select Case strSYM_ROTATE_Current
                Case "0", "90", "180", "270"
                    ' OK

                Case Else
                    Return "Unexpected SYM_ROTATE value found." & vbCrLf _
                     & "" & vbCrLf _
                     & "Expected one of the following values:" & vbCrLf _
                     & "   0" & vbCrLf _
                     & "  90" & vbCrLf _
                     & " 180" & vbCrLf _
                     & " 270" & vbCrLf _
                     & "" & vbCrLf _
                     & "The actual value of SYM_ROTATE is " & strSYM_ROTATE_Current
            End Select

            strSYM_MIRROR_Current = strAry(8).Trim
            ' The comparison ignores case, so "no" passes, while the stored value keeps the file's
            ' casing for display.
            Select Case strSYM_MIRROR_Current.ToUpper
                Case "NO", "YES"
                    ' OK

                Case Else
                    Return "Unexpected SYM_MIRROR value found." & vbCrLf _
                     & "" & vbCrLf _
                     & "Expected one of the following values:" & vbCrLf _
                     & " NO" & vbCrLf _
                     & " YES" & vbCrLf _
                     & "The actual value of SYM_MIRROR is " & strSYM_MIRROR_Current
            End Select
        Else
            ' GetUpperBound plus one is the number of fields found. For example, a line with five
            ' commas reports "Only 6 found."
            Return "Not enough component data values." & vbCrLf _
             & "" & vbCrLf _
             & " Expected 8 values." & vbCrLf _
             & " Only " & (strAry.GetUpperBound(0) + 1) & " found."
        End If

        Return strRetVal
    End Function

    Private Sub DisplayCurrentValues()
        txtREFDES.Text = strREFDES_Current
        txtCOMP_DEVICE_TYPE.Text = strCOMP_DEVICE_TYPE_Current
        txtCOMP_VALUE.Text = strCOMP_VALUE_Current
        ' In the sample data the tolerance column is spaces only. It trims to an empty string and
        ' is shown as "Not Set".
        If strCOMP_TOL_Current = "" Then
            txtCOMP_TOL.Text = "Not Set"
        Else
            txtCOMP_TOL.Text = strCOMP_TOL_Current
        End If
        txtCOMP_PACKAGE.Text = strCOMP_PACKAGE_Current
        txtSYM_X.Text = strSYM_X_Current
        txtSYM_Y.Text = strSYM_Y_Current
        cboSYM_ROTATE.SelectedItem = strSYM_ROTATE_Current
        cboSYM_MIRROR.SelectedItem = strSYM_MIRROR_Current
    End Sub

    Private Sub DetermineButtonEnableStatus()
        ' The cases are tested in order. With a single item, index 0 matches Case 0 first, so Next
        ' is disabled because Count > 1 is False.
        Select Case cboREFDES.SelectedIndex
            Case 0 ' First in queue, cannot select Back or First
                btnBackREFDES.Enabled = False
                btnNextREFDES.Enabled = (cboREFDES.Items.Count > 1)
                btnFirstREFDES.Enabled = True
                btnLastREFDES.Enabled = True
            ' For example, with six items, index 5 matches here, which disables Next and enables
            ' Back.
            Case cboREFDES.Items.Count - 1 ' Last in queue, cannot select Next or Last
                btnFirstREFDES.Enabled = True
                btnLastREFDES.Enabled = True
                btnNextREFDES.Enabled = False
                btnBackREFDES.Enabled = True
            Case Else
                ' Middle positions change only Back and Next. First and Last keep whatever state
                ' the previous selection gave them.
                btnBackREFDES.Enabled = True
                btnNextREFDES.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Builds one marker per line of cstrNewComponentData, placed on TopCopper when SYM_MIRROR is
    ''' NO and on BottomCopper when it is YES. Returns "" on success. Otherwise it returns the first
    ''' conversion or field-count error and stops, leaving fewer markers than components.
    ''' </summary>
    Private Function BuildMarkerCollection() As String
        Dim strRetVal As String = ""

        Dim strTemp1 As String = ""
        Dim strSide As String = ""
        Dim strLayerNumber As String = ""

        If cstrMarkers.Count <> 0 Then
            cstrMarkers.Clear()
        End If

        For I As Integer = 0 To cstrNewComponentData.Count - 1
            strNewLine = cstrNewComponentData(I)
            Dim strAry() As String
            strAry = strNewLine.Split(",")
            '   0      1       2    3     4      5    6      7       8 
            'REFDES,DEVTYPE,VALUE,TOL,COMPACK,SYMX,SYMY,SYMROTE,SYMMIR

            If strAry.GetUpperBound(0) < 8 Then
                ' Needs nine fields like ShowOriginalComponentData. This check returns the
                ' offending line, and the loop stops.
                strRetVal = "Not enough component data values in line: " & strNewLine
                Exit For
            End If

            strREFDES_New = strAry(0).Trim
            strSYM_X_New = strAry(5).Trim
            strSYM_Y_New = strAry(6).Trim
            strSYM_MIRROR_New = strAry(8).Trim

            Try
                ' A conversion failure returns the exception message, and the loop stops. Markers
                ' already built stay in cstrMarkers.
                dblSYM_X_New = c2dbl(strSYM_X_New, ciUS)
            Catch ex As Exception
                strRetVal = ex.Message
                Exit For
            End Try

            Try
                dblSYM_Y_New = c2dbl(strSYM_Y_New, ciUS)
            Catch ex As Exception
                strRetVal = ex.Message
                Exit For
            End Try

            ' NO places the marker on TopCopper and YES places it on BottomCopper, ignoring case.
            ' Any other value gives an empty side and layer number, but the marker is still added.
            Select Case strSYM_MIRROR_New.ToUpper
                Case "NO"
                    ' Top
                    strSide = "Top"
                    strLayerNumber = GetLayerNumberOf("TopCopper", cstrLayerNames)

                Case "YES"
                    ' Bottom
                    strSide = "Bottom"
                    strLayerNumber = GetLayerNumberOf("BottomCopper", cstrLayerNames)

                Case Else
                    strSide = ""
                    strLayerNumber = ""

            End Select

            ' Format should be:
            ' Layer Number, Marker Type, X, Y, Text
            ' Example: 4,Position,4,0,C301
            ' Our example tweaked:
            strTemp1 = strLayerNumber & "| Position | " & strSYM_X_New & " | " & strSYM_Y_New & " | REFDES = " & strREFDES_New & "; " & strSide & " Layer."
            ' For the sample row ZR1803 on a top layer numbered L, the marker is "L| Position |
            ' -0.0475600000 | -0.6351460000 | REFDES = ZR1803; Top Layer."
            cstrMarkers.Add(strTemp1)
        Next

        Return strRetVal

    End Function

    Private Sub WriteMarkerFile()
        ' Opened with append False, so each load overwrites the previous Markers.txt in
        ' TempDirectory.
        Dim strMarkerFile As String = TempDirectory & "\Markers.txt"
        Dim sr As New StreamWriter(strMarkerFile, False)
        sr.WriteLine("Marker file created on " & Now.ToString & ".")

        Try
            For Each strNewLine In cstrMarkers
                ' Pipes become commas in the written line, while cstrMarkers keeps its pipes so
                ' ShowMarker can split off the layer number.
                sr.WriteLine(strNewLine.Replace("|", ","))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
        End Try

        ' Asks for the markers in Markers.txt to be shown, using the "ShowErrors" action and file
        ' name.
        WF_DFMResults("", "ShowErrors, True, Markers.txt")
    End Sub

    Private Sub ShowMarker(ByVal intMarkerIndex As Integer)
        Dim strAry() As String
        Dim strLayerNumber As String
        Dim strRelatedLayerNumber As String = ""
        Dim strLayerName As String

        ' The index comes from cboREFDES and matches the marker built for the same component line.
        Dim strMarker As String = cstrMarkers(intMarkerIndex)
        strAry = strMarker.Split("|")
        strLayerNumber = strAry(0).Trim

        ' Maps the marker's layer number back to a name, so only TopCopper and BottomCopper
        ' markers get a related layer.
        strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)

        ' Sends the whole marker, converted to comma form, with the "ShowNextError" action.
        WF_DFMResults("", "ShowNextError, " & strMarker.Replace("|", ","))
        ' ShowNextError, 64, Marker, -15.73857, 0.00226, REFDES error
        Select Case strLayerName
            ' The copper layer is paired with its silk screen layer. For example, top copper T and
            ' top silk S give the list "T, S".
            Case "TopCopper"
                strLayerNumber = GetLayerNumberOf("TopCopper", cstrLayerNames)
                strRelatedLayerNumber = GetLayerNumberOf("TopSilkScreen", cstrLayerNames)
            Case "BottomCopper"
                strLayerNumber = GetLayerNumberOf("BottomCopper", cstrLayerNames)
                strRelatedLayerNumber = GetLayerNumberOf("BottomSilkScreen", cstrLayerNames)
            ' Reached, for example, when SYM_MIRROR was neither NO nor YES and the marker has an
            ' empty layer number.
            Case Else
                MessageBox.Show("Additional cases need to be handled in " & _
                "TPEL_Review_Pick_And_Place; ShowMarker", _
                 "Alert To Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        If strRelatedLayerNumber <> "" Then
            strLayerNumber = strLayerNumber & ", " & strRelatedLayerNumber
        End If

        ' "Only" is followed by the layer list built above, either one layer number or a copper
        ' and silk screen pair.
        WF_DFMResults("", "SetLayerVisibility, Only, " & strLayerNumber)
        ' SetLayerVisibility, Only, 32

    End Sub

End Class
