' Builds the plain-text email that asks a favorite vendor for a PCB quote, and passes property
' changes from the windows this form works with up to its own listeners. GetEmailBody reads job
' details from MyQuoteRequestInfo and reads the user's contact fields from one of two control
' sets, chosen by the current culture name. Those controls must already be filled in, and their
' combo boxes must have a selection, before it runs. Each child-form event handler checks the
' property name, sometimes stores the value, then raises this form's SetEZPCBQuoteProperty_Event
' so the value moves one level further up. Closing the form saves the contact info.
Imports Microsoft.Win32
Imports Ionic.Zip
Imports System.Xml
Imports System.IO

Partial Public Class PrepareRequestForQuote
    Inherits System.Windows.Forms.Form

#Region "Classes and Structures"
    ''' <summary>
    ''' One vendor that can be sent a quote request; of these fields, GetEmailBody reads only
    ''' ContactName, for the greeting.
    ''' </summary>
    Friend Class FavoriteVendor
        Friend ID As String
        Friend CompanyName As String
        Friend CompanyDescription As String
        Friend CompanyLogo As Image
        Friend IsElite As Boolean
        Friend IsClassic As Boolean
        Friend IsUnlisted As Boolean
        Friend ContactName As String
        Friend QuoteEmailAddress As String
    End Class




    ''' <summary>
    ''' Carries one property name and its value as strings, both fixed by the constructor; the
    ''' Cancel flag comes from CancelEventArgs.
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

#End Region
#Region "Properties"

#End Region
#Region "Functions/Subs"

    ''' <summary>
    ''' Builds the message by appending sections in a fixed order: greeting, job identity, the two
    ''' quantity/date lines, delivery address, then the optional email, fax, phone and notes
    ''' sections, and finally the fixed support footer. The result is plain text with vbCrLf line
    ''' breaks.
    ''' </summary>
    Private Function GetEmailBody(ByVal FV As FavoriteVendor) As String
        GetEmailBody = ""
        GetEmailBody = "Hello " & FV.ContactName & ", " & vbCrLf & vbCrLf
        GetEmailBody &= MyQuoteRequestInfo.EZPCBQuoteUserFirstName & " " & MyQuoteRequestInfo.EZPCBQuoteUserLastName & " would like to receive a quotation from you." & vbCrLf
        GetEmailBody &= "The details of the PCB Design are summarized in an XML file attached to this message." & vbCrLf
        GetEmailBody &= "You can open this attachment in any email browser." & vbCrLf & vbCrLf

        GetEmailBody &= "You can also view and print a copy of the quote details" & vbCrLf
        GetEmailBody &= "by pressing ""F9"" or selecting ""Tools->DFM Report Viewer" & vbCrLf
        GetEmailBody &= "from the EZPCBQuote Main Menu." & vbCrLf & vbCrLf

        GetEmailBody &= "This quote request is for the following job:" & vbCrLf & vbCrLf
        GetEmailBody &= "Job Name" & vbCrLf
        GetEmailBody &= MyQuoteRequestInfo.JobName & vbCrLf & vbCrLf
        GetEmailBody &= "Job Revision" & vbCrLf
        GetEmailBody &= MyQuoteRequestInfo.JobRevision & vbCrLf & vbCrLf
        GetEmailBody &= "EZPCBQuote Job Number" & vbCrLf
        GetEmailBody &= MyQuoteRequestInfo.JobNumber & vbCrLf & vbCrLf

        GetEmailBody &= "Please quote delivery of the following:" & vbCrLf & vbCrLf
        ' The quantity is compared as a string, so only exactly "1" gives the singular wording.
        ' For example "25" gives "25 boards to be shipped…", and "01" also takes the plural
        ' branch.
        Select Case MyQuoteRequestInfo.BoardQuantity_0
            Case "1"
                GetEmailBody &= "1 board to be shipped in time to arrive on or before " & MyQuoteRequestInfo.DeliveryDate_0 & "." & vbCrLf
            Case Else
                GetEmailBody &= MyQuoteRequestInfo.BoardQuantity_0 & " boards to be shipped in time to arrive on or before " & MyQuoteRequestInfo.DeliveryDate_0 & "." & vbCrLf
        End Select

        ' The second quantity/date pair uses the same singular/plural rule, but ends with an extra
        ' blank line that closes the delivery block.
        Select Case MyQuoteRequestInfo.BoardQuantity_1
            Case "1"
                GetEmailBody &= "1 board to be shipped in time to arrive on or before " & MyQuoteRequestInfo.DeliveryDate_1 & "." & vbCrLf & vbCrLf
            Case Else
                GetEmailBody &= MyQuoteRequestInfo.BoardQuantity_1 & " boards to be shipped in time to arrive on or before " & MyQuoteRequestInfo.DeliveryDate_1 & "." & vbCrLf & vbCrLf
        End Select

        GetEmailBody &= "Please quote delivery to the following address:" & vbCrLf & vbCrLf
        GetEmailBody &= MyQuoteRequestInfo.EZPCBQuoteUserFirstName & " " & MyQuoteRequestInfo.EZPCBQuoteUserLastName & vbCrLf
        ' Only the culture name "en-US" uses the _USA controls; every other culture, such as
        ' "de-DE" or "fr-FR", falls through to the _Germany controls.
        Select Case ciCU.Name
            Case "en-US"
                ' Company name and second address line are left out entirely when empty, so no
                ' blank line is added for them.
                If Not txtCompanyName_USA.Text = "" Then GetEmailBody &= txtCompanyName_USA.Text & vbCrLf
                GetEmailBody &= txtAddress1_USA.Text & vbCrLf
                If Not txtAddress2_USA.Text = "" Then GetEmailBody &= txtAddress2_USA.Text & vbCrLf
                ' ToString is called directly on SelectedItem, so cboState_USA and cboCountry_USA
                ' must have a selection or this line throws.
                GetEmailBody &= txtCity_USA.Text & ", " & cboState_USA.SelectedItem.ToString & " " & txtZipPostalCode_USA.Text & vbCrLf
                GetEmailBody &= cboCountry_USA.SelectedItem.ToString & vbCrLf & vbCrLf

            Case Else
                If Not txtCompanyName_Germany.Text = "" Then GetEmailBody &= txtCompanyName_Germany.Text & vbCrLf
                GetEmailBody &= txtStreetAddress_Germany.Text & vbCrLf
                ' The German layout puts the postal code before the city, with no state field.
                GetEmailBody &= txtZipPostalCode_Germany.Text & " " & txtCity_Germany.Text & vbCrLf
                GetEmailBody &= cboCountry_Germany.SelectedItem.ToString & vbCrLf & vbCrLf
        End Select
        ' The return-address section appears only when email return was chosen; its wording
        ' depends on how many addresses are in MyQuoteReturnEmailAddresses.
        If chkEmail.Checked Then
            Select Case MyQuoteReturnEmailAddresses.Count
                ' A count of exactly one uses the singular heading and the single trimmed address.
                Case 1
                    GetEmailBody &= MyQuoteRequestInfo.EZPCBQuoteUserFirstName & " has requested that you return your quotation" & vbCrLf
                    GetEmailBody &= "via email to the following address:" & vbCrLf & vbCrLf
                    GetEmailBody &= MyQuoteReturnEmailAddresses.Item(0).Trim & vbCrLf & vbCrLf
                ' Case Else also catches a count of zero; the loop then adds nothing, so only the
                ' plural heading and the blank lines appear.
                Case Else
                    GetEmailBody &= MyQuoteRequestInfo.EZPCBQuoteUserFirstName & " has requested that you return your quotation" & vbCrLf
                    GetEmailBody &= "via email to the following addresses:" & vbCrLf & vbCrLf

                    For i As Integer = 0 To MyQuoteReturnEmailAddresses.Count - 1
                        ' Each address is trimmed and placed on its own line.
                        GetEmailBody &= MyQuoteReturnEmailAddresses.Item(i).Trim & vbCrLf
                    Next
                    GetEmailBody &= vbCrLf & vbCrLf


            End Select
        End If
        ' The fax section uses the same en-US versus other-culture split to pick which area code
        ' and number boxes to read.
        If chkFax.Checked Then
            GetEmailBody &= "Please also fax your quotation to:" & vbCrLf & vbCrLf
            Select Case ciCU.Name
                Case "en-US"
                    GetEmailBody &= txtFaxAreaCode_USA.Text & " " & txtFaxNumber_USA.Text & vbCrLf & vbCrLf
                Case Else
                    GetEmailBody &= txtFaxAreaCode_Germany.Text & " " & txtFaxNumber_Germany.Text & vbCrLf & vbCrLf
            End Select

        End If
        ' The phone request names the user in full and reads the telephone boxes matching the
        ' current culture.
        If chkPleaseCallToDiscuss.Checked Then
            GetEmailBody &= MyQuoteRequestInfo.EZPCBQuoteUserFirstName & " " & MyQuoteRequestInfo.EZPCBQuoteUserLastName & " has also requested that you make contact via telephone at the following number:" & vbCrLf & vbCrLf
            Select Case ciCU.Name
                Case "en-US"
                    GetEmailBody &= txtTelephoneAreaCode_USA.Text & " " & txtTelephoneNumber_USA.Text & vbCrLf & vbCrLf
                Case Else
                    GetEmailBody &= txtTelephoneAreaCode_Germany.Text & " " & txtTelephoneNumber_Germany.Text & vbCrLf & vbCrLf
            End Select
        End If
        ' QuoteNotes must not be Nothing, because Length is read directly; an empty string skips
        ' the notes section.
        If MyQuoteRequestInfo.QuoteNotes.Length <> 0 Then
            GetEmailBody &= MyQuoteRequestInfo.EZPCBQuoteUserFirstName & " has provided some additional notes for your review." & vbCrLf
            GetEmailBody &= "This information is summarized below:" & vbCrLf & vbCrLf
            GetEmailBody &= MyQuoteRequestInfo.QuoteNotes & vbCrLf & vbCrLf

        End If
        ' The closing block is appended unconditionally, so every message ends with the support
        ' contact and sign-off.
        GetEmailBody &= "If you encounter any difficulty with this email, please feel free to contact TeldeVan:" & vbCrLf
        GetEmailBody &= "  By email (support@boardquotes.example)." & vbCrLf
        GetEmailBody &= "  By phone (555) 010-0100." & vbCrLf & vbCrLf

        GetEmailBody &= "We hope you win the order!" & vbCrLf & vbCrLf

        GetEmailBody &= "All the best," & vbCrLf & vbCrLf
        GetEmailBody &= "The Team at TeldeVan"
    End Function

    ''' <summary>
    ''' Contact info is saved on every close, whatever the close reason.
    ''' </summary>
    Private Sub PrepareRequestForQuote_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveMyContactInfoToFile()
    End Sub
