' Saves a quote session into one master binary file and loads it back again, and writes the main
' form's state into the encrypted XMZ form file. SaveMasterBinaryFile first updates the form file
' through SaveMainFormToXMLFormFile and a short-lived DFMUserControl. It then uses BinaryFormatter
' to serialize, in order, a version string, the active DFM rule name, three directory snapshots
' built by CopyFilesFromDirectoryToByteArrayCollection and, for version 2, a set of key=value
' settings. ReadMasterBinFile reads the same items in the same order through
' MasterBinFileSerializationBinder, rewrites the directories, repopulates the form and reselects
' the saved tree node. Both sides share the class's encoding, its directory fields and the XMZ
' form file, so any change to the write order must be mirrored in the read order.
Imports System
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml
Imports System.Collections.ObjectModel
Partial Public Class EZPCBQuote
  Inherits System.Windows.Forms.UserControl

  'Only the types that a master binary file (and a job's .ezj file) holds may be read from it:
  Friend Class MasterBinFileSerializationBinder
    Inherits System.Runtime.Serialization.SerializationBinder

    ''' <summary>
    ''' Called by the formatter for each type named in the stream; it accepts only the type-name
    ''' patterns checked below and rejects everything else before any object of that type is built.
    ''' </summary>
    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
      ' Collection(Of Byte()) keeps its items in an inner List(Of Byte()), so the List pattern
      ' must be accepted as well, or every directory snapshot would fail to load.
      If typeName = "System.Byte[]" OrElse _
         typeName.StartsWith("System.Collections.ObjectModel.Collection`1[[System.Byte[],", StringComparison.Ordinal) OrElse _
         typeName.StartsWith("System.Collections.Generic.List`1[[System.Byte[],", StringComparison.Ordinal) Then
        ' Returning Nothing from a SerializationBinder lets the formatter resolve the type from
        ' the assembly and type names in the stream as it normally would.
        Return Nothing
      End If
      ' Any other type stops the whole read; ReadMasterBinFile's Catch turns this exception into
      ' its returned message.
      Throw New System.Runtime.Serialization.SerializationException("Unexpected type in file: " & typeName)
    End Function
  End Class

  'Open Master Binary File:
  Private Function ReadMasterBinFile(ByVal strFileName As String) As String
    ' Returns "OK" on success; otherwise it returns "Cancel", the version error, an exception
    ' message or whatever RepopulateMainFormFromXMLFile reported.
    Dim srMsg As String = "OK"

    blnReadingMasterBinFile = True 'This disables certain event handlers, so that, for example, a logo doesn't get downloaded again unnecessarily.
    blnGetMTWResultsFromXMZFile = False 'This ensures that the SetEZPCBQuoteProperty_EventRaised event doesn't get called during manufacturability tests.
    DeleteUnneededFiles()

    Dim stream As FileStream = Nothing
    Try
      Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
      Dim formatter As BinaryFormatter = New BinaryFormatter()
      ' The binder must be set before the first Deserialize call so that every item in the file is
      ' checked against it.
      formatter.Binder = New MasterBinFileSerializationBinder()
      stream = New FileStream(strFileName, FileMode.Open)

      Dim strConverted As String = ""
      Dim ByteArray As Byte()
      ' The first item is the version number written as text, e.g.
      ' intMasterBinaryFileVersionNumber 2 is saved as the bytes of "2" and decoded here back to
      ' "2".
      ByteArray = CType(formatter.Deserialize(stream), Byte())
      strConverted = encoding.GetString(ByteArray)

      Dim strDFMTreeViewNodeName As String = ""
      Dim MasterCollection_DFMFiles As System.Collections.ObjectModel.Collection(Of Byte()) = New Collections.ObjectModel.Collection(Of Byte())
      Dim MasterCollection_DFMDesignFiles As System.Collections.ObjectModel.Collection(Of Byte()) = New Collections.ObjectModel.Collection(Of Byte())
      Dim MasterCollection_CustomerDesignFiles As System.Collections.ObjectModel.Collection(Of Byte()) = New Collections.ObjectModel.Collection(Of Byte())

      ' The items below are read in exactly the order SaveMasterBinaryFile wrote them: rule name,
      ' DFM bin files, Temp files, then original customer files.
      Select Case strConverted
        Case "1", "2" 'These are valid contents of strConverted
          Dim ByteArrayName As Byte()
          ByteArrayName = CType(formatter.Deserialize(stream), Byte())
          strDFMTreeViewNodeName = encoding.GetString(ByteArrayName)

          'strDFMBinFiles
          MasterCollection_DFMFiles = CType(formatter.Deserialize(stream), System.Collections.ObjectModel.Collection(Of Byte()))
          ' Each collection alternates file-name bytes and file-content bytes, as built by
          ' CopyFilesFromDirectoryToByteArrayCollection.
          WriteFilesToDirectoryFromByteArrayCollection(strDFMBinFilesDirectory, MasterCollection_DFMFiles)

          'Temp directory:
          MasterCollection_DFMDesignFiles = CType(formatter.Deserialize(stream), System.Collections.ObjectModel.Collection(Of Byte()))
          WriteFilesToDirectoryFromByteArrayCollection(TempDirectory, MasterCollection_DFMDesignFiles)

          'Original Customer Data Directory:
          MasterCollection_CustomerDesignFiles = CType(formatter.Deserialize(stream), System.Collections.ObjectModel.Collection(Of Byte()))
          WriteFilesToDirectoryFromByteArrayCollection(OriginalCustomerDataDirectory, MasterCollection_CustomerDesignFiles)
        Case Else
          MessageBox.Show("Additional cases need to be handled in EZPCBQuote; ReadMasterBinFile;", "Alert to programmer!", _
                          MessageBoxButtons.OK, MessageBoxIcon.Stop)
          ' Returning here still runs Finally, so the stream is closed and the flag and cursor are
          ' reset.
          Return "Unexpected file version: " & strConverted
      End Select

      ' Only version 2 files carry the extra settings collection, so version 1 files stop after
      ' the three directory snapshots.
      If strConverted = "2" Then
        Dim MasterCollection_DFMBinFiles As System.Collections.ObjectModel.Collection(Of Byte()) = New Collections.ObjectModel.Collection(Of Byte())
        MasterCollection_DFMBinFiles = CType(formatter.Deserialize(stream), System.Collections.ObjectModel.Collection(Of Byte()))
        Dim strArrayofRucColors As Collections.ObjectModel.Collection(Of String) = New Collections.ObjectModel.Collection(Of String)
        For i = 0 To MasterCollection_DFMBinFiles.Count - 1
          strArrayofRucColors.Add(encoding.GetString(MasterCollection_DFMBinFiles(i)))
        Next
        For i = 0 To strArrayofRucColors.Count - 1
          ' Each entry looks like "EZQOpenMode = X"; splitting on "=" and trimming gives the key
          ' "EZQOpenMode" and the value "X".
          Dim strText() As String = strArrayofRucColors(i).Split("="c)
          Select Case strText(0).Trim
            Case "DFMSummaryDataSource"
              DFMSummaryDataSource = strText(1).Trim
            Case "EZQOpenMode"
              EZQOpenMode = strText(1).Trim
            ' An unknown key shows the upgrade message but does not stop the load; the loop goes
            ' on with the next entry.
            Case Else
              MessageBox.Show("To open this file, you must upgrade to the" & vbCrLf & _
                              "latest version of Smart DFM." & vbCrLf & _
                              vbCrLf & _
                              "Please close Smart DFM and then select" & vbCrLf & _
                              Chr(34) & "Help->Check For Updates" & Chr(34) & " in " & Me.strEditorName & ".", _
                              "Please Install Latest Version of Smart DFM", _
                              MessageBoxButtons.OK, MessageBoxIcon.Stop)
          End Select
        Next
      End If

      ' The file is fully read at this point, so it is closed before the rebuilt directories are
      ' processed.
      stream.Close()

      ' These steps depend on the directories that were just rewritten; RestoreColorInfo reads the
      ' CurrentColorInfo.txt that SaveMasterBinaryFile placed in Temp before archiving it.
      PlaceOriginalDataFileIntoOriginalCustomerDataDirectory()

      LoadFilesFromDFMBinFilesDirectory()

      RestoreColorInfo(TempDirectory & "\CurrentColorInfo.txt")

      ' The reply from RepopulateMainFormFromXMLFile decides whether the load is completed,
      ' completed after a region change, or abandoned.
      srMsg = RepopulateMainFormFromXMLFile()
      Select Case srMsg
        Case "OK"
          ' Searches only the first two levels of the tree for the child node whose Name matches
          ' the saved rule name.
          For Each N1 As TreeNode In tvDFM.Nodes 'Iterate through each major node
            If N1.Nodes.Count > 0 Then
              For Each N2 As TreeNode In N1.Nodes 'Each major node is an array
                If N2.Name = strDFMTreeViewNodeName Then
                  ' The flag is raised around the selection so that tree-view event handlers
                  ' ignore this change made in code.
                  blnDontRespondToTreeViewEvents = True
                  tvDFM.SelectedNode = N2
                  blnDontRespondToTreeViewEvents = False
                  ' Exit For leaves only the inner loop, so the remaining major nodes are still
                  ' scanned after a match.
                  Exit For
                End If
              Next
            End If
          Next
          AddItemToQuoteLog(strFileName & " loaded")
          LastLoadedEZPCBQuoteFileName = strFileName
          SaveConfigFile(strSavedSettingsFileName, False)
        Case "GeographicRegionChanged"
          ' After a region change the Temp directory is written again from the same in-memory
          ' collection before the saved node is reselected.
          WriteFilesToDirectoryFromByteArrayCollection(TempDirectory, MasterCollection_DFMDesignFiles)
          For Each N1 As TreeNode In tvDFM.Nodes 'Iterate through each major node
            If N1.Nodes.Count > 0 Then
              For Each N2 As TreeNode In N1.Nodes 'Each major node is an array
                If N2.Name = strDFMTreeViewNodeName Then
                  blnDontRespondToTreeViewEvents = True
                  tvDFM.SelectedNode = N2
                  blnDontRespondToTreeViewEvents = False
                  Exit For
                End If
              Next
            End If
          Next
          AddItemToQuoteLog(strFileName & " loaded")
          LastLoadedEZPCBQuoteFileName = strFileName
          SaveConfigFile(strSavedSettingsFileName, False)
        ' A cancelled repopulation disables both navigation buttons and skips the window-title
        ' update and button enabling below.
        Case "Cancel"
          NextButtonStatus = "Disabled"
          BackButtonStatus = "Disabled"
          Return srMsg
        ' Any other reply is passed back to the caller unchanged.
        Case Else
          Return srMsg
      End Select

    Catch ex As Exception
      ' Finally resets this flag too; setting it here as well keeps it cleared on the error path.
      blnReadingMasterBinFile = False
      Return ex.Message
    Finally
      ' Closing again is harmless after the explicit Close above and covers every early Return and
      ' exception.
      If stream IsNot Nothing Then stream.Close()
      blnReadingMasterBinFile = False
      Me.Cursor = System.Windows.Forms.Cursors.Default
    End Try

    ' Only the "OK" and "GeographicRegionChanged" paths reach this point.
    blnReadingMasterBinFile = False

    ' The window title is set through DoDFM using the file name without its directory.
    DoDFM("SetWindowTitle, " & Path.GetFileName(strFileName) & " - Smart DFM")
    tsbDFMCheckList_SendMyFileToTeldeVan.Enabled = True
    btnSendToTeldeVan.Enabled = True

    Return "OK"

  End Function
  ''' <summary>
  ''' Writes the master binary file; the order of Serialize calls below must match the order of
  ''' Deserialize calls in ReadMasterBinFile. Errors are shown in a message box and not returned.
  ''' </summary>
  Private Sub SaveMasterBinaryFile(ByVal strFileName As String, ByVal strActiveDFMRuleName As String)

    If Not UC Is Nothing Then
      'Get information from UC so that the MEZD Node will be populated:
      UC.UpdateFormReport(strXMZFormFileName)
    End If

    'We need to read XMZ File into an XML Doc
    Dim strFullXMLDoc As String = DecryptXMZFile(strXMZFormFileName)
    Dim XmlDocOfForm As XmlDocument = New XmlDocument

    Try
      XmlDocOfForm.LoadXml(strFullXMLDoc)
    Catch xmlex As XmlException
      MessageBox.Show(xmlex.Message)
    End Try

    Dim n1 As XmlNode
    ' If the XML failed to load, the lookup runs on an empty document and the job-name update is
    ' skipped when nothing is found.
    n1 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "DFMRules, Request_Quote")
    If Not n1 Is Nothing Then
      Dim node2 As XmlNode
      For Each node2 In n1.ChildNodes
        If node2.Name = "JobName" Then
          node2.InnerText = ""
          node2.InnerText = Path.GetFileName(strFileName)
        End If
        ' Only the first child is ever examined, so the job name is updated only when JobName is
        ' the first child of Request_Quote.
        Exit For 'Job Name is the 1st Node
      Next
      ' The job name stored is the file name without its directory.
      EncryptXMLString(XmlDocOfForm.InnerXml, strXMZFormFileName)
    End If

    Dim stream As FileStream = Nothing
    Try
      Me.Cursor = System.Windows.Forms.Cursors.WaitCursor 'Animated hourglass...
      ' The form state goes into the XMZ file before the throwaway control runs, so it works with
      ' the updated form file.
      SaveMainFormToXMLFormFile()
      SaveProgressLogFile()
      Dim DFMUserControlForSavingMEZDFileOnly As DFMControls.DFMUserControl = New DFMControls.DFMUserControl
      DFMUserControlForSavingMEZDFileOnly.TempDirectory = TempDirectory
      DFMUserControlForSavingMEZDFileOnly.QuoteDirectory = strMyQuoteFilesDirectory
      DFMUserControlForSavingMEZDFileOnly.ReportDirectory = strReportDirectory

      'To avoid reloading the logo (Drawing.bmp) save the DFMUserControl that raised the most recent DoDFM event:
      Dim PriorDFMUserControl As DFMControls.DFMUserControl = DFMUserControlThatRaisedDoDFM_Event
      ' The throwaway control is made the current DoDFM source while it runs, and the previous
      ' control is restored afterwards.
      DFMUserControlThatRaisedDoDFM_Event = DFMUserControlForSavingMEZDFileOnly
      AddHandler DFMUserControlForSavingMEZDFileOnly.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
      AddHandler DFMUserControlForSavingMEZDFileOnly.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised

      ' Setting SAVMEZD on the throwaway control happens while both handlers are attached, so
      ' events it raises reach this form.
      DFMUserControlForSavingMEZDFileOnly.SAVMEZD = "OK"

      RemoveHandler DFMUserControlForSavingMEZDFileOnly.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
      RemoveHandler DFMUserControlForSavingMEZDFileOnly.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
      DFMUserControlThatRaisedDoDFM_Event = PriorDFMUserControl
      ' The handlers are removed and the prior control is restored before Dispose, so no handler
      ' still refers to the disposed control.
      DFMUserControlForSavingMEZDFileOnly.Dispose()
      Dim formatter As New BinaryFormatter
      ' File.Create overwrites an existing file of the same name.
      stream = IO.File.Create(strFileName)

      ' The version is written as text bytes; ReadMasterBinFile accepts only "1" or "2", and any
      ' other number is rejected on load.
      Dim arrayStr As Byte() = encoding.GetBytes(intMasterBinaryFileVersionNumber.ToString)
      formatter.Serialize(stream, arrayStr)

      ' The rule name is what ReadMasterBinFile later matches against tree-node names to reselect
      ' the node.
      Dim arrayStr2 As Byte() = encoding.GetBytes(strActiveDFMRuleName)
      formatter.Serialize(stream, arrayStr2)

      Dim MasterDFMFilesCollection As Collections.ObjectModel.Collection(Of Byte()) = _
          CopyFilesFromDirectoryToByteArrayCollection(strDFMBinFilesDirectory)
      formatter.Serialize(stream, MasterDFMFilesCollection)

      'Temp directory:
      SaveColorInfo(TempDirectory & "\CurrentColorInfo.txt")
      ' GetFiles reads only top-level files, so the Bitmap Files subdirectory would not be
      ' archived anyway; deleting it removes it from disk.
      If Directory.Exists(TempDirectory & "\Bitmap Files") Then
        'We're trying to track down a bug where the DCSF is not
        'getting saved correctly, and then later when Smart DFM
        'crashes, that's guaranteed to crash because we're detecting
        'a missing drawing color solder file.
        'Since it's a crash during processing -- no logical pattern
        'of crash -- this bug is hard to reproduce. But I'm guessing
        'that deleting bitmap files directory _may_ delete something
        'which is being used to create the DCSF.
        Try
          Directory.Delete(TempDirectory & "\Bitmap Files", True)
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try
      End If
      ' The color info saved above is now part of the Temp snapshot.
      Dim MasterTempCollection As Collections.ObjectModel.Collection(Of Byte()) = _
          CopyFilesFromDirectoryToByteArrayCollection(TempDirectory)
      formatter.Serialize(stream, MasterTempCollection)

      'Original Customer Data Directory:
      Dim MasterOriginalCustomerDesignCollection As Collections.ObjectModel.Collection(Of Byte()) = _
          CopyFilesFromDirectoryToByteArrayCollection(OriginalCustomerDataDirectory)
      formatter.Serialize(stream, MasterOriginalCustomerDesignCollection)

      ' Version 1 writes nothing more; version 2 appends the settings collection that
      ' ReadMasterBinFile parses as key=value lines.
      Select Case intMasterBinaryFileVersionNumber
        Case 1
          'Do nothing.
        Case 2
          Dim strArrayLines As New Collections.ObjectModel.Collection(Of String)
          ' Keys must match the Case labels in ReadMasterBinFile, or loading shows the upgrade
          ' message.
          strArrayLines.Add("DFMSummaryDataSource = " & m_DFMSummaryDataSource)
          strArrayLines.Add("EZQOpenMode = " & m_EZQOpenMode)
          Dim MasterDFMColorsCollection As Collections.ObjectModel.Collection(Of Byte()) = _
              New Collections.ObjectModel.Collection(Of Byte())
          For i As Integer = 0 To strArrayLines.Count - 1
            MasterDFMColorsCollection.Add(encoding.GetBytes(strArrayLines(i)))
          Next
          formatter.Serialize(stream, MasterDFMColorsCollection)
      End Select
      ' The saved flag and last-file name are set only after every item has been written without
      ' an exception.
      stream.Close()

      blnQuoteFileSaved = True
      LastLoadedEZPCBQuoteFileName = strFileName
      SaveConfigFile(strSavedSettingsFileName, False)

    Catch ex As Exception
      MessageBox.Show(ex.Message)
    Finally
      If stream IsNot Nothing Then stream.Close()
      Me.Cursor = System.Windows.Forms.Cursors.Default
    End Try

  End Sub
  ''' <summary>
  ''' Packs the top-level files of a directory into a flat list of name bytes followed by content
  ''' bytes, e.g. files a and b give four entries: name a, data a, name b, data b. A missing
  ''' directory throws out of GetFiles to the caller.
  ''' </summary>
  Private Function CopyFilesFromDirectoryToByteArrayCollection(ByVal strDirectoryName As String) As Collections.ObjectModel.Collection(Of Byte())
    Dim arrayColl As Collections.ObjectModel.Collection(Of Byte()) = New Collections.ObjectModel.Collection(Of Byte())
    Dim thisDirInfo As New DirectoryInfo(strDirectoryName)
    Dim arrayFileInfo As FileInfo() = thisDirInfo.GetFiles()
    Dim fileNext As FileInfo
    For Each fileNext In arrayFileInfo
      Try
        Dim strFileName As String = fileNext.Name
        Dim arrayFileNameAsBytes As Byte() = encoding.GetBytes(strFileName)
        Dim arrayFileAsBytes As Byte() = IO.File.ReadAllBytes(fileNext.FullName)
        ' Both entries are added only after both reads succeed, so a file that cannot be read is
        ' skipped without breaking the name/content pairing.
        arrayColl.Add(arrayFileNameAsBytes)
        arrayColl.Add(arrayFileAsBytes)
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try
    Next
    ' Subdirectories and their files are never included.
    Return arrayColl
  End Function
  ''' <summary>
  ''' Updates the MainForm sections of the decrypted XMZ form file from current control and field
  ''' values, then encrypts the document back to the same file.
  ''' </summary>
  Private Sub SaveMainFormToXMLFormFile()

    Dim XmlDocOfForm As New XmlDocument
    Dim strXMLForm As String

    Try
      strXMLForm = DecryptXMZFile(strXMZFormFileName)
      XmlDocOfForm.LoadXml(strXMLForm)
    Catch xmlex As XmlException
      MessageBox.Show(xmlex.Message)
      ' An unreadable form file leaves the XMZ file unchanged.
      Exit Sub
    End Try

    Dim n1, n2, n3, n4, n5, n6 As XmlNode

    'Save Selected Vendor Name:
    n1 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "MainForm, PCBVendorName")
    ' A section is written only when the lookup returned something other than the document
    ' element.
    If Not n1 Is XmlDocOfForm.DocumentElement Then
      'Modify existing node:
      n1.InnerText = ""
      n1.InnerText = m_SelectedPCBVendor.Name
    End If

    'Save Selected DFM Rule:
    n2 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "MainForm, SelectedDFMRuleSetName")
    If Not n2 Is XmlDocOfForm.DocumentElement Then
      'Modify existing node:
      n2.InnerText = ""
      n2.InnerText = m_SelectedDFMRuleSetName
    End If

    'Save Type of Quote to Form File:
    n3 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "MainForm, QuoteType")
    If Not n3 Is XmlDocOfForm.DocumentElement Then
      'Modify existing node:
      n3.InnerText = ""
      ' Any state other than Fabrication checked is saved as "Assembly".
      If optFabrication.Checked = True Then
        n3.InnerText = "Fabrication"
      Else
        n3.InnerText = "Assembly"
      End If
    End If

    n4 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "MainForm, DFMErrors")
    If Not n4 Is XmlDocOfForm.DocumentElement Then
      'Modify Existing Node:
      If n4.HasChildNodes = True Then
        ' RemoveAll clears the old children before they are rebuilt, so repeated saves do not pile
        ' up duplicate elements.
        n4.RemoveAll()
      End If
      Dim xmlMaxError As XmlElement
      xmlMaxError = XmlDocOfForm.CreateElement("MaximumErrorCount")
      xmlMaxError.InnerText = strStopAfterXErrors
      n4.AppendChild(xmlMaxError)
    End If

    n5 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "MainForm, QuoteFlow")
    If Not n5 Is XmlDocOfForm.DocumentElement Then
      'Modify Existing Node:
      If n5.HasChildNodes = True Then
        n5.RemoveAll()
      End If
      Dim xmlAnalyzeMyDesign As XmlElement = XmlDocOfForm.CreateElement("AnalyzeMyDesign")
      ' The flag is saved as the literal text "True" or "False".
      If blnAnalyzeMyDesign = True Then
        xmlAnalyzeMyDesign.InnerText = "True"
      Else
        xmlAnalyzeMyDesign.InnerText = "False"
      End If
      n5.AppendChild(xmlAnalyzeMyDesign)

      Dim xmlAutoOrManual As XmlElement = XmlDocOfForm.CreateElement("AutoOrManual")
      xmlAutoOrManual.InnerText = AutoOrManual
      n5.AppendChild(xmlAutoOrManual)

      Dim xmlStopAfter As XmlElement = XmlDocOfForm.CreateElement("StopAfter")
      xmlStopAfter.InnerText = strStopAfter
      n5.AppendChild(xmlStopAfter)
    End If

    n6 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "MainForm, msMain")
    If Not n6 Is XmlDocOfForm.DocumentElement Then
      'Modify Existing Node:
      If n6.HasChildNodes = True Then
        n6.RemoveAll()
      End If
      ' Records each top-level menu by name and one level of its drop-down items with their
      ' Enabled state.
      For Each tstripMenuItem As ToolStripMenuItem In msMain.Items
        Dim xmlElmMainMenuItem As XmlElement = XmlDocOfForm.CreateElement("MainMenuItem")
        Dim xmlElmMainMenuItemName As XmlElement = XmlDocOfForm.CreateElement("Name")
        xmlElmMainMenuItemName.InnerText = tstripMenuItem.Name
        xmlElmMainMenuItem.AppendChild(xmlElmMainMenuItemName)
        If tstripMenuItem.HasDropDownItems Then
          Dim ToolStripMenuItemNext As ToolStripMenuItem = Nothing
          For Each itemNext In tstripMenuItem.DropDownItems
            ' Comparing the exact type name skips separators and any other kind of drop-down item.
            If itemNext.GetType.Name = "ToolStripMenuItem" Then
              ToolStripMenuItemNext = CType(itemNext, ToolStripMenuItem)
              Dim xmlElmMenuItem As XmlElement = XmlDocOfForm.CreateElement("MenuItem")
              Dim xmlElmMenuItemName As XmlElement = XmlDocOfForm.CreateElement("Name")
              xmlElmMenuItemName.InnerText = ToolStripMenuItemNext.Name
              xmlElmMenuItem.AppendChild(xmlElmMenuItemName)
              Dim xmlElmMenuItemEnabled As XmlElement = XmlDocOfForm.CreateElement("Enabled")
              xmlElmMenuItemEnabled.InnerText = ToolStripMenuItemNext.Enabled.ToString
              xmlElmMenuItem.AppendChild(xmlElmMenuItemEnabled)
              xmlElmMainMenuItem.AppendChild(xmlElmMenuItem)
            End If
          Next
        End If
        n6.AppendChild(xmlElmMainMenuItem)
      Next

    End If

    Dim n7 As XmlNode
    n7 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "MainForm, tsButtons")
    If Not n7 Is XmlDocOfForm.DocumentElement Then
      'Modify Existing Node:
      If n7.HasChildNodes = True Then
        n7.RemoveAll()
      End If
      Dim tstripNext As ToolStrip = Nothing
      Dim tstripButtonNext As ToolStripButton = Nothing
      ' Only ToolStrips placed directly in pnlBottom are scanned, and buttons from all of them go
      ' into one flat list.
      For Each controlNext As Control In pnlBottom.Controls
        If controlNext.GetType.Name = "ToolStrip" Then
          tstripNext = CType(controlNext, ToolStrip)
          If tstripNext.Items.Count > 0 Then
            For Each itemNext In tstripNext.Items
              If itemNext.GetType.Name = "ToolStripButton" Then
                tstripButtonNext = CType(itemNext, ToolStripButton)
                Dim xmlElmToolStripButton As XmlElement = XmlDocOfForm.CreateElement("ToolStripButton")
                Dim xmlElmToolStripButtonName As XmlElement = XmlDocOfForm.CreateElement("Name")
                xmlElmToolStripButtonName.InnerText = tstripButtonNext.Name
                xmlElmToolStripButton.AppendChild(xmlElmToolStripButtonName)
                Dim xmlElmToolStripButtonEnabled As XmlElement = XmlDocOfForm.CreateElement("Enabled")
                xmlElmToolStripButtonEnabled.InnerText = tstripButtonNext.Enabled.ToString
                xmlElmToolStripButton.AppendChild(xmlElmToolStripButtonEnabled)
                ' Each ToolStripButton is stored with its Name and Enabled state; other ToolStrip
                ' item types are not saved.
                n7.AppendChild(xmlElmToolStripButton)
              End If
            Next
          End If
        End If
      Next
    End If

    Dim n8 As XmlNode
    n8 = DFMControls.XMLReportFile.GetXMLNode(XmlDocOfForm, "MainForm, DFMTreeView")
    If Not n8 Is XmlDocOfForm.DocumentElement Then
      'Modify Existing Node:
      If n8.HasChildNodes = True Then
        n8.RemoveAll()
      End If
      ' Two levels are saved: parents with Name, Expanded and ImageIndex, and their children with
      ' Name and ImageIndex only.
      If tvDFM.Nodes.Count <> 0 Then
        For Each nodeNext As TreeNode In tvDFM.Nodes
          Dim xmlElmParentNode As XmlElement = XmlDocOfForm.CreateElement("ParentNode")
          Dim xmlElmParentNodeName As XmlElement = XmlDocOfForm.CreateElement("Name")
          xmlElmParentNodeName.InnerText = nodeNext.Name
          xmlElmParentNode.AppendChild(xmlElmParentNodeName)
          Dim xmlElmParentNodeExpanded As XmlElement = XmlDocOfForm.CreateElement("Expanded")
          xmlElmParentNodeExpanded.InnerText = nodeNext.IsExpanded.ToString
          xmlElmParentNode.AppendChild(xmlElmParentNodeExpanded)
          Dim xmlElmParentNodeImageIndex As XmlElement = XmlDocOfForm.CreateElement("ImageIndex")
          xmlElmParentNodeImageIndex.InnerText = nodeNext.ImageIndex.ToString
          xmlElmParentNode.AppendChild(xmlElmParentNodeImageIndex)
          ' A parent with two children produces one ParentNode holding Name, Expanded, ImageIndex
          ' and two ChildNode elements.
          If nodeNext.Nodes.Count > 0 Then
            For Each nodeChildNext As TreeNode In nodeNext.Nodes
              Dim xmlElmChildNode As XmlElement = XmlDocOfForm.CreateElement("ChildNode")
              Dim xmlElmChildNodeName As XmlElement = XmlDocOfForm.CreateElement("Name")
              xmlElmChildNodeName.InnerText = nodeChildNext.Name
              xmlElmChildNode.AppendChild(xmlElmChildNodeName)
              Dim xmlElmchildNodeImageIndex As XmlElement = XmlDocOfForm.CreateElement("ImageIndex")
              xmlElmchildNodeImageIndex.InnerText = nodeChildNext.ImageIndex.ToString
              xmlElmChildNode.AppendChild(xmlElmchildNodeImageIndex)
              xmlElmParentNode.AppendChild(xmlElmChildNode)
            Next
          End If
          n8.AppendChild(xmlElmParentNode)
        Next
      End If
    End If

    ' The document is written back only when it loaded, even if no section was found.
    EncryptXMLString(XmlDocOfForm.InnerXml, strXMZFormFileName)

  End Sub
End Class
