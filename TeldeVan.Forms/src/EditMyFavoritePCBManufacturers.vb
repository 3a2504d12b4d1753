Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.SqlClient
Imports System.IO

Public Class EditMyFavoritePCBManufacturers
    '+--------------------------------------------------------------------------+
    '|   MEMBER VARIABLES:                                                      |
    '+--------------------------------------------------------------------------+

    Private strFavoriteVendorFileName As String = ""
    Private encoding As System.Text.Encoding = System.Text.Encoding.UTF8 'UTF8Encoding()

    Private abytLogo As Byte() = Nothing

    Private cstrctFavoriteVendors_Elite As New Collection(Of FavoriteVendor)
    Private cstrctFavoriteVendors_Classic As New Collection(Of FavoriteVendor)
    Private cstrctFavoriteVendors_Unlisted As New Collection(Of FavoriteVendor)

    Private intHeaderPanel_Height As Int32 = 28
    Private clrHeaderPanel_BackColor_NotSelected As Color = SystemColors.ControlDark
    Private clrHeaderPanel_ForeColor_NotSelected As Color = SystemColors.ControlText
    Private clrHeaderPanel_BackColor_Selected As Color = SystemColors.Highlight
    Private clrHeaderPanel_ForeColor_Selected As Color = SystemColors.HighlightText

    Private intPanelHeaderHeight As Integer = 28
    Private intLogoHeight As Integer = intPanelHeaderHeight - 4
    Private intLogoWidth As Integer = intLogoHeight * 2
    Private intLabelHeight As Integer = 22

    Private intPanelDetailsHeight As Integer = 2 * intLabelHeight
    Private intFVPanelHeight As Integer = intPanelHeaderHeight


    Private strSelectedFV_ID As String = ""

    Private strSelectedFV_ID_FromList As String = ""
    Private intSelectedFV_Index As Int32 = -1

    Private FV0 As New FavoriteVendor
    Private FV1 As New FavoriteVendor
    Private FV2 As New FavoriteVendor

    '+--------------------------------------------------------------------------+
    '|   PROPERTIES:                                                            |
    '+--------------------------------------------------------------------------+
    Private m_DataDirectory As String = ""
    Friend Property DataDirectory() As String
        'PURPOSE: Allows outside world to access
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : 
        Get
            Return m_DataDirectory
        End Get
        Set(ByVal value As String)
            m_DataDirectory = value
            strFavoriteVendorFileName = m_DataDirectory + "\FV.bin"
        End Set
    End Property

    Dim m_FavoritePCBManufacturerIDs As String = ""
    Friend Property FavoritePCBManufacturerIDs() As String
        'PURPOSE: Allows outside world to access
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : 
        Get
            Return Me.m_FavoritePCBManufacturerIDs
        End Get
        Set(ByVal value As String)
            Me.m_FavoritePCBManufacturerIDs = value
        End Set
    End Property
    Dim m_FavoritePCBManufactrurersInfo As String = ""


    Private Sub AddEventHandlers()
        'PURPOSE: Set up event handlers
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        AddHandler btnReplaceFavoriteFromList.Click, AddressOf btnButton_Click
        AddHandler btnAddNewFavorite.Click, AddressOf btnButton_Click
        AddHandler btnRemoveFavorite.Click, AddressOf btnButton_Click
        AddHandler btnDeleteSelectedUnlistedMFG.Click, AddressOf btnButton_Click
        AddHandler btnOK.Click, AddressOf btnButton_Click
        AddHandler btnCancel.Click, AddressOf btnButton_Click

        AddHandler Me.SizeChanged, AddressOf ME_SizeChanged

        AddHandler pboxMyFavoritePCBManufacturer_0.Click, AddressOf pboxPBOX_Click
        AddHandler pboxMyFavoritePCBManufacturer_1.Click, AddressOf pboxPBOX_Click
        AddHandler pboxMyFavoritePCBManufacturer_2.Click, AddressOf pboxPBOX_Click

        AddHandler pboxMyFavoritePCBManufacturer_0.Validating, AddressOf pboxPBOX_Validating


    End Sub