#End Region
#Region "Custom Events"

    ''' <summary>
    ''' The signature shared by handlers of this form's property-change event.
    ''' </summary>
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

    ''' <summary>
    ''' Packs the name and value into event args and raises the event; if no handler is attached,
    ''' RaiseEvent does nothing.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub
    ''' <summary>
    ''' Handles changes from RequestQuoteOptions. For the four default quantity and delivery names,
    ''' it assigns through this form's property, then passes the matching m_ field up rather than
    ''' the incoming string. The parent therefore gets whatever that field holds after the
    ''' assignment.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteOptions(ByVal sender As Object, ByVal e As RequestQuoteOptions.SetEZPCBQuoteProperty_EventArgs)
        Dim PropertyToSet As String = e.PropertyToSet
        Dim PropertyValue As String = e.PropertyValue
        Select Case PropertyToSet
            Case "RFQDefaultBoardQty_0"
                Me.RFQDefaultBoardQty_0 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultBoardQty_0", m_RFQDefaultBoardQty_0)
            Case "RFQDefaultBoardQty_1"
                Me.RFQDefaultBoardQty_1 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultBoardQty_1", m_RFQDefaultBoardQty_1)
            Case "RFQDefaultDelivery_0"
                Me.RFQDefaultDelivery_0 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultDelivery_0", m_RFQDefaultDelivery_0)
            Case "RFQDefaultDelivery_1"
                Me.RFQDefaultDelivery_1 = PropertyValue
                SetEZPCBQuoteProperty("RFQDefaultDelivery_1", m_RFQDefaultDelivery_1)
            ' An unknown property name produces only an error message box; nothing is stored or
            ' forwarded.
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteOptions;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' Handles changes from QuoteProcessMessage with the same pattern: assign through the property,
    ''' then forward the m_ field.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_QuoteProcessMessage(ByVal sender As Object, ByVal e As QuoteProcessMessage.SetEZPCBQuoteProperty_EventArgs)
        Dim PropertyToSet As String = e.PropertyToSet
        Dim PropertyValue As String = e.PropertyValue
        Select Case PropertyToSet
            Case "DontShowQuoteProcessMessage"
                DontShowQuoteProcessMessage = PropertyValue
                SetEZPCBQuoteProperty("DontShowQuoteProcessMessage", m_DontShowQuoteProcessMessage)
            Case "QuoteProcessMessage_FileOptions"
                Me.QuoteProcessMessage_FileOptions = PropertyValue
                SetEZPCBQuoteProperty("QuoteProcessMessage_FileOptions", m_QuoteProcessMessage_FileOptions)
            Case Else
                MessageBox.Show("Additional cases need to be handled in PrepareRequestForQuote; SetEZPCBQuoteProperty_EventRaised_From_QuoteProcessMessage;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    ''' <summary>
    ''' For the four listed EZQJob names, the name and value are passed straight up unchanged, and
    ''' this form keeps no copy.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_EZQJob(ByVal sender As Object, ByVal e As EZQJob.SetEZPCBQuoteProperty_EventArgs)
        Dim PropertyToSet As String = e.PropertyToSet
        Dim PropertyValue As String = e.PropertyValue
        Select Case PropertyToSet
            Case "JobNumber", "JobName", "SaveMasterBinFile", "SaveTempBinFile"
                SetEZPCBQuoteProperty(PropertyToSet, PropertyValue)
            ' Unlisted names are not forwarded; the user sees only the error box.
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteOptions;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    ''' <summary>
    ''' Window location and size are kept for the next browser and relayed as strings, without parsing.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_RalneRioWebBrowser(ByVal sender As Object, ByVal e As RalneRioWebBrowser.SetEZPCBQuoteProperty_EventArgs)
        Dim PropertyToSet As String = e.PropertyToSet
        Dim PropertyValue As String = e.PropertyValue
        Select Case PropertyToSet
            Case "QuoteWebBrowser_Location"
                ' The value is stored in m_QuoteBrowser_Location but forwarded under the name
                ' "QuoteWebBrowser_Location"; receivers match on that forwarded name.
                m_QuoteBrowser_Location = PropertyValue
                SetEZPCBQuoteProperty("QuoteWebBrowser_Location", PropertyValue)

            Case "QuoteWebBrowser_Size"
                ' Size follows the same pattern: stored in m_QuoteBrowser_Size and forwarded as
                ' "QuoteWebBrowser_Size".
                m_QuoteBrowser_Size = PropertyValue
                SetEZPCBQuoteProperty("QuoteWebBrowser_Size", PropertyValue)

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteOptions;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
#End Region

#Region "Countries, Provinces, States, Fiscal Codes and Zips"
    ''' <summary>
    ''' Holds one user's contact details for the US address layout, which has two address lines and
    ''' a state; it mirrors the form's _USA controls.
    ''' </summary>
    Private Structure MyContactInfo_USA

        Friend FirstName As String
        Friend LastName As String
        Friend Address1 As String
        Friend Address2 As String
        Friend City As String
        Friend State As String
        Friend ZipPostalCode As String
        Friend CompanyName As String
        Friend Country As String
        Friend TelephoneAreaCode As String
        Friend TelephoneNumber As String
        Friend FaxAreaCode As String
        Friend FaxNumber As String
    End Structure
    ''' <summary>
    ''' Holds the layout used for every non-en-US culture: a single street line, postal code and
    ''' city, with no state; it mirrors the _Germany controls.
    ''' </summary>
    Private Structure MyContactInfo_Germany

        Friend FirstName As String
        Friend LastName As String
        Friend StreetAddress As String
        Friend City As String
        Friend ZipPostalCode As String
        Friend CompanyName As String
        Friend Country As String
        Friend TelephoneAreaCode As String
        Friend TelephoneNumber As String
        Friend FaxAreaCode As String
        Friend FaxNumber As String
    End Structure

#End Region
End Class
