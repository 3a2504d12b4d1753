' Loads, shows, checks and saves the user's contact details for the quote request form, and sets
' the form's default delivery dates and reply options. On Load, the state and country lists are
' read from XML resources into the combo boxes before the saved contact file is read, because a
' saved state or country is selected only if it already appears in those lists. Contact details
' for a U.S. layout and a German layout are kept as two pipe-delimited strings, which are written
' and read as two binary-serialized byte arrays in the same order. The current culture chooses
' which layout is shown and which fields must be filled in, and any missing fields are highlighted
' with a message asking the user to supply them.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text

Partial Public Class PrepareRequestForQuote
    Inherits System.Windows.Forms.Form

#Region "    Delivery Date Variables - START"
#End Region

#Region " Sub(s) - - START"
    ''' <summary>
    ''' Clears all three checkboxes, then checks each one whose exact text appears among the
    ''' pipe-separated entries of ReturnQuoteVia. Unknown entries are ignored, and a repeated entry
    ''' just sets Checked to True again with no further effect.
    ''' </summary>
    Private Sub PopulateCheckBoxes()
        'This Sub obtains the string sent to this form with the frmPhotoPlotter's ShowDialog method
        'and uses this string to check-off the appropriate checkboxes

        'First, set all to Unchecked
        chkEmail.Checked = False
        chkFax.Checked = False
        chkPleaseCallToDiscuss.Checked = False

        'Parse the list and set each appropriate checkbox to be checked
        Dim astr() As String = ReturnQuoteVia.Split(New Char() {"|"c})
        If astr.GetUpperBound(0) = -1 Then
            Exit Sub
        Else
            For cntr As Int32 = 0 To astr.GetUpperBound(0)
                ' Each entry is trimmed before matching, so "Email | Fax" checks both boxes even
                ' though the pieces carry spaces around the pipe.
                Dim strOption As String = astr(cntr).Trim
                Select Case strOption
                    Case "Email"
                        chkEmail.Checked = True
                    Case "Fax"
                        chkFax.Checked = True
                    Case "Please Call To Discuss"
                        chkPleaseCallToDiscuss.Checked = True
                    Case Else
                        Continue For
                End Select

            Next

        End If
    End Sub

    ''' <summary>
    ''' Left-pads the label number with zeros to the digit count of the total. For example, label 7
    ''' of 120 gives lengths 3 and 1, so the loop runs twice and the result is "007".
    ''' </summary>
    Private Function GetLabelString(ByVal intLabelNumber As Int32, _
                                    ByVal intTotalErrorCount As Int32) As String
        'This function takes
        'an Integer that is the incremental label number
        'an Integer that is the total number of labels to be numbered
        'and returns a String that represents the label number

        'Set it initially to prevent
        'a blank string from being returned
        Dim strLabelNumber As String = intLabelNumber.ToString()

        Dim intTotalErrorCountLength As Int32 = intTotalErrorCount.ToString().Length
        Dim intLabelNumberLength As Int32 = intLabelNumber.ToString.Length
        ' When the label already has as many digits as the total, or more, the upper bound is
        ' below zero, the loop does not run and the number is returned unpadded.
        For j As Int32 = 0 To intTotalErrorCountLength - intLabelNumberLength - 1
            strLabelNumber = "0" & strLabelNumber
        Next

        Return strLabelNumber

    End Function

    ''' <summary>
    ''' Builds the country list from the Countries resource. For each child of the CountryData
    ''' element, the text of every direct child named Country_Displayed is added in document order,
    ''' and duplicates are kept. Deeper nodes and nodes with other names are skipped.
    ''' </summary>
    Private Function GetCountries() As Collection(Of String)
        'This function loads the Countries.xml from My.Resources
        'and gets tha list of Countries to populate our comboboxes

        Dim cstrCountries As New Collection(Of String)

        Dim strCountries As String = My.Resources.Countries

        Dim xmlCountries As New System.Xml.XmlDocument
        ' With no resolver set, loading does not fetch any external DTD or entity that the XML
        ' refers to.
        xmlCountries.XmlResolver = Nothing

        Try
            xmlCountries.LoadXml(strCountries)

        Catch exXml As System.Xml.XmlException
            ' A malformed resource is reported to the user in a message box instead of being
            ' thrown from this function.
            MessageBox.Show(exXml.Message)

        End Try

        ' The indexer returns the first top-level element named CountryData, and its children are
        ' the entries walked below.
        Dim xmlNodeListCountries As System.Xml.XmlElement = xmlCountries("CountryData")
        Dim xmlNodeStates As System.Xml.XmlNode = Nothing
        Dim xmlNodeState As System.Xml.XmlNode = Nothing

        For Each xmlNodeStates In xmlNodeListCountries
            For Each xmlNodeState In xmlNodeStates
                Dim strNodeName As String = xmlNodeState.Name
                Select Case strNodeName
                    Case "Country_Displayed"
                        Dim strName As String = xmlNodeState.InnerText
                        cstrCountries.Add(strName)

                    Case Else
                        'do nothing

                End Select

            Next

        Next

        Return cstrCountries

    End Function

    ''' <summary>
    ''' Fills both country combo boxes from one list, so the U.S. and German layouts offer the same
    ''' choices in the same order. An empty list adds nothing and shows an error instead.
    ''' </summary>
    Private Sub PopulateCountries(ByVal cstrCountries As Collection(Of String))
        'This Sub receives a Collection of String that is a list of Countries
        'and populates our comboboxes

        If cboCountry_USA.Items.Count <> 0 Then
            ' Clearing first keeps a repeat call from listing each country twice in the U.S. box.
            cboCountry_USA.Items.Clear()
        End If

        If cstrCountries.Count <> 0 Then
            For Each strCountry As String In cstrCountries
                cboCountry_USA.Items.Add(strCountry)
                cboCountry_Germany.Items.Add(strCountry)

            Next

        Else
            MessageBox.Show("No Countries found in ""Countries.xml""", "Countries Not Found", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    ''' <summary>
    ''' Walks the resource the same way as GetCountries, but over the StateData element and children
    ''' named State. The result feeds only the U.S. layout.
    ''' </summary>
    Private Function GetStates() As Collection(Of String)
        'This function loads the States.xml from My.Resources
        'and gets tha list of States to populate our comboboxes

        Dim cstrStates As New Collection(Of String)

        Dim strStates As String = My.Resources.States

        Dim xmlStates As New System.Xml.XmlDocument
        xmlStates.XmlResolver = Nothing

        Try
            xmlStates.LoadXml(strStates)

        Catch exXml As System.Xml.XmlException
            MessageBox.Show(exXml.Message)

        End Try

        Dim xmlNodeListStates As System.Xml.XmlElement = xmlStates("StateData")
        Dim xmlNodeStates As System.Xml.XmlNode = Nothing
        Dim xmlNodeState As System.Xml.XmlNode = Nothing

        For Each xmlNodeStates In xmlNodeListStates
            For Each xmlNodeState In xmlNodeStates
                Dim strNodeName As String = xmlNodeState.Name
                Select Case strNodeName
                    Case "State"
                        Dim strName As String = xmlNodeState.InnerText
                        cstrStates.Add(strName)

                    Case Else
                        'do nothing

                End Select

            Next

        Next

        Return cstrStates

    End Function

    ''' <summary>
    ''' Replaces the U.S. state choices with the given list. An empty list leaves the box empty and
    ''' shows an error.
    ''' </summary>
    Private Sub PopulateStates(ByVal cstrStates As Collection(Of String))
        'This Sub receives a Collection of String that is a list of States
        'and populates our comboboxes

        If cboState_USA.Items.Count <> 0 Then
            cboState_USA.Items.Clear()
        End If

        If cstrStates.Count <> 0 Then
            For Each strState As String In cstrStates
                cboState_USA.Items.Add(strState)

            Next

        Else
            MessageBox.Show("No States found in ""States.xml""", "States Not Found", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    ''' <summary>
    ''' The order of steps matters here. The culture and panels are set first. The lists are filled
    ''' before the saved file is read, so its state and country can be selected. The missing-field
    ''' check runs last, so it sees the loaded values.
    ''' </summary>
    Private Sub PrepareRequestForQuote_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        AddEventHandlers()

        ' ciCU is kept so that GetContactControlsWithMissingInfo chooses the same layout as the
        ' panel switch below.
        ciCU = Globalization.CultureInfo.CurrentCulture
        'Make comparison date based on US format
        Dim strDateTime As String = "#8/1/2009#"
        Dim use As New Globalization.CultureInfo("en-US")
        ' Parsing with the en-US culture fixes the month and day order, whatever the user's
        ' regional settings are.
        dtPromotionDate = Date.Parse(strDateTime, use)

#Region "    Setup Contact Info Panels - START"
        'based upon ciCU, set visibility of contact info panel and
        'populate contact form appropriately

        Select Case ciCU.Name
            Case "en-US"
                pnlMyContactInfo_Germany.Hide()
                pnlMyContactInfo_USA.Show()
            ' Any culture name other than exactly en-US, including other English cultures, gets
            ' the German layout.
            Case Else
                pnlMyContactInfo_USA.Hide()
                pnlMyContactInfo_Germany.Show()
        End Select
#End Region

#Region "    States and Countries - START"

        'populate States using collection built from xml file in My.Resources
        Dim cstrStates As New Collection(Of String)
        ' GetStates returns a new collection, which replaces the empty one created on the line
        ' above.
        cstrStates = GetStates()
        PopulateStates(cstrStates)

        'populate Countries using collection built from xml file in My.Resources
        Dim cstrCountries As New Collection(Of String)
        cstrCountries = GetCountries()
        PopulateCountries(cstrCountries)

#End Region

#Region "    Populate Contact Info Controls Based on Contact Info File - START"
        ' With no saved file the fields stay empty, so the check below flags every required field.
        If IO.File.Exists(strMyContactInfoFileName) Then

            ReadMyContactInfoFromFile()

        End If
#End Region

#Region "    Check Controls for Missing Contact Info - START"
        'Check Contact info controls for any missing info

        Dim cctlC As New Collection(Of Control)
        cctlC = GetContactControlsWithMissingInfo()

        ' The button text mirrors pnlTop: "Edit Info" when the panel is hidden and "Hide Info"
        ' when it is shown. The ampersand makes the following letter the keyboard shortcut.
        If cctlC.Count = 0 Then
            btnEditHideInfo.Text = "&Edit Info"
            pnlTop.Hide()
        Else
            ' The highlighting and its message box run during Load, before the form is first
            ' displayed.
            AskUserToSupplyMissingInfo(cctlC)
            btnEditHideInfo.Text = "&Hide Info"
            pnlTop.Show()

        End If
#End Region

#Region    "    Quotes, Delivery, Return Via, Other Info - START"
        'Quote
        'expected delivery date
        Dim intNumberOfBusinessDaysFromToday As Int32 = 0
        ' The value must match one of these texts exactly; anything else, including Nothing,
        ' leaves the offset at 0. The week options are 5, 10, 15 and 20 business days, which land
        ' on the same weekday as today.
        Select Case m_RFQDefaultDelivery_0
            Case "Today"
                intNumberOfBusinessDaysFromToday = 0
            Case "Next Business Day"
                intNumberOfBusinessDaysFromToday = 1
            Case "2 Business Days from Today"
                intNumberOfBusinessDaysFromToday = 2
            Case "3 Business Days from Today"
                intNumberOfBusinessDaysFromToday = 3
            Case "4 Business Days from Today"
                intNumberOfBusinessDaysFromToday = 4
            Case "5 Business Days from Today"
                intNumberOfBusinessDaysFromToday = 5
            Case "1 Week from Today"
                intNumberOfBusinessDaysFromToday = 5
            Case "2 Weeks from Today"
                intNumberOfBusinessDaysFromToday = 10
            Case "3 Weeks from Today"
                intNumberOfBusinessDaysFromToday = 15
            Case "4 Weeks from Today"
                intNumberOfBusinessDaysFromToday = 20
            Case Else
                'do nothing
        End Select
        ' GetDate counts from today's date, so the picker shows a date relative to when the form
        ' loads.
        Dim dtDeliveryDate_0 As Date = GetDate(intNumberOfBusinessDaysFromToday)
        dtp_0.Value = dtDeliveryDate_0

        'Revised Quote
        'expected delivery date
        intNumberOfBusinessDaysFromToday = 0
        ' The revised-quote date uses the same table. The offset was reset to 0 just above, so a
        ' value that matches nothing here does not reuse the first quote's offset.
        Select Case m_RFQDefaultDelivery_1
            Case "Today"
                intNumberOfBusinessDaysFromToday = 0
            Case "Next Business Day"
                intNumberOfBusinessDaysFromToday = 1
            Case "2 Business Days from Today"
                intNumberOfBusinessDaysFromToday = 2
            Case "3 Business Days from Today"
                intNumberOfBusinessDaysFromToday = 3
            Case "4 Business Days from Today"
                intNumberOfBusinessDaysFromToday = 4
            Case "5 Business Days from Today"
                intNumberOfBusinessDaysFromToday = 5
            Case "1 Week from Today"
                intNumberOfBusinessDaysFromToday = 5
            Case "2 Weeks from Today"
                intNumberOfBusinessDaysFromToday = 10
            Case "3 Weeks from Today"
                intNumberOfBusinessDaysFromToday = 15
            Case "4 Weeks from Today"
                intNumberOfBusinessDaysFromToday = 20
            Case Else
                'do nothing
        End Select

        Dim dtDeliveryDate_1 As Date = GetDate(intNumberOfBusinessDaysFromToday)
        dtp_1.Value = dtDeliveryDate_1

        'Return Quote Vias
        PopulateCheckBoxes()

        'Other Info
        chkPreviewFirst.Visible = False

#End Region
        tsslMain.Text = "Please enter a Job Name and Revision Letter ..."

    End Sub

    ''' <summary>
    ''' Reads the two byte arrays written by SaveMyContactInfoToFile, U.S. first and then German,
    ''' and decodes them with the shared encoding. It then splits each string on the pipe and fills
    ''' the matching controls. Load calls this only when the file exists.
    ''' </summary>
    Private Sub ReadMyContactInfoFromFile()

        Dim strMyInfoUSA As String = ""
        Dim strMyInfoGermany As String = ""

        Dim bytes() As Byte = Nothing

        Dim bf As New BinaryFormatter()
        ' On reading, type resolution goes through ContactInfoBinder. Any type it is asked to bind
        ' raises an exception, which the Catch below turns into a message.
        bf.Binder = New ContactInfoBinder()

        Dim fs As IO.FileStream = Nothing

        ' FileMode.Open needs the file to exist already. It does not create one.
        fs = New IO.FileStream(strMyContactInfoFileName, IO.FileMode.Open)

        Try

#Region "           Retrieve Contact Info from File - START"
            ' Deserialize is called twice on one stream, and each call reads the next object. The
            ' order must therefore match the order of the Serialize calls in
            ' SaveMyContactInfoToFile.
            bytes = CType(bf.Deserialize(fs), Byte())
            strMyInfoUSA = encoding.GetString(bytes)

            bytes = CType(bf.Deserialize(fs), Byte())
            strMyInfoGermany = encoding.GetString(bytes)

#End Region

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Leaving here skips all parsing and form filling, so the controls keep what they held
            ' before. Finally still closes the stream.
            Exit Sub

        Finally
            If Not fs Is Nothing Then
                fs.Close()
            End If
        End Try

#Region "   Parse U.S. and German Contact info from file - START"

        Dim smci_USA As New MyContactInfo_USA

        ' The saved string puts " | " between fields, so each piece carries spaces that Trim
        ' removes; spaces the user typed at either end of a field are lost too. The U.S. record
        ' has 13 fields, at indices 0 to 12, in the order they are written on save.
        Dim astrMyContactInfo_USA As String() = strMyInfoUSA.Split(New Char() {"|"c})
        smci_USA.FirstName = astrMyContactInfo_USA(0).Trim
        smci_USA.LastName = astrMyContactInfo_USA(1).Trim
        smci_USA.Address1 = astrMyContactInfo_USA(2).Trim
        smci_USA.Address2 = astrMyContactInfo_USA(3).Trim
        smci_USA.City = astrMyContactInfo_USA(4).Trim
        smci_USA.State = astrMyContactInfo_USA(5).Trim
        smci_USA.ZipPostalCode = astrMyContactInfo_USA(6).Trim
        smci_USA.CompanyName = astrMyContactInfo_USA(7).Trim
        smci_USA.Country = astrMyContactInfo_USA(8).Trim
        smci_USA.TelephoneAreaCode = astrMyContactInfo_USA(9).Trim
        smci_USA.TelephoneNumber = astrMyContactInfo_USA(10).Trim
        smci_USA.FaxAreaCode = astrMyContactInfo_USA(11).Trim
        smci_USA.FaxNumber = astrMyContactInfo_USA(12).Trim

        Dim smci_Germany As New MyContactInfo_Germany

        ' The German record has 11 fields, at indices 0 to 10, again in the save order.
        Dim astrMyContactInfo_Germany As String() = strMyInfoGermany.Split(New Char() {"|"c})
        smci_Germany.FirstName = astrMyContactInfo_Germany(0).Trim
        smci_Germany.LastName = astrMyContactInfo_Germany(1).Trim
        smci_Germany.StreetAddress = astrMyContactInfo_Germany(2).Trim
        smci_Germany.ZipPostalCode = astrMyContactInfo_Germany(3).Trim
        smci_Germany.City = astrMyContactInfo_Germany(4).Trim
        smci_Germany.CompanyName = astrMyContactInfo_Germany(5).Trim
        smci_Germany.Country = astrMyContactInfo_Germany(6).Trim
        smci_Germany.TelephoneAreaCode = astrMyContactInfo_Germany(7).Trim
        smci_Germany.TelephoneNumber = astrMyContactInfo_Germany(8).Trim
        smci_Germany.FaxAreaCode = astrMyContactInfo_Germany(9).Trim
        smci_Germany.FaxNumber = astrMyContactInfo_Germany(10).Trim

#End Region

#Region "   Populate contact form - START"

        txtFirstName_USA.Text = smci_USA.FirstName
        txtLastName_USA.Text = smci_USA.LastName
        txtAddress1_USA.Text = smci_USA.Address1
        txtAddress2_USA.Text = smci_USA.Address2
        txtCity_USA.Text = smci_USA.City
        ' A saved state or country is selected only if the combo box already holds that exact
        ' item. Otherwise the selection stays empty, and the missing-info check flags it.
        If cboState_USA.Items.Contains(smci_USA.State) Then
            cboState_USA.SelectedItem = smci_USA.State
        End If
        txtZipPostalCode_USA.Text = smci_USA.ZipPostalCode
        txtCompanyName_USA.Text = smci_USA.CompanyName
        If cboCountry_USA.Items.Contains(smci_USA.Country) Then
            cboCountry_USA.SelectedItem = smci_USA.Country
        End If
        txtTelephoneAreaCode_USA.Text = smci_USA.TelephoneAreaCode
        txtTelephoneNumber_USA.Text = smci_USA.TelephoneNumber
        txtFaxAreaCode_USA.Text = smci_USA.FaxAreaCode
        txtFaxNumber_USA.Text = smci_USA.FaxNumber

        txtFirstName_Germany.Text = smci_Germany.FirstName
        txtLastName_Germany.Text = smci_Germany.LastName
        txtStreetAddress_Germany.Text = smci_Germany.StreetAddress
        txtZipPostalCode_Germany.Text = smci_Germany.ZipPostalCode
        txtCity_Germany.Text = smci_Germany.City
        txtCompanyName_Germany.Text = smci_Germany.CompanyName
        If cboCountry_Germany.Items.Contains(smci_Germany.Country) Then
            cboCountry_Germany.SelectedItem = smci_Germany.Country
        End If
        txtTelephoneAreaCode_Germany.Text = smci_Germany.TelephoneAreaCode
        txtTelephoneNumber_Germany.Text = smci_Germany.TelephoneNumber
        txtFaxAreaCode_Germany.Text = smci_Germany.FaxAreaCode
        txtFaxNumber_Germany.Text = smci_Germany.FaxNumber

#End Region

    End Sub

    ''' <summary>
    ''' Copies both layouts from the controls, joins each into a pipe-delimited string, then encodes
    ''' and writes the two byte arrays to the contact file. Both layouts are saved whichever one is
    ''' on screen.
    ''' </summary>
    Private Sub SaveMyContactInfoToFile()

        Dim strMyInfo As String = ""

#Region "       Get info from form, assign to variable  - START"
        'Populate U.S. MyContactInfo object with data from form
        Dim smci_USA As New MyContactInfo_USA
        smci_USA.FirstName = txtFirstName_USA.Text
        smci_USA.LastName = txtLastName_USA.Text
        smci_USA.Address1 = txtAddress1_USA.Text
        smci_USA.Address2 = txtAddress2_USA.Text
        smci_USA.City = txtCity_USA.Text
        ' Only a selected item is stored. With nothing selected, the field keeps the value the new
        ' object started with.
        If cboState_USA.SelectedItem IsNot Nothing Then
            smci_USA.State = cboState_USA.SelectedItem.ToString()
        End If
        smci_USA.ZipPostalCode = txtZipPostalCode_USA.Text
        smci_USA.CompanyName = txtCompanyName_USA.Text
        If cboCountry_USA.SelectedItem IsNot Nothing Then
            smci_USA.Country = cboCountry_USA.SelectedItem.ToString
        End If
        smci_USA.TelephoneAreaCode = txtTelephoneAreaCode_USA.Text
        smci_USA.TelephoneNumber = txtTelephoneNumber_USA.Text
        smci_USA.FaxAreaCode = txtFaxAreaCode_USA.Text
        smci_USA.FaxNumber = txtFaxNumber_USA.Text
        '----------------------------------------------------
        'Populate German MyContactInfo object with data from form
        Dim smci_Germany As New MyContactInfo_Germany
        smci_Germany.FirstName = txtFirstName_Germany.Text
        smci_Germany.LastName = txtLastName_Germany.Text
        smci_Germany.StreetAddress = txtStreetAddress_Germany.Text
        smci_Germany.ZipPostalCode = txtZipPostalCode_Germany.Text
        smci_Germany.City = txtCity_Germany.Text
        smci_Germany.CompanyName = txtCompanyName_Germany.Text
        If cboCountry_Germany.SelectedItem IsNot Nothing Then
            smci_Germany.Country = cboCountry_Germany.SelectedItem.ToString
        End If
        smci_Germany.TelephoneAreaCode = txtTelephoneAreaCode_Germany.Text
        smci_Germany.TelephoneNumber = txtTelephoneNumber_Germany.Text
        smci_Germany.FaxAreaCode = txtFaxAreaCode_Germany.Text
        smci_Germany.FaxNumber = txtFaxNumber_Germany.Text
#End Region

#Region "   Serialize MyContactInfo object to file and close file  - START"
        'Saves a pipe-delimited string
        Dim strMyInfoUSA As String = ""
        ' The field order here defines the file layout. ReadMyContactInfoFromFile reads by
        ' position, so any field added, removed or moved must be changed in both places.
        strMyInfoUSA &= smci_USA.FirstName & " | "
        strMyInfoUSA &= smci_USA.LastName & " | "
        strMyInfoUSA &= smci_USA.Address1 & " | "
        strMyInfoUSA &= smci_USA.Address2 & " | "
        strMyInfoUSA &= smci_USA.City & " | "
        strMyInfoUSA &= smci_USA.State & " | "
        strMyInfoUSA &= smci_USA.ZipPostalCode & " | "
        strMyInfoUSA &= smci_USA.CompanyName & " | "
        strMyInfoUSA &= smci_USA.Country & " | "
        strMyInfoUSA &= smci_USA.TelephoneAreaCode & " | "
        strMyInfoUSA &= smci_USA.TelephoneNumber & " | "
        strMyInfoUSA &= smci_USA.FaxAreaCode & " | "
        strMyInfoUSA &= smci_USA.FaxNumber

        ' Same scheme for the German layout, with 11 fields joined by " | ".
        Dim strMyInfoGermany As String = ""
        strMyInfoGermany &= smci_Germany.FirstName & " | "
        strMyInfoGermany &= smci_Germany.LastName & " | "
        strMyInfoGermany &= smci_Germany.StreetAddress & " | "
        strMyInfoGermany &= smci_Germany.ZipPostalCode & " | "
        strMyInfoGermany &= smci_Germany.City & " | "
        strMyInfoGermany &= smci_Germany.CompanyName & " | "
        strMyInfoGermany &= smci_Germany.Country & " | "
        strMyInfoGermany &= smci_Germany.TelephoneAreaCode & " | "
        strMyInfoGermany &= smci_Germany.TelephoneNumber & " | "
        strMyInfoGermany &= smci_Germany.FaxAreaCode & " | "
        strMyInfoGermany &= smci_Germany.FaxNumber

        ' File.Create makes a new file or empties an existing one before the two arrays are
        ' written.
        Dim fs As IO.FileStream = IO.File.Create(strMyContactInfoFileName)

        Try

#Region "   Binary serialization of string of My Contact Info.   - START"
            Dim bf As New BinaryFormatter()

            'Retrieve bytes from encoding,
            'then serialize bytes to file
            Dim bytesMyContactInfo_USA As Byte() = encoding.GetBytes(strMyInfoUSA)
            ' The U.S. array is written before the German one, matching the order in which they
            ' are read back.
            bf.Serialize(fs, bytesMyContactInfo_USA)

            Dim bytesMyContactInfo_Germany As Byte() = encoding.GetBytes(strMyInfoGermany)
            bf.Serialize(fs, bytesMyContactInfo_Germany)

#End Region

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            If Not fs Is Nothing Then
                fs.Close()
            End If
        End Try

#End Region

    End Sub

    ''' <summary>
    ''' Returns the required controls that are empty, in the order they are checked. An empty
    ''' collection means the contact details are complete. A text box counts as missing only when
    ''' its text has length 0, so a field holding only spaces passes. A combo box counts as missing
    ''' when nothing is selected.
    ''' </summary>
    Private Function GetContactControlsWithMissingInfo() As Collection(Of Control)
        Dim cctlC As New Collection(Of Control)

        'based upon ciCU, check whether all necessary fields have an input
        Select Case ciCU.Name
            ' Address2, the company name and the fax fields are optional and are never checked.
            Case "en-US"
                'check U.S. contact fields
                If txtFirstName_USA.Text.Length = 0 Then
                    cctlC.Add(txtFirstName_USA)
                End If
                If txtLastName_USA.Text.Length = 0 Then
                    cctlC.Add(txtLastName_USA)
                End If
                If txtAddress1_USA.Text.Length = 0 Then
                    cctlC.Add(txtAddress1_USA)
                End If
                If txtCity_USA.Text.Length = 0 Then
                    cctlC.Add(txtCity_USA)
                End If
                If cboState_USA.SelectedItem Is Nothing Then
                    cctlC.Add(cboState_USA)
                End If
                If txtZipPostalCode_USA.Text.Length = 0 Then
                    cctlC.Add(txtZipPostalCode_USA)
                End If
                If cboCountry_USA.SelectedItem Is Nothing Then
                    cctlC.Add(cboCountry_USA)
                End If
                If txtTelephoneAreaCode_USA.Text.Length = 0 Then
                    cctlC.Add(txtTelephoneAreaCode_USA)
                End If
                If txtTelephoneNumber_USA.Text.Length = 0 Then
                    cctlC.Add(txtTelephoneNumber_USA)
                End If

            ' Every culture other than en-US checks the German fields, matching the panel shown on
            ' Load.
            Case Else
                'check German contact fields
                If txtFirstName_Germany.Text.Length = 0 Then
                    cctlC.Add(txtFirstName_Germany)
                End If
                If txtLastName_Germany.Text.Length = 0 Then
                    cctlC.Add(txtLastName_Germany)
                End If
                If txtStreetAddress_Germany.Text.Length = 0 Then
                    cctlC.Add(txtStreetAddress_Germany)
                End If
                If txtZipPostalCode_Germany.Text.Length = 0 Then
                    cctlC.Add(txtZipPostalCode_Germany)
                End If
                If txtCity_Germany.Text.Length = 0 Then
                    cctlC.Add(txtCity_Germany)
                End If
                If cboCountry_Germany.SelectedItem Is Nothing Then
                    cctlC.Add(cboCountry_Germany)
                End If
                If txtTelephoneAreaCode_Germany.Text.Length = 0 Then
                    cctlC.Add(txtTelephoneAreaCode_Germany)
                End If
                If txtTelephoneNumber_Germany.Text.Length = 0 Then
                    cctlC.Add(txtTelephoneNumber_Germany)
                End If

        End Select

        Return cctlC

    End Function

    ''' <summary>
    ''' Marks each missing control for the user. Text boxes get a light pink background. For the
    ''' three known combo boxes, their labels are coloured instead. A single message then explains
    ''' what to do.
    ''' </summary>
    Private Sub AskUserToSupplyMissingInfo(ByVal cctlC As Collection(Of Control))
        'If any controls indicated that required info is missing,
        '    1) set label and control color to flag color,
        '    2) show message indicating which fields necessary for generating quotes must be filled in


#Region "   Change Control and Label Colors of Missing Contact Info, AskUserToSupplyMissingInfo - START"

        Dim cboC As ComboBox = Nothing 'comboBoxControl
        For Each ctlC As Control In cctlC
            ' The test compares the exact runtime type name. A control of a class derived from
            ' ComboBox would fall to the Else branch and have its own background coloured.
            If ctlC.GetType().Name = "ComboBox" Then

                cboC = CType(ctlC, ComboBox)

                Select Case cboC.Name
                    Case "cboState_USA"
                        lblState_USA.BackColor = Color.LightPink
                    Case "cboCountry_USA"
                        lblCountry_USA.BackColor = Color.LightPink
                    Case "cboCountry_Germany"
                        lblCountry_Germany.BackColor = Color.LightPink
                    Case Else
                        'do nothing
                End Select
            Else

                ctlC.BackColor = Color.LightPink

            End If

        Next

#End Region

        MessageBox.Show("In order to retrieve quotations," & ControlChars.CrLf & _
                        "you must supply certain contact information." & ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        "Click on ""OK"" to close this message." & ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        "Then, please supply the missing info shown" & ControlChars.CrLf & _
                        "by the highlighted controls" & ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        "When finished, you can click on the" & ControlChars.CrLf & _
                        """Hide Info"" button to hide your contact info.", _
            "Missing Contact Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Steps forward from today one calendar day at a time, counting only Monday to Friday, until
    ''' the requested number of weekdays has been counted. A result that falls on a weekend is then
    ''' moved to Monday.
    ''' </summary>
    Private Function GetDate(ByVal intNumberOfBusinessDaysFromToday As Int32) As Date
        'This function receives the number of business days from today (0 = today, 1 = the next business day, 2 = the one after ...)
        'and returns the expected delivery date

        Dim dtToday As Date = Today
        ' The date moves one day at a time and only weekdays are counted, so weekend days are
        ' skipped. Thursday + 2 is Monday, and Friday + 3 is Wednesday.
        Dim dtDeliveryDate As Date = dtToday
        Dim intDaysCounted As Int32 = 0
        Do While intDaysCounted < intNumberOfBusinessDaysFromToday
            dtDeliveryDate = dtDeliveryDate.AddDays(1)
            If dtDeliveryDate.DayOfWeek <> DayOfWeek.Saturday AndAlso dtDeliveryDate.DayOfWeek <> DayOfWeek.Sunday Then
                intDaysCounted += 1
            End If
        Loop

        ' The result can fall on a weekend only when 0 days are requested on a Saturday or Sunday,
        ' because the loop stops only after counting a weekday. Saturday with 0 gives Monday, the
        ' same as Saturday with 1.
        Select Case dtDeliveryDate.DayOfWeek
            Case DayOfWeek.Saturday
                dtDeliveryDate = dtDeliveryDate.AddDays(2)
            Case DayOfWeek.Sunday
                dtDeliveryDate = dtDeliveryDate.AddDays(1)
            Case Else
                'do nothing
        End Select

        Return dtDeliveryDate

    End Function
#End Region

    'Allows only the byte arrays stored in the contact info file to be deserialized
    Private Class ContactInfoBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' Every type name the formatter passes in is rejected with a SerializationException. The
        ''' Catch in ReadMyContactInfoFromFile shows that exception and abandons the read.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Throw New SerializationException("Unexpected type in contact info file: " & typeName)
        End Function
    End Class

End Class
