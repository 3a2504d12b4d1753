Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class RequestQuoteFromFavoritePCBManufacturers
    Private strFavoriteVendorFileName As String = ""
    ''' <summary>
    ''' This must match the encoding used when the file's text block was written.
    ''' </summary>
    Private encoding As System.Text.Encoding = System.Text.Encoding.UTF8
    Private abytLogo() As Byte = Nothing
    Dim cstrctFavoriteVendors As New System.Collections.ObjectModel.Collection(Of FavoriteVendor)
    Dim FV0 As New FavoriteVendor
    Dim FV1 As New FavoriteVendor
    Dim FV2 As New FavoriteVendor
#Region "Properties"
    Private m_VMEZ_VersionNumber As String = ""
    ''' <summary>
    ''' A string that specifies the current version of VMEZ Online. For record keeping purposes
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property VMEZ_VersionNumber() As String
        Get
            Return m_VMEZ_VersionNumber
        End Get
        Set(ByVal value As String)
            m_VMEZ_VersionNumber = value
        End Set
    End Property
    Private m_EZPCBQuoteFileName As String = ""
    ''' <summary>
    ''' A string that identifies the file that will be converted to a lining content file in RLF format. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property EZPCBQuoteFileName() As String
        Get
            Return m_EZPCBQuoteFileName
        End Get
        Set(ByVal value As String)
            m_EZPCBQuoteFileName = value
        End Set
    End Property
    Private m_XMZFormFileName As String = ""
    ''' <summary>
    ''' A string that identifies the file that will be parse or filled from an Optioneer. This form file will
    ''' have a .xmz file extension, is converted from an .xlsx to a zip file with an .xmz file extension
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property XMZFormFileName() As String
        Get
            Return m_XMZFormFileName
        End Get
        Set(ByVal value As String)
            m_XMZFormFileName = value
        End Set
    End Property
    Private m_ExcelXMLParametersFileName As String = ""
    ''' <summary>
    ''' A string that identifies the fully qualified name of the file that has parameters and their values
    ''' for the form that will be filled via OpenXML conversion from an Optioneer.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property ExcelXMLParametersFileName() As String
        Get
            Return m_ExcelXMLParametersFileName
        End Get
        Set(ByVal value As String)
            m_ExcelXMLParametersFileName = value
        End Set
    End Property
    Private m_ActiveDFMRuleName As String = ""
    ''' <summary>
    ''' A string that specifies the active/current/loaded DFM Rule file name.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property ActiveDFMRuleName() As String
        Get
            Return m_ActiveDFMRuleName
        End Get
        Set(ByVal value As String)
            m_ActiveDFMRuleName = value
        End Set
    End Property
    Private m_DataDirectory As String = ""
    ''' <summary>
    ''' A string that identifies the fully qualified path to the Data directory.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property DataDirectory() As String
        Get
            Return m_DataDirectory
        End Get
        Set(ByVal value As String)
            m_DataDirectory = value
            ' With DataDirectory "C:\Data", the file is "C:\Data\FV.bin".
            strFavoriteVendorFileName = m_DataDirectory & "\FV.bin"
        End Set
    End Property
    Private m_QuoteDirectory As String = ""
    ''' <summary>
    ''' A string that identifies the fully qualified path to the Quote directory
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property QuoteDirectory() As String
        Get
            Return m_QuoteDirectory
        End Get
        Set(ByVal value As String)
            m_QuoteDirectory = value
        End Set
    End Property
    Private m_RuleSetID As String = ""
    ''' <summary>
    ''' A string that identifies assigned global rule set and supplier ID
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property RuleSetID() As String
        Get
            Return m_RuleSetID
        End Get
        Set(ByVal value As String)
            m_RuleSetID = value
        End Set
    End Property
    Private m_EZPCBQuoteUserID As String = ""
    ''' <summary>
    ''' A string that identifies the ID for the currently logged in user
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property EZPCBQuoteUserID() As String
        Get
            Return m_EZPCBQuoteUserID
        End Get
        Set(ByVal value As String)
            m_EZPCBQuoteUserID = value
        End Set
    End Property
    Private m_MyQuoteReturnEmailAddresses As String = ""
    ''' <summary>
    ''' A string containing a | separated list of email addresses for return quotes.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property MyQuoteReturnEmailAddresses As String
        Get
            Return m_MyQuoteReturnEmailAddresses
        End Get
        Set(value As String)
            ' Setting this does not refresh lstEmailAddresses; Load and the EditEmailAddresses
            ' handler do that.
            m_MyQuoteReturnEmailAddresses = value
        End Set
    End Property
    Private m_FavoritePCBManufacturerIDs As String = ""
    ''' <summary>
    ''' A string containing the Vendor IDs for specified boards
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property FavoritePCBManufacturerIDs As String
        Get
            Return m_FavoritePCBManufacturerIDs
        End Get
        Set(value As String)
            ' Setting this does not change the picture boxes. AssignFavoriteVendorImages reads it
            ' when called.
            m_FavoritePCBManufacturerIDs = value
        End Set
    End Property
    Private m_FavoritePCBManufactrurersInfo As String = ""
    ''' <summary>
    ''' A string containing the Vendor information for specified boards
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property FavoritePCBManufacturersInfo As String
        Get
            Return m_FavoritePCBManufactrurersInfo
        End Get
        Set(value As String)
            m_FavoritePCBManufactrurersInfo = value
        End Set
    End Property
    Private m_RFQDefaultBoardQty_0 As String = ""
    ''' <summary>
    ''' A string that identifies the board quantity to be requested
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property RFQDefaultBoardQty_0() As String
        Get
            Return m_RFQDefaultBoardQty_0
        End Get
        Set(ByVal value As String)
            m_RFQDefaultBoardQty_0 = value
        End Set
    End Property
    Private m_RFQDefaultBoardQty_1 As String = ""
    ''' <summary>
    ''' A string that identifies the board quantity to be requested
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property RFQDefaultBoardQty_1() As String
        Get
            Return m_RFQDefaultBoardQty_1
        End Get
        Set(ByVal value As String)
            m_RFQDefaultBoardQty_1 = value
        End Set
    End Property
    Private m_RFQDefaultDelivery_0 As String = ""
    ''' <summary>
    ''' A string that identifies the default delivery option to be requested
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property RFQDefaultDelivery_0() As String
        Get
            Return m_RFQDefaultDelivery_0
        End Get
        Set(ByVal value As String)
            m_RFQDefaultDelivery_0 = value
        End Set
    End Property
    Private m_RFQDefaultDelivery_1 As String = ""
    ''' <summary>
    ''' A string that identifies the default delivery option to be requested
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property RFQDefaultDelivery_1() As String
        Get
            Return m_RFQDefaultDelivery_1
        End Get
        Set(ByVal value As String)
            m_RFQDefaultDelivery_1 = value
        End Set
    End Property
    Private m_ReturnQuoteVia As String = ""
    ''' <summary>
    ''' A string that identifies the default option for return quote via email or newsgroup
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property ReturnQuoteVia() As String
        Get
            Return m_ReturnQuoteVia
        End Get
        Set(ByVal value As String)
            m_ReturnQuoteVia = value
        End Set
    End Property

    Private m_DontShowQuoteProcessMessage As String = ""
    ''' <summary>
    ''' A string that identifies the value to dontShowMessage, a command specific function for tracking purposes.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property DontShowQuoteProcessMessage() As String
        Get
            Return m_DontShowQuoteProcessMessage
        End Get
        Set(ByVal value As String)
            m_DontShowQuoteProcessMessage = value
        End Set
    End Property
    Private m_QuoteProcessMessage_FileOptions As String = ""
    ''' <summary>
    ''' A string value that identifies the value for QuoteProcessMessage_FileOptions, which determines whether .rst files, 
    ''' .bmp JPEG image, mouse bite image, and photo are returned
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property QuoteProcessMessage_FileOptions() As String
        Get
            Return m_QuoteProcessMessage_FileOptions
        End Get
        Set(ByVal value As String)
            m_QuoteProcessMessage_FileOptions = value
        End Set
    End Property
    Private m_QuoteBrowser_Location As String = ""
    ''' <summary>
    ''' A string that identifies the location of QuoteBrowser
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property QuoteBrowser_Location() As String
        Get
            Return m_QuoteBrowser_Location
        End Get
        Set(ByVal value As String)
            m_QuoteBrowser_Location = value
        End Set
    End Property
    Private m_QuoteBrowser_Size As String = ""
    ''' <summary>
    ''' A string that identifies the size of QuoteBrowser
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property QuoteBrowser_Size() As String
        Get
            Return m_QuoteBrowser_Size
        End Get
        Set(ByVal value As String)
            m_QuoteBrowser_Size = value
        End Set
    End Property