#Region "EVENT HANDLERS"
    '+--------------------------------------------------------------------------+
    '|   EVENT HANDLERS:                                                        |
    '+--------------------------------------------------------------------------+

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Make selection of favorites and pan to location
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myButton As Button = DirectCast(sender, Button)

        Select Case myButton.Name

            Case "btnReplaceFavoriteFromList"
                SetFVID(intSelectedFV_Index, strSelectedFV_ID_FromList)

                'Reset the contents of panel
                AssignFavoriteVendorInfo()


            Case "btnAddNewFavorite"
                Dim frmGetMyUnlistedPCBManufacturer As New GetMyUnlistedPCBManufacturer
                AddHandler frmGetMyUnlistedPCBManufacturer.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_GetMyUnlistedPCBManufacturer
                Dim result As System.Windows.Forms.DialogResult = frmGetMyUnlistedPCBManufacturer.ShowDialog

                If result <> Windows.Forms.DialogResult.OK Then
                    Return
                End If

                AssignFavoriteVendorInfo()

            Case "btnRemoveFavorite"
                SetFVID(intSelectedFV_Index, "000")

                'Reset the contents of panel
                AssignFavoriteVendorInfo()


            Case "btnDeleteSelectedUnlistedMFG"
                Dim MyVendor As FavoriteVendor = Me.GetFavoriteVendorFromCollections(strSelectedFV_ID_FromList)
                Dim intIndex As Int32 = -1

                'Search throuh my favorites to see if the Unlisted MFG to be deleted is one of my favorites.
                If MyVendor.ID = FV0.ID Then intIndex = 0
                If MyVendor.ID = FV1.ID Then intIndex = 1
                If MyVendor.ID = FV2.ID Then intIndex = 2

                'If the Unlisted MFG to be deleted IS NOT one of my favorites...
                If intIndex = -1 Then
                    Dim intX As Int32 = -1

                    intX = cstrctFavoriteVendors_Unlisted.IndexOf(MyVendor)
                    If intX <> -1 Then
                        cstrctFavoriteVendors_Unlisted.RemoveAt(intX)

                        'Update the collection on the form AND we will be good to go.
                        AddUnlistedVendorPanels()

                        'Reset the contents of panel
                        AssignFavoriteVendorInfo()
                    End If

                    'Reset
                    strSelectedFV_ID_FromList = ""
                    'Reset the contents of panel
                    AssignFavoriteVendorInfo()
                    'Set the button status
                    SetButtonEnableStatus()
                    Return
                Else
                    Dim result As System.Windows.Forms.DialogResult
                    result = MessageBox.Show("The ""Unlisted MFG"" you're trying to delete" + ControlChars.CrLf +
                                             "is currently mapped as one of your favorites." + ControlChars.CrLf + ControlChars.CrLf +
                                             "If you delete this ""Unlisted MFG"", then" + ControlChars.CrLf +
                                             "the manufacturer will also be removed from your" + ControlChars.CrLf +
                                             "favorites." + ControlChars.CrLf + ControlChars.CrLf +
                                             "Do you wish to delete?",
                                             "Please Confirm Deletion Request",
                                             MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Question
                                             )
                    'The user wants to go forward with the deletion so...
                    Select Case result
                        Case Windows.Forms.DialogResult.Yes
                            Dim intX As Int32 = -1

                            'Remove the "Unlisted MFG" from the Unlisted Collection Then
                            'set the FV place holder to "000" effectively removing the "Unlisted MFG" from the 
                            '"My Favorites" List
                            'Then refresh the form

                            intX = cstrctFavoriteVendors_Unlisted.IndexOf(MyVendor)
                            If intX <> -1 Then
                                cstrctFavoriteVendors_Unlisted.RemoveAt(intX)

                                'Reset the "My Favorites" ID list then update the form
                                Me.SetFVID(intIndex, "000")

                                'Update the collection on the form
                                AddUnlistedVendorPanels()

                                'Reset the contents of panel
                                AssignFavoriteVendorInfo()
                            End If

                            'Reset
                            strSelectedFV_ID_FromList = ""

                            'Set the button status
                            SetButtonEnableStatus()

                        Case Windows.Forms.DialogResult.No
                            Return
                    End Select


                    Return
                End If


            Case "btnOK"
                Me.SaveFavoriteVendorsToFile()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            Case "btnCancel"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()

        End Select

    End Sub

    Private Sub pboxPBOX_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Toggle highlight of picture box and associated treeview node
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myPictureBox As PictureBox = DirectCast(sender, PictureBox)


        'TOGGLE the Border/Back Color
        If myPictureBox.BorderStyle = BorderStyle.None Then
            myPictureBox.BorderStyle = BorderStyle.Fixed3D
            myPictureBox.BackColor = Color.Blue
        End If


        Select Case myPictureBox.Name
            'Turn off Border Style on Boxes 1 and 2
            Case "pboxMyFavoritePCBManufacturer_0"
                pboxMyFavoritePCBManufacturer_1.BorderStyle = BorderStyle.None
                pboxMyFavoritePCBManufacturer_2.BorderStyle = BorderStyle.None
                pboxMyFavoritePCBManufacturer_1.BackColor = SystemColors.Control
                pboxMyFavoritePCBManufacturer_2.BackColor = SystemColors.Control

                Me.strSelectedFV_ID = Me.GetFavoriteVendorIDFromFavoritePCBManufacturerIDs(0)
                FV0 = Me.GetFavoriteVendorFromCollections(strSelectedFV_ID)
                If FV0.ID <> "000" Then
                    txtMySelectedFavorite.Text = FV0.CompanyName
                    pboxMyFavoritePCBManufacturer_0.Image = FV0.CompanyLogo
                Else
                    txtMySelectedFavorite.Text = "Not Set"
                    pboxMyFavoritePCBManufacturer_0.Image = New Bitmap(Me.GetType(), "NotSet.png")
                End If

                intSelectedFV_Index = 0

            Case "pboxMyFavoritePCBManufacturer_1"
                pboxMyFavoritePCBManufacturer_0.BorderStyle = BorderStyle.None
                pboxMyFavoritePCBManufacturer_2.BorderStyle = BorderStyle.None
                pboxMyFavoritePCBManufacturer_0.BackColor = SystemColors.Control
                pboxMyFavoritePCBManufacturer_2.BackColor = SystemColors.Control

                Me.strSelectedFV_ID = Me.GetFavoriteVendorIDFromFavoritePCBManufacturerIDs(1)
                FV1 = Me.GetFavoriteVendorFromCollections(strSelectedFV_ID)
                If FV1.ID <> "000" Then
                    txtMySelectedFavorite.Text = FV1.CompanyName
                    pboxMyFavoritePCBManufacturer_1.Image = FV1.CompanyLogo
                Else
                    txtMySelectedFavorite.Text = "Not Set"
                    pboxMyFavoritePCBManufacturer_1.Image = New Bitmap(Me.GetType(), "NotSet.png")
                End If

                intSelectedFV_Index = 1

            Case "pboxMyFavoritePCBManufacturer_2"
                pboxMyFavoritePCBManufacturer_0.BorderStyle = BorderStyle.None
                pboxMyFavoritePCBManufacturer_1.BorderStyle = BorderStyle.None
                pboxMyFavoritePCBManufacturer_0.BackColor = SystemColors.Control
                pboxMyFavoritePCBManufacturer_1.BackColor = SystemColors.Control

                Me.strSelectedFV_ID = Me.GetFavoriteVendorIDFromFavoritePCBManufacturerIDs(2)
                FV2 = Me.GetFavoriteVendorFromCollections(strSelectedFV_ID)
                If FV2.ID <> "000" Then
                    txtMySelectedFavorite.Text = FV2.CompanyName
                    pboxMyFavoritePCBManufacturer_2.Image = FV2.CompanyLogo
                Else
                    txtMySelectedFavorite.Text = "Not Set"
                    pboxMyFavoritePCBManufacturer_2.Image = New Bitmap(Me.GetType(), "NotSet.png")
                End If

                intSelectedFV_Index = 2

        End Select

        Me.SetButtonEnableStatus()


    End Sub

    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Handle the resizing of the picture box
        'INPUT  : EventArgs
        'RETURN : NA
        'NOTE   : NA

        Dim myPanel As Panel = Nothing
        'Retrieve the panel containing the PBOX to be resized.
        For Each ctl As Control In pnlTreeViews.Controls
            If ctl.GetType.Name = "Panel" Then
                myPanel = DirectCast(ctl, Panel)
                myPanel.Width = pnlTreeViews.Width \ 3 - 5
            End If
        Next ctl

    End Sub

    Private Sub pboxPBOX_Validating(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Validate something
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        Dim myPictureBox As PictureBox = DirectCast(sender, PictureBox)

    End Sub

#End Region ' EVENT HANDLERS 

#Region "PUBLIC METHODS"

    '+--------------------------------------------------------------------------+
    '|   PUBLIC METHODS:                                                        |
    '+--------------------------------------------------------------------------+

    Private Sub EditMyFavoritePCBManufacturers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'PURPOSE: Expand SUB-FTP vendors
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        Me.AddEventHandlers()

        'Fill the collections with Elite Vendors and Classic Vendors
        Me.BuildEliteAndClassicVendorCollections()

        'Have to create the panels then EXIT the ME event before trying to open a file
        'The create panels event then fires causing duplicate panels to be drawn.
        Me.DrawEliteAndClassicFavoriteVendorInfo()

        'Retrieve the unlisted vendors from the file SAVE file.
        'If there are none to retrieve...
        Dim strErrorCode As String = RetrieveVendorsFromFile()
        Select Case strErrorCode
            Case "OK"
                Me.FavoritePCBManufacturerIDs = FV0.ID + " | " + FV1.ID + " | " + FV2.ID
                Me.SetEZPCBQuoteProperty("FavoritePCBManufacturerIDs", Me.m_FavoritePCBManufacturerIDs)

                GoTo BypassRetrieveVendorInfo

            Case Else

        End Select

        'Assign the Manufacturer's info to favorite properties
        Me.AssignFavoriteVendorInfo()

BypassRetrieveVendorInfo:

        'Verify the contents of the picturebox/info labels
        Me.AdjustPictureBoxSizesAndDisplayLabels()

        'Set the form buttons
        Me.SetButtonEnableStatus()

    End Sub

    Private Sub BuildEliteAndClassicVendorCollections()
        'PURPOSE: Build the initial "VENDOR" collections
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        'Open the Connection to the "MyPCBQuote" database
        Dim cnnSQL As SqlConnection = Me.GetConnection("MyPCBQuote")

        'Create a SQL TRANSACTION command
        Dim cmmSQL As New SqlCommand
        cmmSQL.Connection = cnnSQL


        'Test for successful database connections
        If cnnSQL Is Nothing Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor

        If cstrctFavoriteVendors_Elite.Count <> 0 Then cstrctFavoriteVendors_Elite.Clear()
        If cstrctFavoriteVendors_Classic.Count <> 0 Then cstrctFavoriteVendors_Classic.Clear()

        'BUILD the command to retrieve all Elite and Classic Vendors
        cmmSQL.CommandText = "SELECT [Name], [ID], [Logo], [IsElite], [IsClassic], " &
                                    "[QuoteContact], [QuoteEmailAddress] "
        cmmSQL.CommandText += "FROM dbo.Vendors "
        cmmSQL.CommandText += "WHERE [IsActive]='True' "
        cmmSQL.CommandText += "ORDER BY [IsClassic], [Name]"


        'Create a vendor string to hold vendor name ID
        Dim vdrVendor As FavoriteVendor = New FavoriteVendor

        Try
            cnnSQL.Open()

            'Create a data reader to run through the records
            Dim drSQL As SqlDataReader = cmmSQL.ExecuteReader

            'Create field indexers
            Dim intFieldName As Int32 = -1
            Dim intFieldID As Int32 = -1
            Dim intFieldLogo As Int32 = -1
            Dim intFieldIsClassic As Int32 = -1
            Dim intFieldIsElite As Int32 = -1
            Dim intFieldQuoteContact As Int32 = -1
            Dim intFieldQuoteEmailAddress As Int32 = -1


            'PROCESS ALL RECORDS MEETING MY CRITERIA
            While drSQL.Read
                'GET the VENDOR NAME
                intFieldName = drSQL.GetOrdinal("Name")
                If intFieldName <> -1 Then vdrVendor.CompanyName = drSQL.GetString(intFieldName)

                'GET the VENDOR ID
                intFieldID = drSQL.GetOrdinal("ID")
                If intFieldID <> -1 Then vdrVendor.ID = drSQL.GetInt32(intFieldID).ToString

                'GET the VENDOR COMPANY LOGO
                intFieldLogo = drSQL.GetOrdinal("Logo")
                If intFieldLogo <> -1 Then
                    Try
                        abytLogo = CType(drSQL(intFieldLogo), Byte())
                        Dim ms As New MemoryStream(abytLogo)
                        vdrVendor.CompanyLogo = Bitmap.FromStream(ms)
                    Catch ex As Exception
                        'There was no logo in the database for this vendor 
                        'so supply one for this vendor.
                        vdrVendor.CompanyLogo = New Bitmap(Me.GetType(), "NotSet.png")
                    End Try
                End If

                intFieldIsElite = drSQL.GetOrdinal("IsElite")
                If intFieldIsElite <> -1 Then vdrVendor.IsElite = drSQL.GetBoolean(intFieldIsElite)

                intFieldIsClassic = drSQL.GetOrdinal("IsClassic")
                If intFieldIsClassic <> -1 Then vdrVendor.IsClassic = drSQL.GetBoolean(intFieldIsClassic)

                intFieldQuoteContact = drSQL.GetOrdinal("QuoteContact")
                If intFieldQuoteContact <> -1 Then
                    Try
                        vdrVendor.ContactName = drSQL.GetString(intFieldQuoteContact)
                    Catch ex As Exception
                        vdrVendor.ContactName = "NULL"
                    End Try
                End If
                intFieldQuoteEmailAddress = drSQL.GetOrdinal("QuoteEmailAddress")
                If intFieldQuoteEmailAddress <> -1 Then
                    Try
                        vdrVendor.QuoteEmailAddress = drSQL.GetString(intFieldQuoteEmailAddress)
                    Catch ex As Exception
                        vdrVendor.QuoteEmailAddress = "NULL"
                    End Try
                End If

                vdrVendor.CompanyDescription = vdrVendor.CompanyName + " Company description will appear here."

                If vdrVendor.IsElite = True Then cstrctFavoriteVendors_Elite.Add(vdrVendor)
                If vdrVendor.IsClassic = True Then cstrctFavoriteVendors_Classic.Add(vdrVendor)
            End While

            drSQL.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message + ControlChars.NewLine + ControlChars.NewLine + vdrVendor.CompanyName)

        Finally
            If cnnSQL IsNot Nothing Then cnnSQL.Close()
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    Private Function RetrieveVendorsFromFile() As String
        'PURPOSE: Expand SUB-FTP vendors
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : 
        Dim strErrorCode As String = "OK"


        If cstrctFavoriteVendors_Unlisted.Count <> 0 Then cstrctFavoriteVendors_Unlisted.Clear()

        Dim bypassEZPCBQuoteInit As Boolean = False


        'TEST IF FILE EXISTS
        If IO.File.Exists(strFavoriteVendorFileName) = False Then
            Return "FileNotFound"
        End If

        Dim fs As System.IO.FileStream = Nothing

        Try
            Dim binFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            fs = New System.IO.FileStream(strFavoriteVendorFileName, IO.FileMode.Open, IO.FileAccess.Read)

            'Declare a common byte variable as a buffer
            Dim strData As String = ""

            Dim abytData As Byte() = CType(binFormatter.Deserialize(fs), Byte())
            strData = encoding.GetString(abytData)

            'Retrieve the comany logos
            Dim abytSegment0Logo As Byte() = CType(binFormatter.Deserialize(fs), Byte())
            Dim abytSegment1Logo As Byte() = CType(binFormatter.Deserialize(fs), Byte())
            Dim abytSegment2Logo As Byte() = CType(binFormatter.Deserialize(fs), Byte())

            'Retrieve the count of unlisted vendors
            Dim intUnlistedVendorCount As Int32 = 0
            abytData = CType(binFormatter.Deserialize(fs), Byte())
            intUnlistedVendorCount = CInt(encoding.GetString(abytData))

            'TEST IF THERE ARE ANY Unlisted Vendors 
            If intUnlistedVendorCount <> 0 Then
                Dim cColl As New Collection(Of Byte())

                'Retrieve the unlisted vendor collection and company logos
                cColl = CType(binFormatter.Deserialize(fs), Collection(Of Byte()))

                'Add unlisted manufacturers
                For intIndex As Int32 = 0 To cColl.Count - 2 Step 2
                    'Parse the vendor string
                    Dim MyUnlistedVendor As FavoriteVendor

                    'Get the vendor information and fill the FAVORITE VENDOR structure
                    abytData = cColl(intIndex)
                    Dim asSegments As String() = encoding.GetString(abytData).Split("|"c)
                    MyUnlistedVendor.CompanyDescription = asSegments(0).Trim
                    MyUnlistedVendor.CompanyName = asSegments(1).Trim
                    MyUnlistedVendor.ContactName = asSegments(2).Trim
                    MyUnlistedVendor.ID = asSegments(3).Trim
                    MyUnlistedVendor.IsClassic = CBool(asSegments(4).Trim)
                    MyUnlistedVendor.IsElite = CBool(asSegments(5).Trim)
                    MyUnlistedVendor.IsUnlisted = CBool(asSegments(6).Trim)
                    MyUnlistedVendor.QuoteEmailAddress = asSegments(7).Trim

                    'LOGO information
                    abytData = cColl(intIndex + 1)
                    Dim ms As New System.IO.MemoryStream(abytData)
                    Using imgUnlistedLogo As Image = Bitmap.FromStream(ms)
                        MyUnlistedVendor.CompanyLogo = New Bitmap(imgUnlistedLogo)
                    End Using
                    ms.Close()

                    cstrctFavoriteVendors_Unlisted.Add(MyUnlistedVendor)

                Next intIndex

                'Now create the panels to hold the unlisted vendor information
                Me.AddUnlistedVendorPanels()
            End If

            If strErrorCode = "OK" Then
                'Group the settings into intSegments by the "|" char in the string
                Dim asSegments As String() = strData.Split("|"c)

                'Check the number of items in the array.
                'This taks the constant # of fields in the favorite vendor proeprty
                'If asSegments() is not greater than or equal to this value then
                'raise and alert. The PROGRAMMER had added a FIELD and forgotten
                'to handle the includes.
                Dim intNumItems As Int32 = asSegments.GetUpperBound(0) + 1

                If intNumItems <> (3 * 8) Then      '(3 FVs * 8 Fields/FV) 
                    MessageBox.Show("Incorrect number of items in Favorite Vendors file occurred " +
                                    "in RequestQuoteFromFavoritePCBManufacturers; RetrieveVendorsFromFile",
                                    "Alert to programmer!",
                                     MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return "Error"
                End If

                FV0.CompanyDescription = asSegments(0).Trim
                FV0.CompanyName = asSegments(1).Trim
                FV0.ContactName = asSegments(2).Trim
                FV0.ID = asSegments(3).Trim
                FV0.IsClassic = CBool(asSegments(4).Trim)
                FV0.IsElite = CBool(asSegments(5).Trim)
                FV0.IsUnlisted = CBool(asSegments(6).Trim)
                FV0.QuoteEmailAddress = asSegments(7).Trim

                FV1.CompanyDescription = asSegments(8).Trim
                FV1.CompanyName = asSegments(9).Trim
                FV1.ContactName = asSegments(10).Trim
                FV1.ID = asSegments(11).Trim
                FV1.IsClassic = CBool(asSegments(12).Trim)
                FV1.IsElite = CBool(asSegments(13).Trim)
                FV1.IsUnlisted = CBool(asSegments(14).Trim)
                FV1.QuoteEmailAddress = asSegments(15).Trim

                FV2.CompanyDescription = asSegments(16).Trim
                FV2.CompanyName = asSegments(17).Trim
                FV2.ContactName = asSegments(18).Trim
                FV2.ID = asSegments(19).Trim
                FV2.IsClassic = CBool(asSegments(20).Trim)
                FV2.IsElite = CBool(asSegments(21).Trim)
                FV2.IsUnlisted = CBool(asSegments(22).Trim)
                FV2.QuoteEmailAddress = asSegments(23).Trim


                Dim ms As New System.IO.MemoryStream(abytSegment0Logo)
                FV0.CompanyLogo = Bitmap.FromStream(ms)
                pboxMyFavoritePCBManufacturer_0.Image = FV0.CompanyLogo

                ms = New System.IO.MemoryStream(abytSegment1Logo)
                FV1.CompanyLogo = Bitmap.FromStream(ms)
                pboxMyFavoritePCBManufacturer_1.Image = FV1.CompanyLogo

                ms = New System.IO.MemoryStream(abytSegment2Logo)
                Using imgSegment2Logo As Image = Bitmap.FromStream(ms)
                    FV2.CompanyLogo = New Bitmap(imgSegment2Logo)
                End Using
                pboxMyFavoritePCBManufacturer_2.Image = FV2.CompanyLogo

                'Clean up
                ms.Close()


                'Update the Unlisted MFGs collection on the FORM
                If intUnlistedVendorCount <> 0 Then


                    'Update the collection on the form
                    For i As Int32 = 0 To intUnlistedVendorCount - 1
                    Next i

                End If

                'VALIDATE that the unlisted vendor ID is current (in case the user has DELETED an unlisted MFG or 
                'EZPCBQuote Administration has removed an UNLISTED Mfg (converted it to an EZPCBQuote Partner
                Dim intReplacement_UnlistedVendorID As Int32 = -1
                Dim FavoriteVendor As FavoriteVendor = Nothing
                FavoriteVendor = Me.GetFavoriteVendorFromCollections(FV0.ID)
                If FavoriteVendor.ID = "000" Then
                End If

                FavoriteVendor = Me.GetFavoriteVendorFromCollections(FV1.ID)
                If FavoriteVendor.ID = "000" Then
                End If

                FavoriteVendor = Me.GetFavoriteVendorFromCollections(FV2.ID)
                If FavoriteVendor.ID = "000" Then
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            strErrorCode = "Error"

        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try

        Return strErrorCode

    End Function

    Private Sub SaveFavoriteVendorsToFile()
        'PURPOSE: Save the two FV files
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        'Create a Binary File Formatter
        Dim binFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter

        'Create/Open a file to save to
        Dim strTempFileName As String = strFavoriteVendorFileName + ".tmp"
        Dim fs As System.IO.FileStream = System.IO.File.Create(strTempFileName)
        Try

        'Convert the FavoriteVender structure to a string
        Dim strVendor As String = ""
        Dim abytData As Byte()


        'LOOP to save each FV structure items
        '=========================================================================================
        strVendor = FV0.CompanyDescription + " | "
        strVendor += FV0.CompanyName + " | "
        strVendor += FV0.ContactName + " | "
        strVendor += FV0.ID + " | "
        strVendor += FV0.IsClassic.ToString + " | "
        strVendor += FV0.IsElite.ToString + " | "
        strVendor += FV0.IsUnlisted & " | "
        strVendor += FV0.QuoteEmailAddress + " | "

        strVendor += FV1.CompanyDescription + " | "
        strVendor += FV1.CompanyName + " | "
        strVendor += FV1.ContactName + " | "
        strVendor += FV1.ID + " | "
        strVendor += FV1.IsClassic.ToString + " | "
        strVendor += FV1.IsElite.ToString + " | "
        strVendor += FV1.IsUnlisted & " | "
        strVendor += FV1.QuoteEmailAddress + " | "

        strVendor += FV2.CompanyDescription + " | "
        strVendor += FV2.CompanyName + " | "
        strVendor += FV2.ContactName + " | "
        strVendor += FV2.ID + " | "
        strVendor += FV2.IsClassic.ToString + " | "
        strVendor += FV2.IsElite.ToString + " | "
        strVendor += FV2.IsUnlisted & " | "
        strVendor += FV2.QuoteEmailAddress

        abytData = encoding.GetBytes(strVendor)

        binFormatter.Serialize(fs, abytData)

        'Save the LOGO
        Dim ms As New System.IO.MemoryStream()

        FV0.CompanyLogo.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        Dim CoBuf0 As Byte() = ms.GetBuffer()
        binFormatter.Serialize(fs, CoBuf0)
        ms.Close()

        ms = New MemoryStream
        FV1.CompanyLogo.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        Dim CoBuf1 As Byte() = ms.GetBuffer()
        binFormatter.Serialize(fs, CoBuf1)
        ms.Close()

        ms = New MemoryStream
        FV2.CompanyLogo.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        Dim CoBuf2 As Byte() = ms.GetBuffer()
        binFormatter.Serialize(fs, CoBuf2)
        ms.Close()


        '=========================================================================================
        ' 1.  Save the count of UNLISTED Vendors
        Dim intUnlistedVendors As Int32 = cstrctFavoriteVendors_Unlisted.Count

        'Turn the string representation of the count into an array of bytes
        abytData = encoding.GetBytes(intUnlistedVendors.ToString)
        binFormatter.Serialize(fs, abytData)

        'IF there are UNLISTED Vendors to save...
        If intUnlistedVendors <> 0 Then
            Dim cColl As New Collection(Of Byte())
            Dim vdrUnlistedVendor As FavoriteVendor = Nothing


            For intIndex As Int32 = 0 To intUnlistedVendors - 1
                'Save UNLISTED Vendor Information in String during the LOOP 2.4
                strVendor = ""
                vdrUnlistedVendor = cstrctFavoriteVendors_Unlisted(intIndex)


                strVendor = vdrUnlistedVendor.CompanyDescription + " | "
                strVendor += vdrUnlistedVendor.CompanyName + " | "
                strVendor += vdrUnlistedVendor.ContactName + " | "
                strVendor += vdrUnlistedVendor.ID + " | "
                strVendor += vdrUnlistedVendor.IsClassic.ToString + " | "
                strVendor += vdrUnlistedVendor.IsElite.ToString + " | "
                strVendor += vdrUnlistedVendor.IsUnlisted & " | "
                strVendor += vdrUnlistedVendor.QuoteEmailAddress

                'Add string to collection
                abytData = encoding.GetBytes(strVendor)
                cColl.Add(abytData)


                'Save LOGO information
                ms = New System.IO.MemoryStream()
                vdrUnlistedVendor.CompanyLogo.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                Dim CoBuf3 As Byte() = ms.GetBuffer()
                cColl.Add(CoBuf3)
                ms.Close()

            Next intIndex

            'Save 
            binFormatter.Serialize(fs, cColl)

        End If

        Finally
            'CLEAN Up
            fs.Close()
        End Try

        'Replace the FV file only after it was fully written
        System.IO.File.Copy(strTempFileName, strFavoriteVendorFileName, True)
        System.IO.File.Delete(strTempFileName)

    End Sub

    Private Sub DrawEliteAndClassicFavoriteVendorInfo()
        'PURPOSE: Draw the ELITE and Classic vendor collections on the form
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : The Unlisted one must be drawn only after retrieving the
        '       : unlisted vendors from the FV file

        'Clear the CONTROLS ONLY if there is ANY
        If pnlElitePartners.Controls.Count <> 0 Then pnlElitePartners.Controls.Clear()
        If pnlClassicPartners.Controls.Count <> 0 Then pnlClassicPartners.Controls.Clear()

        'Fill the ELITE and CLASSIC partner Panels
        Me.AddEliteAndClassicFavoriteVendorPanels()

        Return

    End Sub

    Private Sub AddEliteAndClassicFavoriteVendorPanels()
        'PURPOSE: Add each of the elite and Classic vendor's name panel to the treeview.
        'INPUT  : FavoriteVendor structure
        'RETURN : NA
        'NOTE   : This is similar to the FTP version; AddFtpVendorPanels


        Dim fv As New FavoriteVendor

        'CONSTRUCT THE PANELS FOR AND FILL ALL ELITE PARTNERS
        For index As Int32 = 0 To cstrctFavoriteVendors_Elite.Count - 1
            fv = cstrctFavoriteVendors_Elite(index)

            '-----------------------------------------------------------------------------
            ' 1.    "Main" Favorite Vendor panel
            Dim pnlFV_Elite As New Panel
            pnlFV_Elite.Name = "pnlFV_Elite_" + fv.ID
            pnlFV_Elite.Height = intFVPanelHeight + 4
            pnlFV_Elite.BackColor = SystemColors.ControlDark
            pnlFV_Elite.Dock = DockStyle.Top
            pnlFV_Elite.Parent = pnlElitePartners
            pnlFV_Elite.BringToFront()


            ' 2.        "Top" Panel (Header Panel)
            Dim pnlHeader_Elite_Main As New Panel
            pnlHeader_Elite_Main.Name = "pnlHeader_Elite_Main_" + fv.ID
            pnlHeader_Elite_Main.Height = intPanelHeaderHeight
            pnlHeader_Elite_Main.Dock = DockStyle.Top
            pnlHeader_Elite_Main.BackColor = clrHeaderPanel_BackColor_NotSelected
            pnlHeader_Elite_Main.ForeColor = clrHeaderPanel_ForeColor_NotSelected
            pnlHeader_Elite_Main.Parent = pnlFV_Elite

            '   2.1    BUTTON LEFT
            Dim pnlHeader_Elite_Left As New Panel
            pnlHeader_Elite_Left.Name = "pnlHeader_Elite_Left_" + fv.ID
            pnlHeader_Elite_Left.Dock = DockStyle.Left
            pnlHeader_Elite_Left.Width = intPanelHeaderHeight + intLogoWidth + 12
            pnlHeader_Elite_Left.BackColor = SystemColors.Control
            pnlHeader_Elite_Left.Parent = pnlHeader_Elite_Main


            '   2.2     RIGHT LABEL
            Dim pnlHeader_Elite_Right As New Panel
            pnlHeader_Elite_Right.Name = "pnlHeader_Elite_Right_" + fv.ID
            pnlHeader_Elite_Right.Height = pnlHeader_Elite_Left.Height
            pnlHeader_Elite_Right.Dock = DockStyle.Top
            pnlHeader_Elite_Right.BackColor = SystemColors.Control
            pnlHeader_Elite_Right.Parent = pnlHeader_Elite_Main
            pnlHeader_Elite_Right.BringToFront()

            '   2.1.1   "+" / "-" BUTTON
            Dim btnHeader_Elite As New Button
            btnHeader_Elite.Name = "btnHeader_Elite_" + fv.ID
            btnHeader_Elite.BackColor = SystemColors.Control
            btnHeader_Elite.Height = intPanelHeaderHeight - 4
            btnHeader_Elite.Top = 2
            btnHeader_Elite.Left = 2
            btnHeader_Elite.Width = btnHeader_Elite.Height
            btnHeader_Elite.Text = "+"
            btnHeader_Elite.TextAlign = ContentAlignment.MiddleCenter
            btnHeader_Elite.Parent = pnlHeader_Elite_Left
            AddHandler btnHeader_Elite.Click, AddressOf btnHeader_Elite_Click

            '   2.1.2   COMPANY LOGO
            Dim pboxHeader_Elite As New PictureBox
            pboxHeader_Elite.Name = "pboxHeader_Elite_" + fv.ID
            pboxHeader_Elite.BorderStyle = BorderStyle.None
            pboxHeader_Elite.Image = fv.CompanyLogo
            pboxHeader_Elite.Width = intLogoWidth
            pboxHeader_Elite.Height = intLogoHeight
            pboxHeader_Elite.SizeMode = PictureBoxSizeMode.Zoom
            pboxHeader_Elite.Left = btnHeader_Elite.Left + btnHeader_Elite.Width + 4
            pboxHeader_Elite.Top = 2
            pboxHeader_Elite.Parent = pnlHeader_Elite_Left
            AddHandler pboxHeader_Elite.Click, AddressOf pboxPBOX_Header_Elite_Click

            '   2.2.1   COMPANY NAME
            Dim lblHeader_Elite As New Label
            lblHeader_Elite.Name = "lblHeader_Elite_" + fv.ID
            lblHeader_Elite.BackColor = SystemColors.Control
            lblHeader_Elite.ForeColor = SystemColors.ControlText
            lblHeader_Elite.Dock = DockStyle.Fill
            lblHeader_Elite.Text = fv.CompanyName
            lblHeader_Elite.TextAlign = ContentAlignment.MiddleLeft
            lblHeader_Elite.Parent = pnlHeader_Elite_Right
            AddHandler lblHeader_Elite.Click, AddressOf lblHeader_Elite_Click


            '-----------------------------------------------------------------------------
            '3. DETAIL information
            Dim pnlDetails_Elite_Main As New Panel
            pnlDetails_Elite_Main.Name = "pnlDetails_Elite_Main_" + fv.ID
            pnlDetails_Elite_Main.Height = intPanelDetailsHeight
            pnlDetails_Elite_Main.Dock = DockStyle.Top
            pnlDetails_Elite_Main.BackColor = SystemColors.Control
            pnlDetails_Elite_Main.ForeColor = SystemColors.ControlText
            pnlDetails_Elite_Main.Parent = pnlFV_Elite
            pnlDetails_Elite_Main.BringToFront()

            ' 3.1   TITLE INFORMATION
            Dim pnlDummy_Elite As New Panel
            pnlDummy_Elite.Name = "pnlDummy_Elite_" + fv.ID
            pnlDummy_Elite.Width = pnlHeader_Elite_Left.Width
            pnlDummy_Elite.Dock = DockStyle.Left
            pnlDummy_Elite.BackColor = SystemColors.Control
            pnlDummy_Elite.Parent = pnlDetails_Elite_Main

            ' 3.2   DESCRIPTION INFORMATION
            Dim pnlDescription_Elite As New Panel
            pnlDescription_Elite.Name = "pnlDescription_Elite_" + fv.ID
            pnlDescription_Elite.Dock = DockStyle.Fill
            pnlDescription_Elite.BackColor = SystemColors.Control
            pnlDescription_Elite.Parent = pnlDetails_Elite_Main
            pnlDescription_Elite.BringToFront()


            '3.1.1
            Dim lblContactNameTitle_Details As New Label
            lblContactNameTitle_Details.Text = "Contact Name: "
            lblContactNameTitle_Details.TextAlign = ContentAlignment.MiddleRight
            lblContactNameTitle_Details.BackColor = Color.LightGray
            lblContactNameTitle_Details.Height = intLabelHeight
            lblContactNameTitle_Details.Dock = DockStyle.Top
            lblContactNameTitle_Details.Parent = pnlDummy_Elite

            '3.1.2
            Dim lblEmailAddressTitle_Details As New Label
            lblEmailAddressTitle_Details.Text = "Email Address: "
            lblEmailAddressTitle_Details.TextAlign = ContentAlignment.MiddleRight
            lblEmailAddressTitle_Details.BackColor = Color.LightBlue
            lblEmailAddressTitle_Details.Height = intLabelHeight
            lblEmailAddressTitle_Details.Dock = DockStyle.Top
            lblEmailAddressTitle_Details.Parent = pnlDummy_Elite


            '3.2.1
            Dim lblContactNameInfo_Details As New Label
            lblContactNameInfo_Details.Name = "lblFV_ContactName_Title_Details" + fv.ID
            lblContactNameInfo_Details.TextAlign = ContentAlignment.MiddleLeft
            lblContactNameInfo_Details.Text = fv.ContactName
            lblContactNameInfo_Details.BackColor = Color.LightGray
            lblContactNameInfo_Details.Height = intLabelHeight
            lblContactNameInfo_Details.Dock = DockStyle.Top
            lblContactNameInfo_Details.Parent = pnlDescription_Elite

            '3.2.2
            Dim lblEmailAddressInfo_Details As New Label
            lblEmailAddressInfo_Details.Name = "lblFV_EmailAddress_Details" + fv.ID
            lblEmailAddressInfo_Details.TextAlign = ContentAlignment.MiddleLeft
            lblEmailAddressInfo_Details.Text = fv.QuoteEmailAddress
            lblEmailAddressInfo_Details.BackColor = Color.LightBlue
            lblEmailAddressInfo_Details.Height = intLabelHeight
            lblEmailAddressInfo_Details.Dock = DockStyle.Top
            lblEmailAddressInfo_Details.Parent = pnlDescription_Elite


            pnlDetails_Elite_Main.Visible = False
        Next index

        'CONSTRUCT THE PANELS FOR AND FILL ALL CLASSIC PARTNERS
        For index As Int32 = 0 To cstrctFavoriteVendors_Classic.Count - 1
            fv = cstrctFavoriteVendors_Classic(index)

            '-----------------------------------------------------------------------------
            ' 1.    "Main" Favorite Vendor panel
            Dim pnlFV_Classic As New Panel
            pnlFV_Classic.Name = "pnlFV_Classic_" + fv.ID
            pnlFV_Classic.Height = intFVPanelHeight + 4
            pnlFV_Classic.BackColor = SystemColors.ControlDark
            pnlFV_Classic.Dock = DockStyle.Top
            'CLASSIC
            pnlFV_Classic.Parent = pnlClassicPartners
            pnlFV_Classic.BringToFront()


            ' 2.        "Top" Panel (Header Panel)
            Dim pnlHeader_Classic_Main As New Panel
            pnlHeader_Classic_Main.Name = "pnlHeader_Classic_Main_" + fv.ID
            pnlHeader_Classic_Main.Height = intPanelHeaderHeight
            pnlHeader_Classic_Main.Dock = DockStyle.Top
            pnlHeader_Classic_Main.BackColor = Me.clrHeaderPanel_BackColor_NotSelected
            pnlHeader_Classic_Main.ForeColor = Me.clrHeaderPanel_ForeColor_NotSelected
            pnlHeader_Classic_Main.Parent = pnlFV_Classic

            '   2.1    BUTTON LEFT
            Dim pnlHeader_Classic_Left As New Panel
            pnlHeader_Classic_Left.Name = "pnlHeader_Classic_Left_" + fv.ID
            pnlHeader_Classic_Left.Dock = DockStyle.Left
            pnlHeader_Classic_Left.Width = intPanelHeaderHeight + intLogoWidth + 12
            pnlHeader_Classic_Left.BackColor = SystemColors.Control
            pnlHeader_Classic_Left.Parent = pnlHeader_Classic_Main


            '   2.2     RIGHT LABEL
            Dim pnlHeader_Classic_Right As New Panel
            pnlHeader_Classic_Right.Name = "pnlHeader_Classic_Right_" + fv.ID
            pnlHeader_Classic_Right.Height = pnlHeader_Classic_Left.Height
            pnlHeader_Classic_Right.Dock = DockStyle.Top
            pnlHeader_Classic_Right.BackColor = SystemColors.Control
            pnlHeader_Classic_Right.Parent = pnlHeader_Classic_Main
            pnlHeader_Classic_Right.BringToFront()

            '   2.1.1   "+" / "-" BUTTON
            Dim btnHeader_Classic As New Button
            btnHeader_Classic.Name = "btnHeader_Classic_" + fv.ID
            btnHeader_Classic.BackColor = SystemColors.Control
            btnHeader_Classic.Height = intPanelHeaderHeight - 4
            btnHeader_Classic.Top = 2
            btnHeader_Classic.Left = 2
            btnHeader_Classic.Width = btnHeader_Classic.Height
            btnHeader_Classic.Text = "+"
            btnHeader_Classic.TextAlign = ContentAlignment.MiddleCenter
            btnHeader_Classic.Parent = pnlHeader_Classic_Left
            AddHandler btnHeader_Classic.Click, AddressOf btnHeader_Classic_Click

            '   2.1.2   COMPANY LOGO
            Dim pboxHeader_Classic As New PictureBox
            pboxHeader_Classic.Name = "pboxHeader_Classic_" + fv.ID
            pboxHeader_Classic.BorderStyle = BorderStyle.None
            pboxHeader_Classic.Image = fv.CompanyLogo
            pboxHeader_Classic.Width = intLogoWidth
            pboxHeader_Classic.Height = intLogoHeight
            pboxHeader_Classic.SizeMode = PictureBoxSizeMode.Zoom
            pboxHeader_Classic.Left = btnHeader_Classic.Left + btnHeader_Classic.Width + 4
            pboxHeader_Classic.Top = 2
            pboxHeader_Classic.Parent = pnlHeader_Classic_Left
            AddHandler pboxHeader_Classic.Click, AddressOf pboxPBOX_Header_Classic_Click

            '   2.2.1   COMPANY NAME
            Dim lblHeader_Classic As New Label
            lblHeader_Classic.Name = "lblHeader_Classic_" + fv.ID
            lblHeader_Classic.BackColor = SystemColors.Control
            lblHeader_Classic.ForeColor = SystemColors.ControlText
            lblHeader_Classic.Dock = DockStyle.Fill
            lblHeader_Classic.Text = fv.CompanyName
            lblHeader_Classic.TextAlign = ContentAlignment.MiddleLeft
            lblHeader_Classic.Parent = pnlHeader_Classic_Right
            AddHandler lblHeader_Classic.Click, AddressOf lblHeader_Classic_Click


            '-----------------------------------------------------------------------------
            '3. DETAIL information
            Dim pnlDetails_Classic_Main As New Panel
            pnlDetails_Classic_Main.Name = "pnlDetails_Classic_Main_" + fv.ID
            pnlDetails_Classic_Main.Height = intPanelDetailsHeight
            pnlDetails_Classic_Main.Dock = DockStyle.Top
            pnlDetails_Classic_Main.BackColor = SystemColors.Control
            pnlDetails_Classic_Main.ForeColor = SystemColors.ControlText
            pnlDetails_Classic_Main.Parent = pnlFV_Classic
            pnlDetails_Classic_Main.BringToFront()

            ' 3.1   TITLE INFORMATION
            Dim pnlDummy_Classic As New Panel
            pnlDummy_Classic.Name = "pnlDummy_Classic_" + fv.ID
            pnlDummy_Classic.Width = pnlHeader_Classic_Left.Width
            pnlDummy_Classic.Dock = DockStyle.Left
            pnlDummy_Classic.BackColor = SystemColors.Control
            pnlDummy_Classic.Parent = pnlDetails_Classic_Main

            ' 3.2   DESCRIPTION INFORMATION
            Dim pnlDescription_Classic As New Panel
            pnlDescription_Classic.Name = "pnlDescription_Classic_" + fv.ID
            pnlDescription_Classic.Dock = DockStyle.Fill
            pnlDescription_Classic.BackColor = SystemColors.Control
            pnlDescription_Classic.Parent = pnlDetails_Classic_Main
            pnlDescription_Classic.BringToFront()


            '3.1.1
            Dim lblContactNameTitle_Details_Classic As New Label
            lblContactNameTitle_Details_Classic.Text = "Contact Name: "
            lblContactNameTitle_Details_Classic.TextAlign = ContentAlignment.MiddleRight
            lblContactNameTitle_Details_Classic.BackColor = Color.LightGray
            lblContactNameTitle_Details_Classic.Height = intLabelHeight
            lblContactNameTitle_Details_Classic.Dock = DockStyle.Top
            lblContactNameTitle_Details_Classic.Parent = pnlDummy_Classic

            '3.1.2
            Dim lblEmailAddressTitle_Details_Classic As New Label
            lblEmailAddressTitle_Details_Classic.Text = "Email Address: "
            lblEmailAddressTitle_Details_Classic.TextAlign = ContentAlignment.MiddleRight
            lblEmailAddressTitle_Details_Classic.BackColor = Color.LightBlue
            lblEmailAddressTitle_Details_Classic.Height = intLabelHeight
            lblEmailAddressTitle_Details_Classic.Dock = DockStyle.Top
            lblEmailAddressTitle_Details_Classic.Parent = pnlDummy_Classic


            '3.2.1
            Dim lblContactNameInfo_Details_Classic As New Label
            lblContactNameInfo_Details_Classic.Name = "lblFV_ContactName_Title_Details" + fv.ID
            lblContactNameInfo_Details_Classic.TextAlign = ContentAlignment.MiddleLeft
            lblContactNameInfo_Details_Classic.Text = fv.ContactName
            lblContactNameInfo_Details_Classic.BackColor = Color.LightGray
            lblContactNameInfo_Details_Classic.Height = intLabelHeight
            lblContactNameInfo_Details_Classic.Dock = DockStyle.Top
            lblContactNameInfo_Details_Classic.Parent = pnlDescription_Classic

            '3.2.2
            Dim lblEmailAddressInfo_Details_Classic As New Label
            lblEmailAddressInfo_Details_Classic.Name = "lblFV_EmailAddress_Details" + fv.ID
            lblEmailAddressInfo_Details_Classic.TextAlign = ContentAlignment.MiddleLeft
            lblEmailAddressInfo_Details_Classic.Text = fv.QuoteEmailAddress
            lblEmailAddressInfo_Details_Classic.BackColor = Color.LightBlue
            lblEmailAddressInfo_Details_Classic.Height = intLabelHeight
            lblEmailAddressInfo_Details_Classic.Dock = DockStyle.Top
            lblEmailAddressInfo_Details_Classic.Parent = pnlDescription_Classic

            pnlDetails_Classic_Main.Visible = False
        Next index

    End Sub

    Private Sub AddUnlistedVendorPanels()
        'PURPOSE: Add each of the unlisted vendor's name panel to the treeview.
        'INPUT  : FavoriteVendor structure
        'RETURN : NA
        'NOTE   : This is similar to the FTP version; AddFtpVendorPanels


        Dim fv As New FavoriteVendor

        'CLEAR the CONTROLS 
        If pnlUnlistedPartners.Controls.Count <> 0 Then
            pnlUnlistedPartners.Controls.Clear()
        End If

        'COLLECTION OF UNLISTED MFGs (Added by the user) 
        For index As Int32 = 0 To cstrctFavoriteVendors_Unlisted.Count - 1
            fv = cstrctFavoriteVendors_Unlisted(index)

            '-----------------------------------------------------------------------------
            ' 1.    "Main" Favorite Vendor panel
            Dim pnlFV_Unlisted As New Panel
            pnlFV_Unlisted.Name = "pnlFV_Unlisted_" + fv.ID
            pnlFV_Unlisted.Height = intFVPanelHeight + 4
            pnlFV_Unlisted.BackColor = SystemColors.ControlDark
            pnlFV_Unlisted.Dock = DockStyle.Top
            pnlFV_Unlisted.Parent = pnlUnlistedPartners
            pnlFV_Unlisted.BringToFront()


            ' 2.        "Top" Panel (Header Panel)
            Dim pnlHeader_Unlisted_Main As New Panel
            pnlHeader_Unlisted_Main.Name = "pnlHeader_Unlisted_Main_" + fv.ID
            pnlHeader_Unlisted_Main.Height = intPanelHeaderHeight
            pnlHeader_Unlisted_Main.Dock = DockStyle.Top
            pnlHeader_Unlisted_Main.BackColor = Me.clrHeaderPanel_BackColor_NotSelected
            pnlHeader_Unlisted_Main.ForeColor = Me.clrHeaderPanel_ForeColor_NotSelected
            pnlHeader_Unlisted_Main.Parent = pnlFV_Unlisted

            '   2.1    BUTTON LEFT
            Dim pnlHeader_Unlisted_Left As New Panel
            pnlHeader_Unlisted_Left.Name = "pnlHeader_Unlisted_Left_" + fv.ID
            pnlHeader_Unlisted_Left.Dock = DockStyle.Left
            pnlHeader_Unlisted_Left.Width = intPanelHeaderHeight + intLogoWidth + 12
            pnlHeader_Unlisted_Left.BackColor = SystemColors.Control
            pnlHeader_Unlisted_Left.Parent = pnlHeader_Unlisted_Main


            '   2.2     RIGHT LABEL
            Dim pnlHeader_Unlisted_Right As New Panel
            pnlHeader_Unlisted_Right.Name = "pnlHeader_Unlisted_Right_" + fv.ID
            pnlHeader_Unlisted_Right.Height = pnlHeader_Unlisted_Left.Height
            pnlHeader_Unlisted_Right.Dock = DockStyle.Top
            pnlHeader_Unlisted_Right.BackColor = SystemColors.Control
            pnlHeader_Unlisted_Right.Parent = pnlHeader_Unlisted_Main
            pnlHeader_Unlisted_Right.BringToFront()

            '   2.1.1   "+" / "-" BUTTON
            Dim btnHeader_Unlisted As New Button
            btnHeader_Unlisted.Name = "btnHeader_Unlisted_" + fv.ID
            btnHeader_Unlisted.BackColor = SystemColors.Control
            btnHeader_Unlisted.Height = intPanelHeaderHeight - 4
            btnHeader_Unlisted.Top = 2
            btnHeader_Unlisted.Left = 2
            btnHeader_Unlisted.Width = btnHeader_Unlisted.Height
            btnHeader_Unlisted.Text = "+"
            btnHeader_Unlisted.TextAlign = ContentAlignment.MiddleCenter
            btnHeader_Unlisted.Parent = pnlHeader_Unlisted_Left
            AddHandler btnHeader_Unlisted.Click, AddressOf btnHeader_Unlisted_Click

            '   2.1.2   COMPANY LOGO
            Dim pboxHeader_Unlisted As New PictureBox
            pboxHeader_Unlisted.Name = "pboxHeader_Unlisted_" + fv.ID
            pboxHeader_Unlisted.BorderStyle = BorderStyle.None
            pboxHeader_Unlisted.Image = fv.CompanyLogo
            pboxHeader_Unlisted.Width = intLogoWidth
            pboxHeader_Unlisted.Height = intLogoHeight
            pboxHeader_Unlisted.SizeMode = PictureBoxSizeMode.Zoom
            pboxHeader_Unlisted.Left = btnHeader_Unlisted.Left + btnHeader_Unlisted.Width + 4
            pboxHeader_Unlisted.Top = 2
            pboxHeader_Unlisted.Parent = pnlHeader_Unlisted_Left
            AddHandler pboxHeader_Unlisted.Click, AddressOf pboxPBOX_Header_Unlisted_Click

            '   2.2.1   COMPANY NAME
            Dim lblHeader_Unlisted As New Label
            lblHeader_Unlisted.Name = "lblHeader_Unlisted_" + fv.ID
            lblHeader_Unlisted.BackColor = SystemColors.Control
            lblHeader_Unlisted.ForeColor = SystemColors.ControlText
            lblHeader_Unlisted.Dock = DockStyle.Fill
            lblHeader_Unlisted.Text = fv.CompanyName
            lblHeader_Unlisted.TextAlign = ContentAlignment.MiddleLeft
            lblHeader_Unlisted.Parent = pnlHeader_Unlisted_Right
            AddHandler lblHeader_Unlisted.Click, AddressOf lblHeader_Unlisted_Click


            '-----------------------------------------------------------------------------
            '3. DETAIL information
            Dim pnlDetails_Unlisted_Main As New Panel
            pnlDetails_Unlisted_Main.Name = "pnlDetails_Unlisted_Main_" + fv.ID
            pnlDetails_Unlisted_Main.Height = intPanelDetailsHeight
            pnlDetails_Unlisted_Main.Dock = DockStyle.Top
            pnlDetails_Unlisted_Main.BackColor = SystemColors.Control
            pnlDetails_Unlisted_Main.ForeColor = SystemColors.ControlText
            pnlDetails_Unlisted_Main.Parent = pnlFV_Unlisted
            pnlDetails_Unlisted_Main.BringToFront()

            ' 3.1   TITLE INFORMATION
            Dim pnlDummy_Unlisted As New Panel
            pnlDummy_Unlisted.Name = "pnlDummy_Unlisted_" + fv.ID
            pnlDummy_Unlisted.Width = pnlHeader_Unlisted_Left.Width
            pnlDummy_Unlisted.Dock = DockStyle.Left
            pnlDummy_Unlisted.BackColor = SystemColors.Control
            pnlDummy_Unlisted.Parent = pnlDetails_Unlisted_Main

            ' 3.2   DESCRIPTION INFORMATION
            Dim pnlDescription_Unlisted As New Panel
            pnlDescription_Unlisted.Name = "pnlDescription_Unlisted_" + fv.ID
            pnlDescription_Unlisted.Dock = DockStyle.Fill
            pnlDescription_Unlisted.BackColor = SystemColors.Control
            pnlDescription_Unlisted.Parent = pnlDetails_Unlisted_Main
            pnlDescription_Unlisted.BringToFront()


            '3.1.1
            Dim lblContactNameTitle_Details_Unlisted As New Label
            lblContactNameTitle_Details_Unlisted.Text = "Contact Name: "
            lblContactNameTitle_Details_Unlisted.TextAlign = ContentAlignment.MiddleRight
            lblContactNameTitle_Details_Unlisted.BackColor = Color.LightGray
            lblContactNameTitle_Details_Unlisted.Height = intLabelHeight
            lblContactNameTitle_Details_Unlisted.Dock = DockStyle.Top
            lblContactNameTitle_Details_Unlisted.Parent = pnlDummy_Unlisted

            '3.1.2
            Dim lblEmailAddressTitle_Details_Unlisted As New Label
            lblEmailAddressTitle_Details_Unlisted.Text = "Email Address: "
            lblEmailAddressTitle_Details_Unlisted.TextAlign = ContentAlignment.MiddleRight
            lblEmailAddressTitle_Details_Unlisted.BackColor = Color.LightBlue
            lblEmailAddressTitle_Details_Unlisted.Height = intLabelHeight
            lblEmailAddressTitle_Details_Unlisted.Dock = DockStyle.Top
            lblEmailAddressTitle_Details_Unlisted.Parent = pnlDummy_Unlisted


            '3.2.1
            Dim lblContactNameInfo_Details_Unlisted As New Label
            lblContactNameInfo_Details_Unlisted.Name = "lblFV_ContactName_Title_Details" + fv.ID
            lblContactNameInfo_Details_Unlisted.TextAlign = ContentAlignment.MiddleLeft
            lblContactNameInfo_Details_Unlisted.Text = fv.ContactName
            lblContactNameInfo_Details_Unlisted.BackColor = Color.LightGray
            lblContactNameInfo_Details_Unlisted.Height = intLabelHeight
            lblContactNameInfo_Details_Unlisted.Dock = DockStyle.Top
            lblContactNameInfo_Details_Unlisted.Parent = pnlDescription_Unlisted

            '3.2.2
            Dim lblEmailAddressInfo_Details_Unlisted As New Label
            lblEmailAddressInfo_Details_Unlisted.Name = "lblFV_EmailAddress_Details" + fv.ID
            lblEmailAddressInfo_Details_Unlisted.TextAlign = ContentAlignment.MiddleLeft
            lblEmailAddressInfo_Details_Unlisted.Text = fv.QuoteEmailAddress
            lblEmailAddressInfo_Details_Unlisted.BackColor = Color.LightBlue
            lblEmailAddressInfo_Details_Unlisted.Height = intLabelHeight
            lblEmailAddressInfo_Details_Unlisted.Dock = DockStyle.Top
            lblEmailAddressInfo_Details_Unlisted.Parent = pnlDescription_Unlisted
            pnlDetails_Unlisted_Main.Visible = False

        Next index

    End Sub

    Private Sub AssignFavoriteVendorInfo()
        'PURPOSE: Make selection of favorites and pan to location
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        If FavoritePCBManufacturerIDs.Length <> 0 Then
            Dim asVendorIDs() As String = Me.FavoritePCBManufacturerIDs.Split("|"c)
            Dim strVendorID As String = ""

            For index As Integer = 0 To asVendorIDs.GetUpperBound(0)
                strVendorID = asVendorIDs(index).Trim

                Select Case index
                    Case 0
                        FV0 = Me.GetFavoriteVendorFromCollections(strVendorID)
                        If FV0.CompanyLogo IsNot Nothing Then
                            pboxMyFavoritePCBManufacturer_0.Image = FV0.CompanyLogo
                        Else
                            pboxMyFavoritePCBManufacturer_0.Image = New Bitmap(Me.GetType(), "NotSet.png")
                        End If

                    Case 1
                        FV1 = Me.GetFavoriteVendorFromCollections(strVendorID)
                        If FV1.CompanyLogo IsNot Nothing Then
                            pboxMyFavoritePCBManufacturer_1.Image = FV1.CompanyLogo
                        Else
                            pboxMyFavoritePCBManufacturer_1.Image = New Bitmap(Me.GetType(), "NotSet.png")
                        End If

                    Case 2
                        FV2 = Me.GetFavoriteVendorFromCollections(strVendorID)
                        If FV2.CompanyLogo IsNot Nothing Then
                            pboxMyFavoritePCBManufacturer_2.Image = FV2.CompanyLogo
                        Else
                            pboxMyFavoritePCBManufacturer_2.Image = New Bitmap(Me.GetType(), "NotSet.png")
                        End If
                End Select
            Next index
        End If

        Me.AdjustPictureBoxSizesAndDisplayLabels()

    End Sub

    Private Sub btnHeader_Elite_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Turn on or off the favorite vendor detail panels.
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA


        Dim myButton As Button = DirectCast(sender, Button)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myButton.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myButton.Name.Substring(intIndex + 1).Trim

        '-------------------
        Select Case myButton.Text

            Case "+"
                myButton.Text = "-"
                Me.ShowPanel("Elite", strFVID, True)
            Case "-"
                myButton.Text = "+"
                Me.ShowPanel("Elite", strFVID, False)
        End Select

    End Sub

    Private Sub btnHeader_Classic_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Turn on or off the favorite vendor detail panels (classics).
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA


        Dim myButton As Button = DirectCast(sender, Button)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myButton.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myButton.Name.Substring(intIndex + 1).Trim

        '-------------------
        Select Case myButton.Text

            Case "+"
                myButton.Text = "-"

                Me.ShowPanel("Classic", strFVID, True)
            Case "-"
                myButton.Text = "+"
                Me.ShowPanel("Classic", strFVID, False)
        End Select

    End Sub

    Private Sub btnHeader_Unlisted_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Turn on or off the favorite vendor detail panels (Unlistd).
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myButton As Button = DirectCast(sender, Button)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myButton.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myButton.Name.Substring(intIndex + 1).Trim

        '-------------------
        Select Case myButton.Text

            Case "+"
                myButton.Text = "-"

                Me.ShowPanel("Unlisted", strFVID, True)
            Case "-"
                myButton.Text = "+"
                Me.ShowPanel("Unlisted", strFVID, False)
        End Select

        'Set the button status
        Me.SetButtonEnableStatus()

    End Sub

    Private Sub pboxPBOX_Header_Elite_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Handle the selection of a FTP VENDOR from the treeView list window
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myPBOX As PictureBox = DirectCast(sender, PictureBox)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myPBOX.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myPBOX.Name.Substring(intIndex + 1).Trim

        Me.SelectFavoriteVendorFromList("Elite", strFVID)

    End Sub

    Private Sub pboxPBOX_Header_Classic_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Handle the selection of a FTP VENDOR from the treeView list window
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myPBOX As PictureBox = DirectCast(sender, PictureBox)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myPBOX.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myPBOX.Name.Substring(intIndex + 1).Trim

        Me.SelectFavoriteVendorFromList("Classic", strFVID)

    End Sub

    Private Sub pboxPBOX_Header_Unlisted_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Handle the selection of a FTP VENDOR from the treeView list window
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myPBOX As PictureBox = DirectCast(sender, PictureBox)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myPBOX.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myPBOX.Name.Substring(intIndex + 1).Trim

        Me.SelectFavoriteVendorFromList("Unlisted", strFVID)

    End Sub

    Private Sub lblHeader_Elite_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Handle the selection of a FTP VENDOR from the treeView list window
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myLabel As Label = DirectCast(sender, Label)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myLabel.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myLabel.Name.Substring(intIndex + 1).Trim

        Me.SelectFavoriteVendorFromList("Elite", strFVID)

    End Sub

    Private Sub lblHeader_Classic_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Handle the selection of a FTP VENDOR from the treeView list window
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myLabel As Label = DirectCast(sender, Label)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myLabel.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myLabel.Name.Substring(intIndex + 1).Trim

        Me.SelectFavoriteVendorFromList("Classic", strFVID)


    End Sub

    Private Sub lblHeader_Unlisted_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        'PURPOSE: Handle the selection of a FTP VENDOR from the treeView list window
        'INPUT  : this, events
        'RETURN : NA
        'NOTE   : NA

        Dim myLabel As Label = DirectCast(sender, Label)
        Dim strFVID As String = ""

        'GET THE FV ID and SAVE IT.
        Dim intIndex As Int32 = myLabel.Name.LastIndexOf("_"c)
        If intIndex <> -1 Then strFVID = myLabel.Name.Substring(intIndex + 1).Trim

        Me.SelectFavoriteVendorFromList("Unlisted", strFVID)

        'Set the button status
        Me.SetButtonEnableStatus()
    End Sub

#End Region ' PUBLIC METHODS 

#Region "PRIVATE METHODS"
    '+--------------------------------------------------------------------------+
    '|   PRIVATE METHODS:                                                       |
    '+--------------------------------------------------------------------------+

    Private Function GetFavoritePanel(ByVal strEliteOrClassicOrUnlisted As String, ByVal strFVID_WeWant As String) As Panel
        'PURPOSE: Find the panel in the favorite vendor tree.
        Dim result As Panel = Nothing
        Dim intIndex As Int32 = -1
        Dim strType As String = ""
        Dim strFVID_FromList As String = ""
        Dim ctlList As Control = Nothing

        Select Case strEliteOrClassicOrUnlisted
            Case "Elite"
                '-------------------------------------
                ' 1. TEST IF PANEL IS IN ELITE TREE
                For Each ctlList In pnlElitePartners.Controls
                    If ctlList.GetType.Name = "Panel" Then
                        result = DirectCast(ctlList, Panel)

                        intIndex = result.Name.LastIndexOf("_"c)
                        strFVID_FromList = result.Name.Substring(intIndex + 1).Trim


                        'See if this panel is the one we want.
                        If strFVID_FromList = strFVID_WeWant Then
                            strType = result.Name.Substring(0, intIndex).Trim

                            If strType = "pnlFV_Elite" Then
                                Exit For
                            End If

                        End If ' END IF FTPVENDOR_ID_FromList = strFTPVENDOR_ID_WeWant THEN
                    End If
                Next ctlList

            Case "Classic"
                '----------------------------------------
                ' 2. TEST IF PANEL IS IN CLASSICS 
                For Each ctlList In pnlClassicPartners.Controls
                    If ctlList.GetType.Name = "Panel" Then
                        result = DirectCast(ctlList, Panel)

                        intIndex = result.Name.LastIndexOf("_"c)
                        strFVID_FromList = result.Name.Substring(intIndex + 1).Trim


                        'See if this panel is the one we want.
                        If strFVID_FromList = strFVID_WeWant Then
                            strType = result.Name.Substring(0, intIndex).Trim

                            If strType = "pnlFV_Classic" Then
                                Exit For
                            End If

                        End If ' END IF FTPVENDOR_ID_FromList = strFVID_WeWant THEN
                    End If
                Next ctlList

            Case "Unlisted"
                '-------------------------------------
                ' 3. TEST IF PANEL IS IN UNLISTED TREE
                For Each ctl As Control In pnlUnlistedPartners.Controls
                    If ctl.GetType.Name = "Panel" Then
                        result = DirectCast(ctl, Panel)

                        intIndex = result.Name.LastIndexOf("_"c)
                        strFVID_FromList = result.Name.Substring(intIndex + 1).Trim


                        'See if this panel is the one we want.
                        If strFVID_FromList = strFVID_WeWant Then
                            strType = result.Name.Substring(0, intIndex).Trim

                            If strType = "pnlFV_Unlisted" Then
                                Exit For
                            End If

                        End If ' END IF FTPVENDOR_ID_FromList = strFTPVENDOR_ID_WeWant THEN
                    End If
                Next ctl
        End Select

        Return result

    End Function

    Private Sub ShowPanel(ByVal EliteOrClassicOrUnlisted As String, ByVal strFVID_WeWant As String, ByVal ShowOrHide As Boolean)
        'PURPOSE: Turn on or off the favorite vendor's detail information panel
        'INPUT  : type (      "Elite" or "Classic" or "Unlisted"  ), 
        '       : and that vendors ID
        '       : Show or Hide panel
        'RETURN : NA
        'NOTE   : NA

        Dim result As Panel = Nothing
        Dim intIndex As Int32 = -1
        Dim strType As String = ""
        Dim strFVID_FromList As String = ""
        Dim ctlList As Control = Nothing


        Select Case EliteOrClassicOrUnlisted
            Case "Elite"
                '-------------------------------------
                ' 1. SHOW/HIDE PANEL IS IN ELITE TREE
                result = Me.GetFavoritePanel("Elite", strFVID_WeWant)


                If result IsNot Nothing Then
                    'INNER LOOP TO FIND DETAIL PANEL
                    For Each ctlList In result.Controls
                        If ctlList.GetType.Name = "Panel" Then
                            'DID WE FOUND A PANEL
                            Dim pnl As Panel = DirectCast(ctlList, Panel)
                            intIndex = pnl.Name.LastIndexOf("_"c)
                            If intIndex <> -1 Then
                                strType = pnl.Name.Substring(0, intIndex).Trim

                                'PANEL DETAIL? TO SHOW OR HIDE
                                If strType = "pnlDetails_Elite_Main" Then
                                    strFVID_FromList = pnl.Name.Substring(intIndex + 1).Trim


                                    'IS THIS THE ONE?
                                    'IF SO, turn on/off the visibility of the details info.
                                    If strFVID_FromList = strFVID_WeWant Then
                                        Select Case ShowOrHide
                                            Case True
                                                pnl.Show()
                                                result.Height += intPanelDetailsHeight
                                            Case False
                                                pnl.Hide()
                                                result.Height -= intPanelDetailsHeight
                                        End Select
                                        Exit For
                                    End If

                                End If  ' END IF strType = "pnlDetails" THEN

                            End If ' END IF intIndex <> -1
                        End If
                    Next ctlList
                End If  ' END IF UltimateParent IS NOT NOTHING 

            Case "Classic"
                '---------------------------------------------
                ' 2. SHOW/HIDE PANEL IS IN CLASSIC TREE
                result = Me.GetFavoritePanel("Classic", strFVID_WeWant)

                If result IsNot Nothing Then
                    'INNER LOOP TO FIND DETAIL PANEL
                    For Each ctlList In result.Controls
                        If ctlList.GetType.Name = "Panel" Then
                            'DID WE FOUND A PANEL
                            Dim pnl As Panel = DirectCast(ctlList, Panel)
                            intIndex = pnl.Name.LastIndexOf("_"c)
                            If intIndex <> -1 Then
                                strType = pnl.Name.Substring(0, intIndex).Trim

                                'PANEL DETAIL? TO SHOW OR HIDE
                                If strType = "pnlDetails_Classic_Main" Then
                                    strFVID_FromList = pnl.Name.Substring(intIndex + 1).Trim


                                    'IS THIS THE ONE?
                                    'IF SO, turn on/off the visibility of the details info.
                                    If strFVID_FromList = strFVID_WeWant Then
                                        Select Case ShowOrHide
                                            Case True
                                                pnl.Show()
                                                result.Height += intPanelDetailsHeight
                                            Case False
                                                pnl.Hide()
                                                result.Height -= intPanelDetailsHeight
                                        End Select
                                        Exit For
                                    End If

                                End If  ' END IF strType = "pnlDetails" THEN

                            End If ' END IF intIndex <> -1
                        End If
                    Next ctlList
                End If  ' END IF UltimateParent IS NOT NOTHING 

            Case "Unlisted"
                '-------------------------------------
                ' 3. SHOW/HIDE PANEL IS IN UNLISTED TREE
                result = Me.GetFavoritePanel("Unlisted", strFVID_WeWant)


                If result IsNot Nothing Then
                    'INNER LOOP TO FIND DETAIL PANEL
                    For Each ctlList In result.Controls
                        If ctlList.GetType.Name = "Panel" Then
                            'DID WE FOUND A PANEL
                            Dim pnl As Panel = DirectCast(ctlList, Panel)
                            intIndex = pnl.Name.LastIndexOf("_"c)
                            If intIndex <> -1 Then
                                strType = pnl.Name.Substring(0, intIndex).Trim

                                'PANEL DETAIL? TO SHOW OR HIDE
                                If strType = "pnlDetails_Unlisted_Main" Then
                                    strFVID_FromList = pnl.Name.Substring(intIndex + 1).Trim


                                    'IS THIS THE ONE?
                                    'IF SO, turn on/off the visibility of the details info.
                                    If strFVID_FromList = strFVID_WeWant Then
                                        Select Case ShowOrHide
                                            Case True
                                                pnl.Show()
                                                result.Height += intPanelDetailsHeight
                                            Case False
                                                pnl.Hide()
                                                result.Height -= intPanelDetailsHeight
                                        End Select
                                        Exit For
                                    End If

                                End If  ' END IF strType = "pnlDetails" THEN

                            End If ' END IF intIndex <> -1
                        End If
                    Next ctlList
                End If  ' END IF UltimateParent IS NOT NOTHING 

        End Select

    End Sub

    Private Sub SelectFavoriteVendorFromList(ByVal strEliteOrClassicOrUnlisted As String, ByVal strFVID_WeWant As String)
        'PURPOSE: Highlight the selected favorite vendor in the lists
        'INPUT  : Elite, FVID
        'RETURN : NA
        'NOTE   : NA

        pnlMain.SuspendLayout()

        Dim ctlTemp As Control = Nothing
        Dim ctlPnlC As Panel = Nothing

        Dim ctlPnlC1 As Control = Nothing
        Dim ctlPnlC2 As Control = Nothing

        Dim ctlPnlC1Sub As Panel = Nothing
        Dim ctlPnlC2Sub As Panel = Nothing

        Dim ctlDisplayMain As Label = Nothing

        Dim intIndex As Int32 = -1              ' Controls searching the control name for the FVID, and variable
        Dim strFV_Type As String = ""           ' Holds the FV Type ("pnlFV", "pnlDetails" "pnlHeader")
        Dim strFVID_FromList As String = ""     ' Holds the FVID from a panels ID after the "_"c
        Dim myFavoriteVendor As FavoriteVendor  ' Holds a actual instance of a FavoriteVendor (used to get the company title for the textbox)

        '=================================================================================================================
        '    DO ELITE ONLY
        '=================================================================================================================

        If cstrctFavoriteVendors_Elite.Count <> 0 Then
            'LOOP TO ALL CONTROLS IN THE MAIN PANEL AS IS 
            For Each ctlTemp In pnlElitePartners.Controls
                If ctlTemp.GetType.Name = "Panel" Then
                    ' CTLPNLC is a loop that loops thru the individual panels of the main panel w/controls
                    ctlPnlC = DirectCast(ctlTemp, Panel)
                    If ctlPnlC IsNot Nothing Then
                        'Before we delve into the panels inside of the main panel CTLPNLC, 
                        'set the FVID we're cruising thru.
                        intIndex = ctlPnlC.Name.LastIndexOf("_"c)
                        If intIndex <> -1 Then strFVID_FromList = ctlPnlC.Name.Substring(intIndex + 1).Trim

                        'CTLPNLSub holds each individual panel inside of the main panel CTLPNLC
                        For Each ctlPnlC1 In ctlPnlC.Controls
                            If ctlPnlC1.GetType.Name = "Panel" Then
                                ctlPnlC1Sub = DirectCast(ctlPnlC1, Panel)

                                Select Case ctlPnlC1Sub.Name
                                    Case "pnlHeader_Elite_Main_" + strFVID_FromList

                                        'Get the panel inside of the header panel to process
                                        For Each ctlPnlC2 In ctlPnlC1Sub.Controls
                                            If ctlPnlC2.GetType.Name = "Panel" Then
                                                ctlPnlC2Sub = DirectCast(ctlPnlC2, Panel)

                                                Select Case ctlPnlC2Sub.Name
                                                    Case "pnlHeader_Elite_Right_" + strFVID_FromList
                                                        'Find the FV info label
                                                        For Each ctl As Control In ctlPnlC2Sub.Controls
                                                            If ctl.GetType.Name = "Label" Then
                                                                ctlDisplayMain = DirectCast(ctl, Label)

                                                                If strFVID_FromList = strFVID_WeWant Then
                                                                    Select Case strEliteOrClassicOrUnlisted
                                                                        Case "Elite"
                                                                            ctlDisplayMain.BackColor = SystemColors.Highlight
                                                                            ctlDisplayMain.ForeColor = SystemColors.HighlightText
                                                                    End Select
                                                                Else
                                                                    ctlDisplayMain.BackColor = SystemColors.Control
                                                                    ctlDisplayMain.ForeColor = SystemColors.ControlText
                                                                End If

                                                            End If
                                                        Next ctl

                                                    Case Else
                                                        If strFVID_FromList = strFVID_WeWant Then
                                                            Select Case strEliteOrClassicOrUnlisted
                                                                Case "Elite"
                                                                    ctlPnlC2Sub.BackColor = SystemColors.Highlight
                                                            End Select

                                                        Else
                                                            ctlPnlC2Sub.BackColor = SystemColors.Control
                                                        End If
                                                End Select
                                            End If
                                        Next ctlPnlC2

                                End Select
                                'Loops through the sub-main panel to select the sub-panels to process
                            End If
                        Next ctlPnlC1
                    End If
                End If
            Next ctlTemp
        End If

        '=================================================================================================================
        '    DO CLASSICS
        '=================================================================================================================
        If cstrctFavoriteVendors_Classic.Count <> 0 Then
            'LOOP TO ALL CONTROLS IN THE MAIN PANEL AS IS 
            For Each ctlTemp In pnlClassicPartners.Controls
                If ctlTemp.GetType.Name = "Panel" Then
                    ' CTLPNLC is a loop that loops thru the individual panels of the main panel w/controls
                    ctlPnlC = DirectCast(ctlTemp, Panel)
                    If ctlPnlC IsNot Nothing Then
                        'Before we delve into the panels inside of the main panel CTLPNLC, 
                        'set the FVID we're cruising thru.
                        intIndex = ctlPnlC.Name.LastIndexOf("_"c)
                        If intIndex <> -1 Then strFVID_FromList = ctlPnlC.Name.Substring(intIndex + 1).Trim

                        'CTLPNLSub holds each individual panel inside of the main panel CTLPNLC
                        For Each ctlPnlC1 In ctlPnlC.Controls
                            If ctlPnlC1.GetType.Name = "Panel" Then
                                ctlPnlC1Sub = DirectCast(ctlPnlC1, Panel)

                                Select Case ctlPnlC1Sub.Name
                                    Case "pnlHeader_Classic_Main_" + strFVID_FromList

                                        'Get the panel inside of the header panel to process
                                        For Each ctlPnlC2 In ctlPnlC1Sub.Controls
                                            If ctlPnlC2.GetType.Name = "Panel" Then
                                                ctlPnlC2Sub = DirectCast(ctlPnlC2, Panel)

                                                Select Case ctlPnlC2Sub.Name
                                                    Case "pnlHeader_Classic_Right_" + strFVID_FromList
                                                        'Find the FV info label
                                                        For Each ctl As Control In ctlPnlC2Sub.Controls
                                                            If ctl.GetType.Name = "Label" Then
                                                                ctlDisplayMain = DirectCast(ctl, Label)

                                                                If strFVID_FromList = strFVID_WeWant Then
                                                                    Select Case strEliteOrClassicOrUnlisted
                                                                        Case "Classic"
                                                                            ctlDisplayMain.BackColor = SystemColors.Highlight
                                                                            ctlDisplayMain.ForeColor = SystemColors.HighlightText
                                                                    End Select
                                                                Else
                                                                    ctlDisplayMain.BackColor = SystemColors.Control
                                                                    ctlDisplayMain.ForeColor = SystemColors.ControlText
                                                                End If

                                                            End If
                                                        Next ctl

                                                    Case Else
                                                        If strFVID_FromList = strFVID_WeWant Then
                                                            Select Case strEliteOrClassicOrUnlisted
                                                                Case "Classic"
                                                                    ctlPnlC2Sub.BackColor = SystemColors.Highlight
                                                            End Select

                                                        Else
                                                            ctlPnlC2Sub.BackColor = SystemColors.Control
                                                        End If
                                                End Select
                                            End If
                                        Next ctlPnlC2

                                End Select
                                'Loops through the sub-main panel to select the sub-panels to process
                            End If
                        Next ctlPnlC1
                    End If
                End If
            Next ctlTemp
        End If

        '=================================================================================================================
        '    DO UNLISTED 
        '=================================================================================================================
        If cstrctFavoriteVendors_Unlisted.Count <> 0 Then
            'LOOP TO ALL CONTROLS IN THE MAIN PANEL AS IS 
            For Each ctlTemp In pnlUnlistedPartners.Controls
                If ctlTemp.GetType.Name = "Panel" Then
                    ' CTLPNLC is a loop that loops thru the individual panels of the main panel w/controls
                    ctlPnlC = DirectCast(ctlTemp, Panel)
                    If ctlPnlC IsNot Nothing Then
                        'Before we delve into the panels inside of the main panel CTLPNLC, 
                        'set the FVID we're cruising thru.
                        intIndex = ctlPnlC.Name.LastIndexOf("_"c)
                        If intIndex <> -1 Then strFVID_FromList = ctlPnlC.Name.Substring(intIndex + 1).Trim

                        'CTLPNLSub holds each individual panel inside of the main panel CTLPNLC
                        For Each ctlPnlC1 In ctlPnlC.Controls
                            If ctlPnlC1.GetType.Name = "Panel" Then
                                ctlPnlC1Sub = DirectCast(ctlPnlC1, Panel)

                                Select Case ctlPnlC1Sub.Name
                                    Case "pnlHeader_Unlisted_Main_" + strFVID_FromList

                                        'Get the panel inside of the header panel to process
                                        For Each ctlPnlC2 In ctlPnlC1Sub.Controls
                                            If ctlPnlC2.GetType.Name = "Panel" Then
                                                ctlPnlC2Sub = DirectCast(ctlPnlC2, Panel)

                                                Select Case ctlPnlC2Sub.Name
                                                    Case "pnlHeader_Unlisted_Right_" + strFVID_FromList
                                                        'Find the FV info label
                                                        For Each ctl As Control In ctlPnlC2Sub.Controls
                                                            If ctl.GetType.Name = "Label" Then
                                                                ctlDisplayMain = DirectCast(ctl, Label)

                                                                If strFVID_FromList = strFVID_WeWant Then
                                                                    Select Case strEliteOrClassicOrUnlisted
                                                                        Case "Unlisted"
                                                                            ctlDisplayMain.BackColor = SystemColors.Highlight
                                                                            ctlDisplayMain.ForeColor = SystemColors.HighlightText
                                                                    End Select
                                                                Else
                                                                    ctlDisplayMain.BackColor = SystemColors.Control
                                                                    ctlDisplayMain.ForeColor = SystemColors.ControlText
                                                                End If

                                                            End If
                                                        Next ctl

                                                    Case Else
                                                        If strFVID_FromList = strFVID_WeWant Then
                                                            Select Case strEliteOrClassicOrUnlisted
                                                                Case "Unlisted"
                                                                    ctlPnlC2Sub.BackColor = SystemColors.Highlight
                                                            End Select

                                                        Else
                                                            ctlPnlC2Sub.BackColor = SystemColors.Control
                                                        End If
                                                End Select
                                            End If
                                        Next ctlPnlC2

                                End Select
                                'Loops through the sub-main panel to select the sub-panels to process
                            End If
                        Next ctlPnlC1
                    End If
                End If
            Next ctlTemp
        End If

        pnlMain.ResumeLayout()
        pnlMain.Refresh()

        Me.strSelectedFV_ID_FromList = strFVID_WeWant

        'Insert the vendor name in the textbox.
        myFavoriteVendor = Me.GetFavoriteVendorFromCollections(strFVID_WeWant)
        txtReplaceFavoriteWithThis.Text = myFavoriteVendor.CompanyName

        Me.SetButtonEnableStatus()


    End Sub

    Private Function GetFavoriteVendorIDFromFavoritePCBManufacturerIDs(ByVal intFavoriteIDIndex As Int32) As String
        'PURPOSE: Make selection of favorites and pan to location
        'INPUT  : intFavoriteIDIndex
        'RETURN : FV ID
        'NOTE   : NA

        Dim strVendorID As String = ""
        Dim asVendorIDs() As String = Me.FavoritePCBManufacturerIDs.Split("|"c)

        If intFavoriteIDIndex > asVendorIDs.GetUpperBound(0) Then
            strVendorID = ""
        Else
            'Retrieve the vendor ID and send to be sought in the collection.
            strVendorID = asVendorIDs(intFavoriteIDIndex).Trim
        End If

        Return strVendorID

    End Function

    Private Function GetFavoriteVendorFromCollections(ByVal strFVID_WeWant As String) As FavoriteVendor
        'PURPOSE: Return the favorite vendor based on ID
        'INPUT  : FV ID
        'RETURN : Favorite vendor
        'NOTE   : NA


        Dim vdrMyFavoriteVendor As FavoriteVendor = GetNewFavoriteVendor()

        'Search thru the ELITE Collection
        For Each vdr As FavoriteVendor In cstrctFavoriteVendors_Elite
            If vdr.ID = strFVID_WeWant Then
                vdrMyFavoriteVendor.ID = vdr.ID
                vdrMyFavoriteVendor = vdr
                Exit For
            End If
        Next vdr

        'If the PLACEHOLDER is Not yet updated with the proper favorite vendor information, 
        'then search thru the CLASSIC Collection
        If vdrMyFavoriteVendor.ID = "000" Then
            For Each vdr As FavoriteVendor In cstrctFavoriteVendors_Classic
                If vdr.ID = strFVID_WeWant Then
                    vdrMyFavoriteVendor.ID = vdr.ID
                    vdrMyFavoriteVendor = vdr
                    Exit For
                End If
            Next vdr
        End If

        'If the PLACEHOLDER is Not yet updated with the proper favorite vendor information, 
        'then search thru the UNLISTED Collection added by the user
        If vdrMyFavoriteVendor.ID = "000" Then
            For Each vdr As FavoriteVendor In cstrctFavoriteVendors_Unlisted
                If vdr.ID = strFVID_WeWant Then
                    vdrMyFavoriteVendor.ID = vdr.ID
                    vdrMyFavoriteVendor = vdr
                    Exit For
                End If
            Next vdr
        End If

        Return vdrMyFavoriteVendor
    End Function

    Private Function GetNewFavoriteVendor() As FavoriteVendor
        'PURPOSE: Make a new temporary favorite vendor record
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : This used in processing for "+" button push to 

        Dim vdrMyFavoriteVendor As FavoriteVendor

        With vdrMyFavoriteVendor
            .CompanyDescription = "Not Set"
            .CompanyLogo = New Bitmap(Me.GetType(), "NotSet.png")
            .CompanyName = "Not Set"
            .ContactName = "Not Set"
            .ID = "000"
            .IsClassic = False
            .IsElite = False
            .IsUnlisted = False
            .QuoteEmailAddress = "TDB@TBD.com"
        End With

        Return vdrMyFavoriteVendor

    End Function

    Private Sub SetButtonEnableStatus()
        'PURPOSE: Set the button status
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : 
        Select Case strSelectedFV_ID
            Case ""
                btnReplaceFavoriteFromList.Enabled = False
                btnAddNewFavorite.Enabled = True
                btnRemoveFavorite.Enabled = False
                btnDeleteSelectedUnlistedMFG.Enabled = False

            Case "000"
                'Add unlisted manufacturers 
                If strSelectedFV_ID_FromList.Length > 0 Then
                    btnReplaceFavoriteFromList.Enabled = True
                Else
                    btnReplaceFavoriteFromList.Enabled = False
                End If
                btnAddNewFavorite.Enabled = True
                btnRemoveFavorite.Enabled = False

            Case Else
                'Add unlisted manufacturers
                If strSelectedFV_ID_FromList.Length > 0 Then
                    btnReplaceFavoriteFromList.Enabled = True
                Else
                    btnReplaceFavoriteFromList.Enabled = False
                End If
                btnAddNewFavorite.Enabled = True
                btnRemoveFavorite.Enabled = True

        End Select

        'Now check if the selected FV_ID is an unlisted FV_ID 
        'and if it is set the DELETE UNLISTED MFG button to ENABLED.
        If strSelectedFV_ID_FromList <> "" Then
            Dim vdrUnlistedMFG As FavoriteVendor = GetFavoriteVendorFromCollections(strSelectedFV_ID_FromList)

            If vdrUnlistedMFG.IsUnlisted = True Then
                'Ensable the DELETE UNLISTE MFG button
                btnDeleteSelectedUnlistedMFG.Enabled = True
            Else
                btnDeleteSelectedUnlistedMFG.Enabled = False
            End If
        End If

    End Sub

    Private Sub SetFVID(ByVal intIndex As Int32, ByVal strID As String)
        'PURPOSE: Set the FVID for the selected FV based on the given index
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        Dim asFID() As String = FavoritePCBManufacturerIDs.Split("|"c)

        Select Case intIndex
            Case 0
                FavoritePCBManufacturerIDs = strID + " | " + asFID(1).Trim + " | " + asFID(2).Trim
            Case 1
                FavoritePCBManufacturerIDs = asFID(0).Trim + " | " + strID + " | " + asFID(2).Trim
            Case 2
                FavoritePCBManufacturerIDs = asFID(0).Trim + " | " + asFID(1).Trim + " | " + strID
            Case Else
                MessageBox.Show("Additional cases need to be handled in SelectMyFavoritePCBManufacturers; SetFVID",
                                "Alert to programmer!",
                                MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select

    End Sub

    Private Sub AdjustPictureBoxSizesAndDisplayLabels()
        'PURPOSE: Adjust the height of the picturebox based on status, and 
        'if unlisted then display the company name in the label on the picturebox
        'VERIFY the SIZE of the picturebox
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        '---------------------------------------------
        If FV0.IsUnlisted = True Then
            pboxMyFavoritePCBManufacturer_0.Height = 48
            lblPBOX0.Text = FV0.CompanyName
            lblPBOX0.BringToFront()
            lblPBOX0.Show()
        Else
            pboxMyFavoritePCBManufacturer_0.Height = 70
            lblPBOX0.SendToBack()
            lblPBOX0.Hide()
        End If

        '---------------------------------------------
        If FV1.IsUnlisted = True Then
            pboxMyFavoritePCBManufacturer_1.Height = 48
            lblPBOX1.Text = FV1.CompanyName
            lblPBOX1.BringToFront()
            lblPBOX1.Show()
        Else
            pboxMyFavoritePCBManufacturer_1.Height = 70
            lblPBOX1.SendToBack()
            lblPBOX1.Hide()
        End If

        '---------------------------------------------
        If FV2.IsUnlisted = True Then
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

    Private Function GetConnection(ByVal strDatabaseName As String) As SqlConnection
        'PURPOSE: Return a SQL connection
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : Semi-private method

        Dim cnnSQL As SqlConnection = Nothing

        Try
            Select Case strDatabaseName
                Case "ViewMate2"
                    'Create a new SQL connection
                    Dim cnStr As New SqlConnectionStringBuilder
                    cnStr.DataSource = "sql2.dbhost.example"
                    cnStr.UserID = "<SQL_ADMIN_USER>"
                    cnStr.Password = "<SQL_ADMIN_PASSWORD>"
                    cnStr.InitialCatalog = strDatabaseName
                    cnStr.IntegratedSecurity = False

                    'Open a new SQL connection
                    cnnSQL = New SqlConnection(cnStr.ConnectionString)

                Case "Marketing", "MyPCBQuote"
                    'Create a new SQL connection
                    Dim cnStr As New SqlConnectionStringBuilder
                    cnStr.DataSource = "sql.dbhost.example"
                    cnStr.UserID = "<SQL_MARKETING_USER>"
                    cnStr.Password = "<SQL_MARKETING_PASSWORD>"
                    cnStr.InitialCatalog = strDatabaseName
                    cnStr.IntegratedSecurity = False

                    'Open a new SQL connection
                    cnnSQL = New SqlConnection(cnStr.ConnectionString)

                Case Else
                    MessageBox.Show("Additional cases need to be handled in Form1; GetConnectionString",
                                    "Alert to programmer!",
                                    MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return cnnSQL
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

        Return cnnSQL

    End Function

#End Region 'PRIVATE METHODS

#Region "NESTED CLASSES"

    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs
        'PURPOSE: Carries the property name and value to set
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        Private m_PropertyToSet As String
        Private m_PropertyValue As String

        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub

        Public ReadOnly Property PropertyToSet() As String
            Get
                Return Me.m_PropertyToSet
            End Get
        End Property

        Public ReadOnly Property PropertyValue() As String
            Get
                Return Me.m_PropertyValue
            End Get
        End Property

    End Class

#End Region

#Region "STRUCTURES"

    Private Structure FavoriteVendor
        'PURPOSE: Holds the information of one favorite vendor
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : This only be sterialized in the FV.bin file

        Friend ID As String             'ID  ( 0)
        Friend CompanyName As String    'Name( 2)
        Friend CompanyDescription As String 'Description
        Friend CompanyLogo As Image         'Logo
        Friend IsElite As Boolean
        Friend IsClassic As Boolean
        Friend IsUnlisted As Boolean
        Friend ContactName As String        'Contact Name  (10)
        Friend QuoteEmailAddress As String  'Quote Email Address

    End Structure

#End Region

#Region "EVENTS, PROPERTIES AND DELEGATES"

    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim args As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, args)
    End Sub

#End Region 'EVENTS

#Region "EVENT RAISED HANDLERS"

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_GetMyUnlistedPCBManufacturer(ByVal sender As Object, ByVal e As GetMyUnlistedPCBManufacturer.SetEZPCBQuoteProperty_EventArgs)
        'PURPOSE: Sets the PROPERTIES
        'INPUT  : NA
        'RETURN : NA
        'NOTE   : NA

        Dim strProperty As String = e.PropertyToSet
        Dim strValue As String = e.PropertyValue

        Select Case strProperty
            Case "NewUnlistedManufacturerInfo"
                'PURPOSE: This is to add a new unlisted manufacturer
                'INPUT  : existing unlisted manufacturers
                'RETURN : NA
                'NOTE   : NA

                Dim asFields_CustomerInfo() As String = strValue.Split("|"c)

                Dim vdrNewFavoriteVendor As FavoriteVendor = Me.GetNewFavoriteVendor()

                If asFields_CustomerInfo.GetUpperBound(0) = 2 Then   ' This only indexes 3 times.
                    vdrNewFavoriteVendor.CompanyName = asFields_CustomerInfo(0).Trim
                    vdrNewFavoriteVendor.ContactName = asFields_CustomerInfo(1).Trim
                    vdrNewFavoriteVendor.QuoteEmailAddress = asFields_CustomerInfo(2).Trim
                    vdrNewFavoriteVendor.CompanyLogo = New Bitmap(Me.GetType(), "Unlisted.png")
                    Dim intNewUnlistedID As Int32 = Me.cstrctFavoriteVendors_Unlisted.Count + 1
                    Do While Me.GetFavoriteVendorFromCollections(intNewUnlistedID.ToString).ID <> "000"
                        intNewUnlistedID += 1
                    Loop
                    vdrNewFavoriteVendor.ID = intNewUnlistedID.ToString
                    vdrNewFavoriteVendor.IsUnlisted = True

                    'Add the manufacturer to the unlisted list
                    If Not Me.UnlistedVendorNameExists(vdrNewFavoriteVendor.CompanyName) Then
                        'Add this to the unlisted list
                        Me.cstrctFavoriteVendors_Unlisted.Add(vdrNewFavoriteVendor)

                        'Update the collection on the form
                        AddUnlistedVendorPanels()

                    Else
                        MessageBox.Show(vdrNewFavoriteVendor.CompanyName + " is already a member of your ""Unlisted"" Manufacturers." + ControlChars.NewLine + ControlChars.NewLine +
                                        "Please add " + vdrNewFavoriteVendor.CompanyName + " to your favorites by clicking on the ""Replace Favorite From List"" button.",
                                        "Unlisted Vendor Already Exists",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Asterisk)

                    End If

                End If

                Return

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; " &
                                "SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;",
                                "Alert to programmer!",
                                MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select

    End Sub

    Private Function UnlistedVendorNameExists(ByVal strCompanyName As String) As Boolean
        'PURPOSE: Test if an unlisted manufacturer with this name is already in the list
        For Each vdr As FavoriteVendor In cstrctFavoriteVendors_Unlisted
            If vdr.CompanyName = strCompanyName Then Return True
        Next vdr
        Return False
    End Function

#End Region 'EVENT RAISE HANDLER

End Class
