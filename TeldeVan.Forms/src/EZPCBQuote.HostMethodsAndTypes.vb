Option Strict On
Option Explicit On

Imports TeldeVan.DFMControls
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports TeldeVan.BusinessObjects
Imports System.Text

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

    'The DFM process itself will set several of the remaining properties.

#Region "Data Transfer Class"
    ''' <summary>
    ''' Carries one DFM rule string to handlers. The constructor fixes the value, and the read-only
    ''' DFMRule property is the only way to read it.
    ''' </summary>
    Public Class DoDFMEventArgs

        ''' <summary>
        ''' Dim at class level makes this a private field, so only the constructor can set it.
        ''' </summary>
        Dim m_DFMRule As String

        Public Sub New(ByVal DFMRule As String)
            m_DFMRule = DFMRule
        End Sub ' New

        Public ReadOnly Property DFMRule() As String
            Get
                Return m_DFMRule
            End Get
        End Property

    End Class ' DoDFMEventArgs

    ''' <summary>
    ''' Handlers with this signature receive the sender and a DoDFMEventArgs whose DFMRule carries
    ''' the rule string.
    ''' </summary>
    Public Delegate Sub DoDFMEventHandler(ByVal sender As Object, ByVal e As EZPCBQuote.DoDFMEventArgs)
#End Region ' Data transfer class

#Region "Declarations"

    ''' <summary>
    ''' Layer5, Layer6, Layer7 and Layer9 all share the value 11. A stored 11 therefore cannot be
    ''' mapped back to one layer name, and code that must tell those layers apart cannot rely on
    ''' this value.
    ''' </summary>
    Public Enum intColorIndex As Integer
        PlatedDrills = 1
        NonPlatedDrills = 2
        InternalRouts = 3
        BoardOutline = 4
        TopSilkScreen = 5
        TopSolderMask = 6
        TopCopper = 7
        Layer2 = 8
        Layer3 = 9
        Layer4 = 10
        Layer5 = 11
        Layer6 = 11
        Layer7 = 11
        Layer9 = 11
        BottomCopper = 12
        BottomSolderMask = 13
        BottomSilkScreen = 14
    End Enum

    Public Enum Status
        Wait
        Run
        Done
        Stopped
    End Enum

    ''' <summary>
    ''' Review_Step, Quote_Step and Order_Step follow the DFM_Step order (Question, Warnings, OK,
    ''' Errors) in blocks of four. Together the four enums span 0 to 15 without overlap. For
    ''' example, Quote_Step.OK is 10, which is DFM_Step.OK (2) plus 8.
    ''' </summary>
    Public Enum Review_Step
        Question = 4
        Warnings = 5
        OK = 6
        Errors = 7
    End Enum

    Public Enum Quote_Step
        Question = 8
        Warnings = 9
        OK = 10
        Errors = 11
    End Enum

    Public Enum Order_Step
        Question = 12
        Warnings = 13
        OK = 14
        Errors = 15
    End Enum

    ''' <summary>
    ''' Values form three blocks of four: plain items are 0-3, closed folder items 4-7 and open
    ''' folder items 8-11. Each block runs in the order OK, Question, Warning, Error, so a value is
    ''' block × 4 + state. For example, OpenFolder_Warning is 2 × 4 + 2 = 10.
    ''' </summary>
    Public Enum DFM_Item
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
    End Enum

    ''' <summary>
    ''' This is the base block; the Review, Quote and Order step enums offset it by 4, 8 and 12.
    ''' </summary>
    Public Enum DFM_Step
        Question = 0
        Warnings = 1
        OK = 2
        Errors = 3
    End Enum

#End Region 'Declarations

#Region "Helper Methods"

#Region "Helpful Hints"

    ''' <summary>
    ''' Rebuilds the promotion panel's contents from scratch on each call. Old children are disposed
    ''' first, then a title label and a new tree with one tutorial branch are added.
    ''' </summary>
    Private Sub AddHelpfulHints()
        'Makes a helpfulHints TreeView object
        Dim lblTitle As Label
        Dim TopLevelNode As TreeNode
        Dim SecondLevelNode As TreeNode

        If pnlPromotion.Controls.Count <> 0 Then
            ' Disposing a child removes it from the collection, so walking the indices downward
            ' keeps each remaining index valid.
            For i As Integer = pnlPromotion.Controls.Count - 1 To 0 Step -1
                pnlPromotion.Controls(i).Dispose()
            Next
            pnlPromotion.Controls.Clear()
        End If

        lblTitle = New Label
        lblTitle.AutoSize = False
        lblTitle.BackColor = System.Drawing.SystemColors.Highlight
        lblTitle.ForeColor = System.Drawing.SystemColors.HighlightText
        lblTitle.Text = "Helpful Hints"
        lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Setting Parent adds the label to pnlPromotion's Controls.
        lblTitle.Parent = pnlPromotion
        lblTitle.Dock = DockStyle.Top

        tvHelpfulHints = New TreeView
        tvHelpfulHints.Parent = pnlPromotion
        tvHelpfulHints.Dock = DockStyle.Fill
        ' Docking is laid out from the back of the z-order to the front. Bringing the Fill tree to
        ' the front lets it take only the space left below the top-docked title label.
        tvHelpfulHints.BringToFront()

        TopLevelNode = New TreeNode
        TopLevelNode.Text = "EZPCBQuote Tutorials"

        SecondLevelNode = New TreeNode
        SecondLevelNode.Text = "Getting Started With EZPCBQuote"

        ' Add to treeview
        TopLevelNode.Nodes.Add(SecondLevelNode)
        TopLevelNode.Expand()

        ' tvHelpfulHints is a field, so each call replaces the tree that other code reaches
        ' through it.
        tvHelpfulHints.Nodes.Add(TopLevelNode)

    End Sub

#End Region 'Helpful Hints

#Region "Vendor Startup Screen"

    'Display Startup Screen
    Private Sub DisplayVendorsAtStartup()
        Dim ctl As Control
        Dim child As Control
        Dim vendors As ShowVendorsAtStartUp

        ' Set up panel that will display the startup screen
        If pnlMiddle.Controls.Count <> 0 Then
            ' Remove all existing panels from previous DFMs
            ' (this is not handled well only removing pnlDisplayVendorsAtStartup)
            For Each ctl In pnlMiddle.Controls
                ' Only Panel controls named pnlDisplayVendorsAtStartup are removed; other children
                ' of pnlMiddle stay.
                If ctl.GetType.Name = "Panel" Then
                    If ctl.Name = "pnlDisplayVendorsAtStartup" Then
                        pnlMiddle.Controls.Remove(ctl)
                        For Each child In ctl.Controls
                            If TypeOf child Is ShowVendorsAtStartUp Then
                                vendors = CType(child, ShowVendorsAtStartUp)
                                ' The handler is detached before the old startup control is
                                ' disposed, so the discarded control is no longer wired to this
                                ' control's property setter.
                                RemoveHandler vendors.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_ShowVendorsAtStartUp
                            End If
                        Next
                        ' Disposing the panel also disposes its child controls.
                        ctl.Dispose()
                    End If
                End If
            Next ' Test each control
        End If ' Remove all existing panels from previous DFMs

        ' A fresh panel is created on every call and stored in the field, replacing the reference
        ' to any panel removed above.
        pnlDisplayVendorsAtStartup = New Panel
        pnlDisplayVendorsAtStartup.Padding = New Padding(10)
        pnlDisplayVendorsAtStartup.Parent = pnlMiddle
        pnlDisplayVendorsAtStartup.Dock = DockStyle.Fill

        ' Add startup screen
        vendors = New ShowVendorsAtStartUp
        vendors.Parent = pnlDisplayVendorsAtStartup
        vendors.Dock = DockStyle.Fill
        ' Property changes raised by the vendor list reach this control through this handler. It
        ' stays attached until the next call removes it along with the panel.
        AddHandler vendors.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_ShowVendorsAtStartUp
        ' Puts the new panel above pnlMiddle's other children so the vendor list is what shows.
        pnlDisplayVendorsAtStartup.BringToFront()
    End Sub

#End Region ' Vendor Startup Screen

#Region "Help File"

    'Generic Methods
    Private Sub DisplayHelp()
        ' The help file is looked up in the folder of the running executable, with a separator
        ' added between the two parts. It opens at the topic named in strHelpTopic.
        Help.ShowHelp(Me, Application.StartupPath & "\" & strHelpFileName, HelpNavigator.[Topic], strHelpTopic)
    End Sub

#End Region 'Help File

    ''' <summary>
    ''' Gets a job number, saves the quote under it, registers the file hash on the server, then
    ''' uploads the file or explains why it was not uploaded. This overload also writes the number
    ''' into the given DFM control and uses that control's Name as the saved title.
    ''' </summary>
    Private Sub AssignNewJobNumber(ByVal DFM_UC As DFMControls.DFMUserControl, ByVal strPropertyValue As String)
        Dim strJobNumber As String
        Dim strFileName As String
        Dim strHashCode As String
        Dim strZipFileName As String

        strJobNumber = GetNewJobNumber()
        ' JobNumber is set even when the lookup returns an empty string; in that case nothing else
        ' happens.
        JobNumber = strJobNumber
        If strJobNumber <> "" Then
            DFM_UC.JobNumber = strJobNumber

            ' For example, job number 12345 gives <quote files directory>\12345.ezq, and the zip
            ' name below becomes 12345.zip.
            strFileName = strMyQuoteFilesDirectory & "\" & strJobNumber & ".ezq"
            SaveMasterBinaryFile(strFileName, DFM_UC.Name)

            ' The hash is taken after the save, so it matches the bytes now on disk; the server
            ' stores it against the job number.
            strHashCode = ComputeHashCodeForFile(strFileName)
            StoreHashCodeOnServer(strJobNumber, strHashCode)

            'Automatically upload files
            strZipFileName = Path.ChangeExtension(strFileName, ".zip")
            If blnOKToUploadFilesToTeldeVan Then
                Dim strZip As String
                Dim strSend As String
                strZip = strFileName
                strZipFileName = Path.ChangeExtension(strZip, ".zip")
                ' The full .ezq path is passed as the source and only the zip's file name as the
                ' remote name. The method reports its outcome as a status string.
                strSend = SendDataToSmartDFMViaFTP(strZip, Path.GetFileName(strZipFileName))
                ' Each known status maps to one message; any other text falls to Case Else.
                Select Case strSend
                    Case "OK"
                        MessageBox.Show("The job file called:" & vbCrLf & vbCrLf & "  " & strZipFileName & vbCrLf & vbCrLf & _
                                        "was successfully uploaded.", _
                                        "File Upload Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case "Source File Not Found"
                        MessageBox.Show("Could not find:" & vbCrLf & vbCrLf & "  " & strFileName, _
                                        "File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Error Creating Zip"
                        MessageBox.Show("Could not create the following file:" & vbCrLf & vbCrLf & "  " & strZipFileName, _
                                        "Error Creating Zip File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Exception During FTP Upload", "FTP Stream Doesn't Exist"
                        MessageBox.Show("The following job file:" & vbCrLf & vbCrLf & _
                                        "   " & strZipFileName & vbCrLf & vbCrLf & _
                                        "could not be uploaded." & vbCrLf & vbCrLf & _
                                        "You will need to upload this" & vbCrLf & _
                                        "file manually when you place" & vbCrLf & _
                                        "your order.", _
                                        "Automatic Job Upload Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised", _
                                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            Else
                MessageBox.Show("You chose not to upload" & vbCrLf & _
                                " the job file called:" & vbCrLf & vbCrLf & _
                                "   " & strZipFileName & vbCrLf & vbCrLf & _
                                "You will need to upload this file" & vbCrLf & _
                                "manually when you place your order.", _
                                "Automatic Upload Not Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End If ' Job number retrieved
    End Sub ' AssignNewJobNumber

    ''' <summary>
    ''' Runs the same steps as the overload above, but the saved title comes from lblDFMTitle. The
    ''' quote parameters are also stored on the server under the job number, and no DFM control is
    ''' updated.
    ''' </summary>
    Private Sub AssignNewJobNumber(ByVal strPropertyValue As String)
        Dim strJobNumber As String
        Dim strFileName As String
        Dim strHashCode As String
        Dim strZipFileName As String

        strJobNumber = GetNewJobNumber()
        JobNumber = strJobNumber
        If strJobNumber <> "" Then
            strFileName = strMyQuoteFilesDirectory & "\" & strJobNumber & ".ezq"
            SaveMasterBinaryFile(strFileName, lblDFMTitle.Text)
            strHashCode = ComputeHashCodeForFile(strFileName)
            StoreHashCodeOnServer(strJobNumber, strHashCode)

            ' Like the hash, this runs only when a job number was obtained.
            StoreQuoteParametersOnServer(strJobNumber, strQuoteParameters)

            'Automatically upload files
            strZipFileName = Path.ChangeExtension(strFileName, ".zip")
            If blnOKToUploadFilesToTeldeVan Then
                Dim strZip As String
                Dim strSend As String
                strZip = strFileName
                strZipFileName = Path.ChangeExtension(strZip, ".zip")
                strSend = SendDataToSmartDFMViaFTP(strZip, Path.GetFileName(strZipFileName))
                Select Case strSend
                    Case "OK"
                        MessageBox.Show("The job file called:" & vbCrLf & vbCrLf & "  " & strZipFileName & vbCrLf & vbCrLf & _
                                        "was successfully uploaded.", _
                                        "File Upload Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case "Source File Not Found"
                        MessageBox.Show("Could not find:" & vbCrLf & vbCrLf & "  " & strFileName, _
                                        "File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Error Creating Zip"
                        MessageBox.Show("Could not create the following file:" & vbCrLf & vbCrLf & "  " & strZipFileName, _
                                        "Error Creating Zip File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Exception During FTP Upload", "FTP Stream Doesn't Exist"
                        MessageBox.Show("The following job file:" & vbCrLf & vbCrLf & _
                                        "   " & strZipFileName & vbCrLf & vbCrLf & _
                                        "could not be uploaded." & vbCrLf & vbCrLf & _
                                        "You will need to upload this" & vbCrLf & _
                                        "file manually when you place" & vbCrLf & _
                                        "your order.", _
                                        "Automatic Job Upload Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised", _
                                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            Else
                MessageBox.Show("You chose not to upload" & vbCrLf & _
                                " the job file called:" & vbCrLf & vbCrLf & _
                                "   " & strZipFileName & vbCrLf & vbCrLf & _
                                "You will need to upload this file" & vbCrLf & _
                                "manually when you place your order.", _
                                "Automatic Upload Not Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End If ' Job number retrieved
    End Sub ' AssignNewJobNumber

    ''' <summary>
    ''' Opens the send-file dialog modally with the temp directory, quote file name and email
    ''' address it uses. Its property events are handled only while the dialog is open, and it is
    ''' disposed afterwards.
    ''' </summary>
    Private Sub SendFileToTeldeVanTechSupport()
        Dim objSendMyFileToTeldeVan As SendMyFileToTeldeVan
        Dim oResult As DialogResult

        objSendMyFileToTeldeVan = New SendMyFileToTeldeVan
        objSendMyFileToTeldeVan.TempDirectory = TempDirectory
        objSendMyFileToTeldeVan.EZPCBQuoteFileName = m_QuoteFileName
        objSendMyFileToTeldeVan.SmartDFMEmailAddress = strSmartDFMEmailAddress
        AddHandler objSendMyFileToTeldeVan.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_SendMyFileToTeldeVan
        oResult = objSendMyFileToTeldeVan.ShowDialog
        RemoveHandler objSendMyFileToTeldeVan.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_SendMyFileToTeldeVan
        objSendMyFileToTeldeVan.Dispose()
    End Sub

#Region "Do File..."

    ''' <summary>
    ''' With a current file name, the quote is saved in place. With no name, or when that save
    ''' throws, the Save As menu item is clicked instead so the user can pick a path.
    ''' </summary>
    Private Sub SaveEZQFile()
        If (m_QuoteFileName <> "") Then
            Try
                SaveMasterBinaryFile(m_QuoteFileName, lblDFMTitle.Text)
                ' Leaving here skips the Save As below. An exception skips this line and falls
                ' through to it.
                Exit Sub
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        tsmiQuote_SaveAs.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns "OK" on success, or "Failed" plus a new line and the exception message on error.
    ''' When Save is disabled it returns the title label text instead, so callers must tell a status
    ''' word from whatever the title reads.
    ''' </summary>
    Public Function SaveEZQFile(ByVal strNameOfFileToSave As String) As String
        Dim strResult As String

        If tsmiQuote_Save.Enabled = True Then
            Try
                SaveMasterBinaryFile(strNameOfFileToSave, lblDFMTitle.Text)
                strResult = "OK"
            Catch ex As Exception
                strResult = "Failed" & ControlChars.CrLf & ex.Message
            End Try
        Else
            strResult = Me.lblDFMTitle.Text
        End If

        Return strResult
    End Function

#End Region ' Do File...

#End Region ' Helper Methods

#Region "BudgetaryQuoteOnly Form"

    ''' <summary>
    ''' Shows the notice modally and records whether an instant quote should follow. OK and Ignore
    ''' set the flag True; Cancel and any other result set it False. The dialog result is returned
    ''' unchanged.
    ''' </summary>
    Private Function DisplayBudgetaryQuoteOnlyForm() As DialogResult
        Dim objBudgetaryQuoteOnly As BudgetaryQuoteOnly
        Dim oResult As DialogResult

        objBudgetaryQuoteOnly = New BudgetaryQuoteOnly
        ' Passes the stored "don't show" setting in. Changes come back through the property event
        ' while the dialog is open.
        objBudgetaryQuoteOnly.DontShowBudgetaryQuoteOnly = strDontShowBudgetaryQuoteOnly
        AddHandler objBudgetaryQuoteOnly.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_BudgetaryQuoteOnly
        oResult = objBudgetaryQuoteOnly.ShowDialog
        Select Case oResult
            Case System.Windows.Forms.DialogResult.OK
                blnAutomaticallyGetAnInstantQuote = True
            Case System.Windows.Forms.DialogResult.Ignore
                blnAutomaticallyGetAnInstantQuote = True
            Case System.Windows.Forms.DialogResult.Cancel
                blnAutomaticallyGetAnInstantQuote = False
            Case Else
                blnAutomaticallyGetAnInstantQuote = False
        End Select
        RemoveHandler objBudgetaryQuoteOnly.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_BudgetaryQuoteOnly
        objBudgetaryQuoteOnly.Dispose()
        Return oResult
    End Function

#End Region 'BudgetaryQuoteOnly Form

#Region "Encrypt Job Number"

    ''' <summary>
    ''' Encrypts the text "quotejob=" plus the job number with Rijndael and returns the result as
    ''' Base64.
    ''' </summary>
    Private Function GetEncryptedJobNumberString(ByVal strJobNumber As String) As String
        Dim strEncryptedJobNumber As String = ""
        Dim EncryptedBytes() As Byte = Nothing
        Dim buffer() As Byte
        Dim unicode As Encoding
        Dim AES As System.Security.Cryptography.RijndaelManaged
        Dim HashAES() As Byte
        Dim SecondKey() As Byte
        Dim ms As MemoryStream
        Dim cs As CryptoStream

        ' Encoding.Unicode is UTF-16 little-endian, two bytes per character.
        unicode = Encoding.Unicode

        AES = New System.Security.Cryptography.RijndaelManaged
        ' 32-byte key placeholder
        HashAES = New Byte(31) {}
        ' 16-byte IV placeholder
        SecondKey = New Byte(15) {}
        ' A 32-byte key selects a 256-bit key size, and the 16-byte IV matches Rijndael's default
        ' 128-bit block.
        AES.Key = HashAES
        AES.IV = SecondKey
        ' For example, job number "12" gives "quotejob=12": 11 characters, or 22 bytes. The
        ' default PKCS7 padding brings that to 32 bytes, which Base64 shows as 44 characters.
        buffer = unicode.GetBytes("quotejob=" & strJobNumber)
        ms = New MemoryStream
        cs = Nothing
        Try
            cs = New CryptoStream(ms, AES.CreateEncryptor, CryptoStreamMode.Write)
            cs.Write(buffer, 0, buffer.Length)
            ' FlushFinalBlock writes the padded last block; without it the final bytes would never
            ' reach the memory stream.
            cs.FlushFinalBlock()
            ' The bytes are read here, before the stream is closed in Finally.
            EncryptedBytes = ms.ToArray()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If ms IsNot Nothing Then
                ms.Close()
            End If
        End Try

        strEncryptedJobNumber = Convert.ToBase64String(EncryptedBytes)

        Return strEncryptedJobNumber
    End Function

#End Region ' Encrypt Job Number

#Region "Tooltip Events"

    Private Sub lblDFMDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDFMDetails.Click
    End Sub

#End Region ' Tooltip Events

#Region "Enumerations"

    ''' <summary>
    ''' Values run in declaration order from 0 for North_America to 13 for Multiple.
    ''' </summary>
    Public Enum GeographicRegionFlags
        North_America
        South_America
        Europe
        Africa
        Asia
        Australia
        USA
        Canada
        Mexico
        Southern_Europe
        Northern_Europe
        Eastern_Europe
        Western_Europe
        Multiple
    End Enum

#End Region ' Enumerations

End Class ' EZPCBQuote