#End Region
#Region "Load Form"
    Private Sub AddEventHandlers()
        ' These are wired here instead of with Handles. Calling this a second time would make each
        ' click run btnButton_Click twice.
        AddHandler btnEditMyFavorites.Click, AddressOf btnButton_Click
        AddHandler btnEditEmailList.Click, AddressOf btnButton_Click
        AddHandler btnRequestQuotes.Click, AddressOf btnButton_Click
        AddHandler btnOK.Click, AddressOf btnButton_Click
        AddHandler btnCancel.Click, AddressOf btnButton_Click
    End Sub
#End Region
#Region "Events"
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        ' The sender is converted to Button implicitly, and the dispatch below goes by the
        ' control's Name. Renaming a button in the designer makes its click do nothing.
        Dim btnButton As System.Windows.Forms.Button = sender
        Select Case btnButton.Name
            Case "btnEditMyFavorites"
                Dim EditMyFavoritePCBManufacturers As New EditMyFavoritePCBManufacturers()
                ' Set the data directory.
                EditMyFavoritePCBManufacturers.DataDirectory = Me.m_DataDirectory
                EditMyFavoritePCBManufacturers.FavoritePCBManufacturerIDs = Me.m_FavoritePCBManufacturerIDs
                ' While the child dialog is open, its property changes reach this form through
                ' this handler. They are passed on to the parent at once, before ShowDialog
                ' returns.
                AddHandler EditMyFavoritePCBManufacturers.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EditMyFavoritePCBManufacturers
                Dim intDialogResult As DialogResult = EditMyFavoritePCBManufacturers.ShowDialog()
                Select Case intDialogResult
                    Case Windows.Forms.DialogResult.OK
                        ' Favorites are reloaded from the Favorite Vendors file rather than read
                        ' from the child form. cstrctFavoriteVendors keeps the copies made at
                        ' Load.
                        RetrieveVendorsFromFile()
                        AdjustPictureBoxSizesAndDisplayLabels()
                    Case Else
                        ' No Change in Favorite Vendors were made
                End Select
                RemoveHandler EditMyFavoritePCBManufacturers.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EditMyFavoritePCBManufacturers
            Case "btnEditEmailList"
                Dim EditEmailAddresses As New EditEmailAddresses()
                EditEmailAddresses.MyQuoteReturnEmailAddresses = Me.m_MyQuoteReturnEmailAddresses
                AddHandler EditEmailAddresses.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EditEmailAddresses
                Dim intDialogResult As DialogResult = EditEmailAddresses.ShowDialog
                Select Case intDialogResult
                    ' The result is not needed, because the handler has already applied any new
                    ' addresses while the dialog was open.
                    Case Windows.Forms.DialogResult.OK
                        ' At least one Email Address was typed into EditEmailAddresses, so make no change here.
                    Case Else
                        ' No email address was entered in EditEmailAddresses, so make no change here
                End Select
                RemoveHandler EditEmailAddresses.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EditEmailAddresses
            Case "btnRequestQuotes"
                ' Test that there is at least one Email Address listed to return the Quote..

                Dim intDialogResult As DialogResult = DialogResult.None
                ' The prompt only appears for an empty list. Otherwise intDialogResult stays None,
                ' matches neither case below, and the request goes ahead.
                If lstEmailAddresses.Items.Count = 0 Then
                    intDialogResult = MessageBox.Show("You must provide at least one" & vbNewLine & _
                                                      "return email address." & vbNewLine & vbNewLine & _
                                                      "Would you like to specify" & vbNewLine & _
                                                      "a return email address now?", "No Return Email Address Specified", MessageBoxButtons.YesNo)
                End If
                Select Case intDialogResult
                    Case Windows.Forms.DialogResult.Yes
                        ' This opens the email editor and then stops. The user has to press
                        ' Request Quotes again after adding an address.
                        btnEditEmailList.PerformClick()
                        Exit Sub
                    Case Windows.Forms.DialogResult.No
                        Exit Sub
                End Select
                Dim PrepareRequestForQuote As New PrepareRequestForQuote()

                PrepareRequestForQuote.VMEZ_VersionNumber = Me.m_VMEZ_VersionNumber
                PrepareRequestForQuote.XMZFormFileName = Me.m_XMZFormFileName

                PrepareRequestForQuote.QuoteDirectory = Me.m_QuoteDirectory
                PrepareRequestForQuote.ExcelXMLParametersFileName = Me.m_ExcelXMLParametersFileName

                PrepareRequestForQuote.DontShowQuoteProcessMessage = Me.m_DontShowQuoteProcessMessage
                PrepareRequestForQuote.QuoteProcessMessage_FileOptions = Me.m_QuoteProcessMessage_FileOptions
                PrepareRequestForQuote.EZPCBQuoteFileName = Me.m_EZPCBQuoteFileName

                PrepareRequestForQuote.ActiveDFMRuleName = Me.m_ActiveDFMRuleName
                PrepareRequestForQuote.DataDirectory = Me.m_DataDirectory
                PrepareRequestForQuote.RFQDefaultBoardQty_0 = Me.m_RFQDefaultBoardQty_0
                PrepareRequestForQuote.RFQDefaultBoardQty_1 = Me.m_RFQDefaultBoardQty_1

                PrepareRequestForQuote.RFQDefaultDelivery_0 = Me.m_RFQDefaultDelivery_0
                PrepareRequestForQuote.RFQDefaultDelivery_1 = Me.m_RFQDefaultDelivery_1

                PrepareRequestForQuote.ReturnQuoteVia = Me.m_ReturnQuoteVia
                PrepareRequestForQuote.QuoteBrowser_Location = Me.m_QuoteBrowser_Location
                PrepareRequestForQuote.QuoteBrowser_Size = Me.m_QuoteBrowser_Size

                Dim MyQuoteReturnEmailAddresses As New System.Collections.ObjectModel.Collection(Of String)
                ' Entries are not trimmed here, unlike in UpdateEmailAddressList. For example,
                ' "a@x | b@y" passes "a@x " and " b@y" with their spaces.
                Dim strEmailAddresses As String() = m_MyQuoteReturnEmailAddresses.Split("|"c)
                For i As Integer = 0 To strEmailAddresses.GetUpperBound(0)
                    MyQuoteReturnEmailAddresses.Add(strEmailAddresses(i))
                Next
                Dim MyFavoriteVendors As New System.Collections.ObjectModel.Collection(Of PrepareRequestForQuote.FavoriteVendor)
                ' These locals shadow the form's FV0 to FV2 fields, which are reached through Me.
                ' PrepareRequestForQuote.FavoriteVendor is a separate type, so only these five
                ' fields are carried over. The logo, the description, IsClassic and IsUnlisted are
                ' not.
                Dim FV0 As New PrepareRequestForQuote.FavoriteVendor()
                FV0.CompanyName = Me.FV0.CompanyName
                FV0.ContactName = Me.FV0.ContactName
                FV0.ID = Me.FV0.ID
                FV0.IsElite = Me.FV0.IsElite
                FV0.QuoteEmailAddress = Me.FV0.QuoteEmailAddress
                If FV0.ContactName IsNot Nothing AndAlso FV0.ContactName <> "Not Set" Then
                    ' Add the Favorite Vendor only if the Contact Name is set ("Not Set" is not a Contact Name)
                    MyFavoriteVendors.Add(FV0)
                End If
                Dim FV1 As New PrepareRequestForQuote.FavoriteVendor()
                FV1.CompanyName = Me.FV1.CompanyName
                FV1.ContactName = Me.FV1.ContactName
                FV1.ID = Me.FV1.ID
                FV1.IsElite = Me.FV1.IsElite
                FV1.QuoteEmailAddress = Me.FV1.QuoteEmailAddress
                If FV1.ContactName IsNot Nothing AndAlso FV1.ContactName <> "Not Set" Then
                    ' Add the Favorite Vendor only if the Contact Name is set ("Not Set" is not a Contact Name)
                    MyFavoriteVendors.Add(FV1)
                End If
                Dim FV2 As New PrepareRequestForQuote.FavoriteVendor()
                FV2.CompanyName = Me.FV2.CompanyName
                FV2.ContactName = Me.FV2.ContactName
                FV2.ID = Me.FV2.ID
                FV2.IsElite = Me.FV2.IsElite
                FV2.QuoteEmailAddress = Me.FV2.QuoteEmailAddress
                If FV2.ContactName IsNot Nothing AndAlso FV2.ContactName <> "Not Set" Then
                    ' Add the Favorite Vendor only if the Contact Name is set ("Not Set" is not a Contact Name)
                    MyFavoriteVendors.Add(FV2)
                End If
                PrepareRequestForQuote.MyFavoriteVendors = MyFavoriteVendors


                PrepareRequestForQuote.MyQuoteReturnEmailAddresses = MyQuoteReturnEmailAddresses
                PrepareRequestForQuote.RuleSetID = Me.m_RuleSetID
                PrepareRequestForQuote.EZPCBQuoteUserID = Me.m_EZPCBQuoteUserID

                ' Point (hook up) the event handler of the form we are loading with the member variable declared so that we know when it has changed.
                AddHandler PrepareRequestForQuote.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_PrepareRequestForQuote
                intDialogResult = PrepareRequestForQuote.ShowDialog()
                Select Case intDialogResult
                    Case Windows.Forms.DialogResult.OK
                        ' quotes were requested, so make no change here.
                    Case Else
                        ' No quotes were requested, so make no change here

                End Select
                ' Unhook the event handler, otherwise it will error on closing.
                RemoveHandler PrepareRequestForQuote.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_PrepareRequestForQuote
            Case "btnOK"
                ' btnOK has no DialogResult in the designer, so it must be set here for the caller
                ' of ShowDialog to see OK.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case "btnCancel"
                ' btnCancel already returns Cancel through its designer DialogResult; this keeps
                ' the same result when the click is handled here.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()

        End Select
    End Sub
    Private Sub RequestQuoteFromFavoritePCBManufacturers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddEventHandlers()
        ' MyQuoteReturnEmailAddresses must be assigned before the form is shown. The list is
        ' filled from it only here and in the EditEmailAddresses handler.
        Me.UpdateEmailAddressList(Me.m_MyQuoteReturnEmailAddresses)
        ' Only an "OK" result rebuilds the collection and reports the IDs to the parent.
        ' "FileNotFound" and "Error" leave both unchanged.
        If RetrieveVendorsFromFile() = "OK" Then
            ' Ensure that the cstrctFavoriteVendors, FavoritePCBManufacturerIDs and the image for FV0, FV1 and FV2 contain the newly selected IDs 

            If cstrctFavoriteVendors.Count <> 0 Then
                cstrctFavoriteVendors.Clear()
            End If
            ' These are copies of FV0, FV1 and FV2 as they stand now. Reloading FV0 to FV2 after
            ' Edit My Favorites does not update them. After this the collection holds exactly the
            ' three favorites, in picture box order.
            cstrctFavoriteVendors.Add(Me.FV0)
            cstrctFavoriteVendors.Add(Me.FV1)
            cstrctFavoriteVendors.Add(Me.FV2)
            ' With IDs 12, 7 and 30 this gives "12 | 7 | 30". Readers split on "|" and trim each
            ' part.
            FavoritePCBManufacturerIDs = Me.FV0.ID & " | " & Me.FV1.ID & " | " & Me.FV2.ID
            SetEZPCBQuoteProperty("FavoritePCBManufacturerIDs", Me.m_FavoritePCBManufacturerIDs)
        End If
        ' This runs even when no file was read. In that case FV0 to FV2 have IsUnlisted False, so
        ' all three boxes stay at full height with their labels hidden.
        AdjustPictureBoxSizesAndDisplayLabels()
    End Sub
    ''' <summary>
    ''' Replaces cstrctFavoriteVendors with every active vendor from the Vendors table. Non-classic
    ''' vendors come first and each group is ordered by name, since a False bit sorts before True.
    ''' Nothing happens when no connection can be built.
    ''' </summary>
    Private Sub BuildFavoriteVendorCollections()
        ' Responsible for filling the cstrctFavoriteVendors collection.

        'Populate the list of favorite vendors from the actual Vendors Table of the MyPCBQuote Database
        Dim SqlConnection1 As SqlConnection = Me.GetConnection("MyPCBQuote")
        Dim cmd As New SqlCommand
        Dim reader As SqlDataReader
        cmd.Connection = SqlConnection1
        If SqlConnection1 IsNot Nothing Then
            Me.Cursor = Cursors.WaitCursor
            If cstrctFavoriteVendors.Count <> 0 Then
                cstrctFavoriteVendors.Clear()
            End If
            cmd.CommandText = "SELECT [Name], [ID], [Logo], [IsElite], [IsClassic], [QuoteContact], [QuoteEmailAddress] "
            cmd.CommandText += "FROM dbo.Vendors "
            ' SQL Server converts the text 'True' to the bit value 1 for this comparison.
            cmd.CommandText += "WHERE [IsActive]='True' "
            cmd.CommandText += "ORDER BY [IsClassic], [Name]"
            Dim Vendor As New FavoriteVendor

            Try

                SqlConnection1.Open()
                reader = cmd.ExecuteReader()

                ' This row must contain values for Name, Logo, and Description at this time.
                ' Defaults, 'No Logo' image, and 'No Description' text will be inserted

                Dim ordId As Integer = -1
                Dim ordName As Integer = -1
                Dim ordLogo As Integer = -1
                Dim ordQuoteContact As Integer = -1
                Dim ordQuoteEmailAddress As Integer = -1

                While reader.Read()
                    ordName = reader.GetOrdinal("Name")
                    If ordName <> -1 Then
                        Vendor.CompanyName = reader.GetString(ordName)
                    End If

                    ordId = reader.GetOrdinal("ID")
                    If ordId <> -1 Then
                        ' The ID is read as an Int32 and kept as text, so ID comparisons elsewhere
                        ' are string comparisons.
                        Vendor.ID = reader.GetInt32(ordId).ToString
                    End If

                    ordLogo = reader.GetOrdinal("Logo")
                    If ordLogo <> -1 Then
                        Try
                            abytLogo = CType(reader(ordLogo), Byte())
                            Dim ms As New MemoryStream(abytLogo)
                            Vendor.CompanyLogo = Image.FromStream(ms)
                        Catch ex As Exception
                            ' A NULL or unreadable Logo falls back to the NotSet.png resource
                            ' embedded with this form's type.
                            Vendor.CompanyLogo = New Bitmap(Me.GetType, "NotSet.png")
                        End Try
                    End If
                    ordId = reader.GetOrdinal("IsElite")
                    If ordId <> -1 Then
                        Vendor.IsElite = reader.GetBoolean(ordId)
                    End If
                    ordId = reader.GetOrdinal("IsClassic")
                    If ordId <> -1 Then
                        Vendor.IsClassic = reader.GetBoolean(ordId)
                    End If
                    ordQuoteContact = reader.GetOrdinal("QuoteContact")
                    If ordQuoteContact <> -1 Then
                        Try
                            ' A NULL QuoteContact makes GetString throw, and the text "NULL" is
                            ' stored instead.
                            Vendor.ContactName = reader.GetString(ordQuoteContact)
                        Catch ex As Exception
                            Vendor.ContactName = "NULL"
                        End Try
                    End If
                    ordQuoteEmailAddress = reader.GetOrdinal("QuoteEmailAddress")
                    If ordQuoteEmailAddress <> -1 Then
                        Try
                            ' A NULL QuoteEmailAddress is stored as the text "NULL" in the same
                            ' way.
                            Vendor.QuoteEmailAddress = reader.GetString(ordQuoteEmailAddress)
                        Catch ex As Exception
                            Vendor.QuoteEmailAddress = "NULL"
                        End Try
                    End If
                    Vendor.CompanyDescription = Vendor.CompanyName & " Company description will appear here."

                    ' FavoriteVendor is a Structure, so Add stores a copy. That is why one Vendor
                    ' variable can be reused for every row.
                    cstrctFavoriteVendors.Add(Vendor)

                End While
                reader.Close()
            Catch ex As Exception
                ' Rows read before the failure stay in the collection. The message names the last
                ' vendor read.
                MessageBox.Show(ex.Message & vbNewLine & vbNewLine & Vendor.CompanyName)
            Finally
                ' Ensure the connection is closed.
                If SqlConnection1 IsNot Nothing Then
                    SqlConnection1.Close()
                End If
            End Try
            ' This is reached after success or a caught error, so the wait cursor is cleared
            ' either way.
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Function RetrieveVendorsFromFile() As String
        ' Populate FV0, FV1, FV2 and the pboxMyFavoritePCBManufacturer images with the details from the Data file

        Dim strReturnValue As String = "OK"
        ' strFavoriteVendorFileName stays empty until DataDirectory is assigned, and File.Exists
        ' returns False for an empty path. DataDirectory must therefore be set before the form
        ' loads, or no favorites are read.
        If Not File.Exists(strFavoriteVendorFileName) Then
            Return "FileNotFound"
        End If

        Dim fs As FileStream = Nothing
        Try
            Dim binForm As New BinaryFormatter
            ' Only Byte() may be deserialized from the file. Any other recorded type throws a
            ' SerializationException, which the Catch below reports.
            binForm.Binder = New ByteArrayOnlyBinder()

            Dim strFVs As String
            Dim abytImage0 As Byte()
            Dim abytImage1 As Byte()
            Dim abytImage2 As Byte()
            ' The file is opened for reading only, so a read-only file can still be read.
            fs = New FileStream(strFavoriteVendorFileName, FileMode.Open, FileAccess.Read)
            strFVs = ""

            ' The Favorite Vendors file holds four serialized byte arrays in a fixed order. The
            ' first is the UTF-8 text of the 24 vendor fields; the next three are the logos of
            ' vendors 0, 1 and 2. abytImage0 briefly holds the text bytes and is overwritten by
            ' the first logo below, so these reads must stay in this order.
            abytImage0 = DirectCast(binForm.Deserialize(fs), Byte())
            strFVs = encoding.GetString(abytImage0)

            abytImage0 = DirectCast(binForm.Deserialize(fs), Byte())
            abytImage1 = DirectCast(binForm.Deserialize(fs), Byte())
            abytImage2 = DirectCast(binForm.Deserialize(fs), Byte())
            If strReturnValue = "OK" Then
                ' Disassemble the strFVs string to separate variables 
                Dim strFVs_Array As String() = strFVs.Split("|"c)
                ' Each vendor takes eight fields, so three vendors need exactly 24. Field k of
                ' vendor n sits at index n * 8 + k; for example, FV1.ID is at 1 * 8 + 3 = 11. No
                ' field may contain a "|", because that shifts every later field and the count
                ' check fails.
                Dim intupper As Integer = strFVs_Array.GetUpperBound(0) + 1
                If intupper <> 24 Then
                    MessageBox.Show("Incorrect number of items in Favorite Vendors file occurred in RequestQuoteFromFavoritePCBManufacturers; RetrieveVendorsFromFile", _
                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' The Finally block still runs on this Return, so the file is closed. FV0 to
                    ' FV2 keep their previous values.
                    Return "Error"
                End If

                FV0.CompanyDescription = strFVs_Array(0).Trim
                FV0.CompanyName = strFVs_Array(1).Trim
                FV0.ContactName = strFVs_Array(2).Trim
                FV0.ID = strFVs_Array(3).Trim
                ' CBool accepts "True" or "False" in any case, and also numeric text. Any other
                ' text throws, which ends the read in the Catch below.
                FV0.IsClassic = CBool(strFVs_Array(4).Trim)
                FV0.IsElite = CBool(strFVs_Array(5).Trim)
                FV0.IsUnlisted = CBool(strFVs_Array(6).Trim)
                FV0.QuoteEmailAddress = strFVs_Array(7).Trim

                FV1.CompanyDescription = strFVs_Array(8).Trim
                FV1.CompanyName = strFVs_Array(9).Trim
                FV1.ContactName = strFVs_Array(10).Trim
                FV1.ID = strFVs_Array(11).Trim
                FV1.IsClassic = CBool(strFVs_Array(12).Trim)
                FV1.IsElite = CBool(strFVs_Array(13).Trim)
                FV1.IsUnlisted = CBool(strFVs_Array(14).Trim)
                FV1.QuoteEmailAddress = strFVs_Array(15).Trim

                FV2.CompanyDescription = strFVs_Array(16).Trim
                FV2.CompanyName = strFVs_Array(17).Trim
                FV2.ContactName = strFVs_Array(18).Trim
                FV2.ID = strFVs_Array(19).Trim
                FV2.IsClassic = CBool(strFVs_Array(20).Trim)
                FV2.IsElite = CBool(strFVs_Array(21).Trim)
                FV2.IsUnlisted = CBool(strFVs_Array(22).Trim)
                FV2.QuoteEmailAddress = strFVs_Array(23).Trim


                Dim ms As New IO.MemoryStream(abytImage0)
                FV0.CompanyLogo = Image.FromStream(ms)
                ' The vendor and its picture box share one Image object.
                pboxMyFavoritePCBManufacturer_0.Image = FV0.CompanyLogo

                ms = New IO.MemoryStream(abytImage1)
                FV1.CompanyLogo = Image.FromStream(ms)
                pboxMyFavoritePCBManufacturer_1.Image = FV1.CompanyLogo

                ms = New IO.MemoryStream(abytImage2)
                Using imgLogo2 As Image = Image.FromStream(ms)
                    FV2.CompanyLogo = New Bitmap(imgLogo2)
                End Using
                pboxMyFavoritePCBManufacturer_2.Image = FV2.CompanyLogo
                ms.Close()
            End If
        Catch ex As Exception
            ' Any read, cast or image failure lands here, including flag text CBool cannot convert
            ' and a type refused by ByteArrayOnlyBinder. The message is shown and the function
            ' returns "Error". Fields assigned before the failure keep their new values.
            MessageBox.Show(ex.Message)
            strReturnValue = "Error"
        Finally
            ' Ensure the file is closed.
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return strReturnValue
    End Function
    ''' <summary>
    ''' IDs are matched to boxes by position: the first ID sets box 0, the second box 1 and the
    ''' third box 2. An ID with no matching vendor, or an empty entry, leaves that box's image
    ''' unchanged. Each ID past the third shows an alert.
    ''' </summary>
    Private Sub AssignFavoriteVendorImages()
        ' Assign only the Favorite Vendor Pboxes that have been specified by the user in EditMyFavoritePCBManufacturers form
        ' FavoritePCBManufacturerIDs is a string separated by |'s, that identifies the IDs selected for pboxMyFavoritePCBManufacturer_0,
        ' pboxMyFavoritePCBManufacturer_1, and pboxMyFavoritePCBManufacturer_2 from EditMyFavoritePCBManufacturers form
        If FavoritePCBManufacturerIDs.Length <> 0 Then
            Dim imgLogo As Image = Nothing
            Dim strSplitIDs As String() = FavoritePCBManufacturerIDs.Split("|"c)
            For intSplitID As Integer = 0 To strSplitIDs.GetUpperBound(0)
                Dim strFavoriteVendorID As String = strSplitIDs(intSplitID).Trim
                imgLogo = GetFavoriteVendorLogoFromID(strFavoriteVendorID)
                If Not imgLogo Is Nothing Then
                    Select Case intSplitID
                        Case 0
                            pboxMyFavoritePCBManufacturer_0.Image = imgLogo
                        Case 1
                            pboxMyFavoritePCBManufacturer_1.Image = imgLogo
                        Case 2
                            pboxMyFavoritePCBManufacturer_2.Image = imgLogo
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in RequestQuoteFromFavoritePCBManufacturers; AssignFavoriteVendorImages", "Alert To Programmer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                End If
            Next
        End If
        AdjustPictureBoxSizesAndDisplayLabels()
    End Sub

    Private Function GetFavoriteVendorLogoFromID(ByVal strFVID As String) As Image
        ' Find the correct logo image for the desired FavoriteVendor object, based on the Vendor ID.
        Dim imgLogo As Image = Nothing
        ' Only cstrctFavoriteVendors is searched, and after Load it holds just FV0 to FV2. The
        ' first vendor whose ID matches exactly wins, so "07" does not match "7". Nothing means no
        ' match.
        For Each Vendor As FavoriteVendor In cstrctFavoriteVendors
            If Vendor.ID = strFVID Then
                imgLogo = Vendor.CompanyLogo
                Exit For
            End If
        Next
        Return imgLogo
    End Function
    Private Sub UpdateEmailAddressList(ByVal strEmailAddresses As String)
        ' Clear the existing lstEmailAddresses.Items collection and add the items in the strEmailAddresses string, which is being parsed into a string array
        If lstEmailAddresses.Items.Count <> 0 Then lstEmailAddresses.Items.Clear()

        ' Without this check, splitting an empty string would add one blank entry. Empty segments,
        ' as in "a||b", still add a blank item.
        If strEmailAddresses.Length <> 0 Then
            Dim strSplitEmailAddresses As String() = strEmailAddresses.Split("|"c)
            For intSplit As Integer = 0 To strSplitEmailAddresses.GetUpperBound(0)
                lstEmailAddresses.Items.Add(strSplitEmailAddresses(intSplit).Trim)
            Next
        End If
    End Sub
    Private Sub AdjustPictureBoxSizesAndDisplayLabels()
        ' Requires FV0, FV1, FV2, pboxMyFavoritePCBManufacturer_0 and pboxMyFavoritePCBManufacturer_1, pboxMyFavoritePCBManufacturer_2,
        ' lblPBOX0, lblPBOX1 and lblPBOX2 be populated
        ' Determines if the image should be sized for 'Not Set' image or to fit the company logo.
        If FV0.IsUnlisted Then
            ' At height 70, box 0 spans y 7 to 77 and covers its label at y 54. At height 48 it
            ' ends at y 55, which leaves the label room for the company name. BringToFront keeps
            ' the label above the one overlapping pixel row.
            pboxMyFavoritePCBManufacturer_0.Height = 48
            lblPBOX0.Text = FV0.CompanyName
            lblPBOX0.BringToFront()
            lblPBOX0.Show()
        Else
            pboxMyFavoritePCBManufacturer_0.Height = 70
            lblPBOX0.SendToBack()
            lblPBOX0.Hide()
        End If

        If FV1.IsUnlisted Then
            pboxMyFavoritePCBManufacturer_1.Height = 48
            lblPBOX1.Text = FV1.CompanyName
            lblPBOX1.BringToFront()
            lblPBOX1.Show()
        Else
            pboxMyFavoritePCBManufacturer_1.Height = 70
            lblPBOX1.SendToBack()
            lblPBOX1.Hide()
        End If

        If FV2.IsUnlisted Then
            pboxMyFavoritePCBManufacturer_2.Height = 48
            lblPBOX2.Text = FV2.CompanyName
            lblPBOX2.BringToFront()
            lblPBOX2.Show()
        Else
            pboxMyFavoritePCBManufacturer_2.Height = 70
            lblPBOX2.SendToBack()
            lblPBOX2.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Returns an unopened connection, or Nothing; the caller opens and closes it. "Marketing" and
    ''' "MyPCBQuote" share one server and login, and the database name is used as the catalog.
    ''' </summary>
    Private Function GetConnection(ByVal strDatabaseName As String) As SqlConnection
        ' requires: Imports System.Data.SqlClient

        Dim sqlConnect As SqlConnection = Nothing
        Select Case strDatabaseName
            Case "ViewMate2"
                Try
                    ' with the SqlConnectionStringBuilder class
                    Dim builder As SqlConnectionStringBuilder = New SqlConnectionStringBuilder()
                    builder.DataSource = "dbserver2.example"
                    builder.UserID = "<VIEWMATE_DB_USER>"
                    builder.Password = "<VIEWMATE_DB_PASSWORD>"
                    builder.InitialCatalog = strDatabaseName   '"ViewMate2"
                    builder.IntegratedSecurity = False

                    sqlConnect = New SqlConnection(builder.ConnectionString)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "Marketing", "MyPCBQuote"
                Try
                    Dim builder As SqlConnectionStringBuilder = New SqlConnectionStringBuilder()
                    builder.DataSource = "dbserver1.example"
                    builder.UserID = "<MARKETING_DB_USER>"
                    builder.Password = "<MARKETING_DB_PASSWORD>"
                    builder.InitialCatalog = strDatabaseName    '"Marketing", "MyPCBQuote"
                    builder.IntegratedSecurity = False

                    sqlConnect = New SqlConnection(builder.ConnectionString)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case Else
                MessageBox.Show("Additional cases need to be handled in Form1; GetConnectionString", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' An unknown name returns Nothing after the alert.
                Return sqlConnect
        End Select
        Return sqlConnect
    End Function

#End Region
#Region "Structures"
    ''' <summary>
    ''' FavoriteVendor is a value type. Assigning or adding one copies its fields, while CompanyLogo
    ''' in the copy still refers to the same Image object. Changing FV0 later does not change a copy
    ''' already stored in cstrctFavoriteVendors.
    ''' </summary>
    Private Structure FavoriteVendor
        Friend ID As String
        Friend CompanyName As String
        Friend CompanyDescription As String
        Friend CompanyLogo As Image
        Friend IsElite As Boolean
        Friend IsClassic As Boolean
        Friend IsUnlisted As Boolean
        Friend ContactName As String
        Friend QuoteEmailAddress As String
    End Structure

    ' Only byte arrays are expected in the Favorite Vendors file; any other type is refused.
    Private NotInheritable Class ByteArrayOnlyBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' This check uses the type name alone and ignores the assembly name. The full name of
            ' Byte() is "System.Byte[]".
            If typeName = GetType(Byte()).FullName Then Return GetType(Byte())
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in Favorite Vendors file: " & typeName)
        End Function
    End Class

#End Region

    ' A class is defined from signature of the EventHandler, which takes this as the second parameter.
    ' This second parameter is of type CancelEventArgs. Because we want to add one or more properties to the event argument class,
    ' I derive a new class "SetEZPCBQuoteProperty_EventArgs" from CancelEventArgs.
    '
    ' The constructor of the event argument class has two parameters, because this is the information I want to transport here.
    '
    ' Implement the one new property of the event argument class in the term of the parent's property.
    '
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits CancelEventArgs
        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub
        Private m_PropertyToSet As String
        Private m_PropertyValue As String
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
    '
    ' Define a name (alias) for the delegate "SetEZPCBQuoteProperty_EventHandler". This is needed
    ' for better syntax.
    ' 
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
    '
    ' Define the event.
    ' 
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler
    '
    ' Implement raising the event
    '
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        ' With no handler attached, RaiseEvent does nothing, so changes stay on this form only.
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_EditEmailAddresses(ByVal sender As Object, ByVal e As EditEmailAddresses.SetEZPCBQuoteProperty_EventArgs)
        ' Catch the event from the EditEmailAddresses form, so that it can be passed to EZPCBQuote.vb.
        ' Change the MyQuoteReturnEmailAddresses to be the value of the property set within the EditEmailAddresses form
        Dim PropertyToSet As String = e.PropertyToSet
        Dim PropertyValue As String = e.PropertyValue

        ' Names are compared as exact strings and must match those sent by EditEmailAddresses. The
        ' field is updated before the list is rebuilt from it, and the parent is told last.
        Select Case PropertyToSet
            Case "MyQuoteReturnEmailAddresses"
                ' Update MyQuoteReturnEmailAddresses
                MyQuoteReturnEmailAddresses = PropertyValue
                Me.UpdateEmailAddressList(Me.m_MyQuoteReturnEmailAddresses)
                SetEZPCBQuoteProperty("MyQuoteReturnEmailAddresses", PropertyValue)
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_EditMyFavoritePCBManufacturers(ByVal sender As Object, ByVal e As EditMyFavoritePCBManufacturers.SetEZPCBQuoteProperty_EventArgs)
        ' Catch the event from the EditMyFavoritePCBManufacturers form, so that it can be passed to EZPCBQuote.vb.
        ' Change the FavoritePCBManufacturerIDs to be the value of the property set within the EditMyFavoritePCBManufacturers form
        Dim PropertyToSet As String = e.PropertyToSet
        Dim PropertyValue As String = e.PropertyValue

        Select Case PropertyToSet
            Case "FavoritePCBManufacturerIDs"
                ' Update FavoritePCBManufacturerIDs
                FavoritePCBManufacturerIDs = PropertyValue
                SetEZPCBQuoteProperty("FavoritePCBManufacturerIDs", PropertyValue)
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_PrepareRequestForQuote(ByVal sender As Object, ByVal e As PrepareRequestForQuote.SetEZPCBQuoteProperty_EventArgs)
        ' Catch the event from the PrepareRequestForQuote form, so that it can be passed to EZPCBQuote.vb.
        ' Change the Property called within the PrepareRequestForQuote form, to the value of the Parameter specified.
        Dim PropertyToSet As String = e.PropertyToSet
        Dim PropertyValue As String = e.PropertyValue

        Select Case PropertyToSet
            ' These update QuoteBrowser_Location or QuoteBrowser_Size here and are forwarded
            ' under the QuoteWebBrowser_ names. A later PrepareRequestForQuote opened from this
            ' form gets the latest values.
            Case "QuoteWebBrowser_Location"
                Me.QuoteBrowser_Location = PropertyValue
                SetEZPCBQuoteProperty("QuoteWebBrowser_Location", PropertyValue)
            Case "QuoteWebBrowser_Size"
                Me.QuoteBrowser_Size = PropertyValue
                SetEZPCBQuoteProperty("QuoteWebBrowser_Size", PropertyValue)
            Case "RFQDefaultBoardQty_0"
                Me.RFQDefaultBoardQty_0 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultBoardQty_0", Me.m_RFQDefaultBoardQty_0)
            Case "RFQDefaultBoardQty_1"
                Me.RFQDefaultBoardQty_1 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultBoardQty_1", Me.m_RFQDefaultBoardQty_1)
            Case "RFQDefaultDelivery_0"
                Me.RFQDefaultDelivery_0 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultDelivery_0", Me.m_RFQDefaultDelivery_0)
            Case "RFQDefaultDelivery_1"
                Me.RFQDefaultDelivery_1 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultDelivery_1", Me.m_RFQDefaultDelivery_1)
            Case "ReturnQuoteVia"
                Me.ReturnQuoteVia = PropertyValue
                SetEZPCBQuoteProperty("ReturnQuoteVia", Me.m_ReturnQuoteVia)
            ' These are passed straight to the parent; this form keeps no copy.
            Case "JobNumber", "JobName", "SaveMasterBinFile", "SaveTempBinFile"
                SetEZPCBQuoteProperty(PropertyToSet, PropertyValue)
            Case "DontShowQuoteProcessMessage"
                Me.DontShowQuoteProcessMessage = PropertyValue
                SetEZPCBQuoteProperty("DontShowQuoteProcessMessage", Me.m_DontShowQuoteProcessMessage)
            Case "QuoteProcessMessage_FileOptions"
                QuoteProcessMessage_FileOptions = PropertyValue
                SetEZPCBQuoteProperty("QuoteProcessMessage_FileOptions", Me.m_QuoteProcessMessage_FileOptions)

            Case "StartNewJob"
                ' The form is hidden before the parent is told to start a new job, and then
                ' closed.
                Me.Visible = False
                SetEZPCBQuoteProperty("StartNewJob", "PrepareRequestForQuote")
                Me.Close()
            Case Else
                ' An unknown name shows the alert, and its value is dropped.
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
End Class
