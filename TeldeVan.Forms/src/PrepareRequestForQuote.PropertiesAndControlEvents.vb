' Holds the request-for-quote form's settings in backing fields and routes its buttons, text
' boxes, combo boxes, date pickers and check boxes to shared handlers that pick their action from
' the sender's Name. Sending a request runs CheckIfAllInfoSupplied, then SaveQuoteInfo, then loops
' over MyFavoriteVendors. For vendor "790" that loop also writes the current contact info into
' Temp.xml and opens the quote browser, and for every vendor it calls SendEmail, gathering all
' failures into one message box. Some setters also write into controls or derive a file path.
' Child dialogs report back through SetEZPCBQuoteProperty_Event, which is subscribed only while
' the dialog is open.
Imports System.Collections.ObjectModel
Imports System.Net.Mail
Imports System.Text
Imports TeldeVan.DFMControls
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml

Imports TeldeVan.EZPCBLayoutProperties
Imports TeldeVan.RalneRio.Server

Partial Public Class PrepareRequestForQuote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Most properties below only read and write their m_ backing field; the ones that do more have
    ''' their own comments.
    ''' </summary>
    Friend Property VMEZ_VersionNumber As String
        Get
            Return m_VMEZ_VersionNumber
        End Get
        Set(ByVal value As String)
            m_VMEZ_VersionNumber = value
        End Set
    End Property
    Friend Property TopCopperAndBoardOutlineBitmapString As String
        Get
            Return m_TopCopperAndBoardOutlineBitmapString
        End Get
        Set(ByVal value As String)
            m_TopCopperAndBoardOutlineBitmapString = value
        End Set
    End Property
    Friend Property XMZFormFileName As String
        Get
            Return m_XMZFormFileName
        End Get
        Set(ByVal value As String)
            m_XMZFormFileName = value
        End Set
    End Property
    Friend Property ExcelXMLParametersFileName As String
        Get
            Return m_ExcelXMLParametersFilename
        End Get
        Set(ByVal value As String)
            m_ExcelXMLParametersFilename = value
        End Set
    End Property
    Friend Property EZPCBQuoteFileName As String
        Get
            Return m_EZPCBQuoteFileName
        End Get
        Set(ByVal value As String)
            m_EZPCBQuoteFileName = value
        End Set
    End Property
    Friend Property ActiveDFMRuleName As String
        Get
            Return m_ActiveDFMRuleName
        End Get
        Set(ByVal value As String)
            m_ActiveDFMRuleName = value
        End Set
    End Property
    ''' <summary>
    ''' The setter also derives strMyContactInfoFileName, so the contact info file always follows
    ''' the data directory; for example "C:\Data" gives "C:\Data\MCI.bin". A value that already ends
    ''' in a backslash yields a doubled separator, because the backslash is added unconditionally.
    ''' </summary>
    Friend Property DataDirectory As String
        Get
            Return m_DataDirectory
        End Get
        Set(ByVal value As String)
            m_DataDirectory = value
            strMyContactInfoFileName = m_DataDirectory & "\MCI.bin"
        End Set
    End Property
    Friend Property QuoteDirectory As String
        Get
            Return m_QuoteDirectory
        End Get
        Set(ByVal value As String)
            m_QuoteDirectory = value
        End Set
    End Property
    Friend Property RuleSetID As String
        Get
            Return m_RuleSetID
        End Get
        Set(ByVal value As String)
            m_RuleSetID = value
        End Set
    End Property
    ''' <summary>
    ''' The setter also shows the ID in lblEZPCBQuoteUserID, so it needs the form's controls to
    ''' exist; assigning before they are created would dereference a Nothing control.
    ''' </summary>
    Friend Property EZPCBQuoteUserID As String
        Get
            Return m_EZPCBQuoteUserID
        End Get
        Set(ByVal value As String)
            m_EZPCBQuoteUserID = value
            lblEZPCBQuoteUserID.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The setter copies the value into txtBoardQty_0, but later edits in the text box do not flow
    ''' back, so the getter returns the default that was set, not what the user typed.
    ''' </summary>
    Friend Property RFQDefaultBoardQty_0 As String
        Get
            Return m_RFQDefaultBoardQty_0
        End Get
        Set(ByVal value As String)
            m_RFQDefaultBoardQty_0 = value
            txtBoardQty_0.Text = m_RFQDefaultBoardQty_0
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as RFQDefaultBoardQty_0, for the second quantity text box.
    ''' </summary>
    Friend Property RFQDefaultBoardQty_1 As String
        Get
            Return m_RFQDefaultBoardQty_1
        End Get
        Set(ByVal value As String)
            m_RFQDefaultBoardQty_1 = value
            txtBoardQty_1.Text = m_RFQDefaultBoardQty_1
        End Set
    End Property
    ''' <summary>
    ''' Unlike the quantities, the delivery defaults are only stored here; the btnOptions branch
    ''' passes them to RequestQuoteOptions.
    ''' </summary>
    Friend Property RFQDefaultDelivery_0 As String
        Get
            Return m_RFQDefaultDelivery_0
        End Get
        Set(ByVal value As String)
            m_RFQDefaultDelivery_0 = value
        End Set
    End Property
    Friend Property RFQDefaultDelivery_1 As String
        Get
            Return m_RFQDefaultDelivery_1
        End Get
        Set(ByVal value As String)
            m_RFQDefaultDelivery_1 = value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilt from the three return-method check boxes by BuildReturnQuoteViaProperty whenever one
    ''' of them changes.
    ''' </summary>
    Friend Property ReturnQuoteVia As String
        Get
            Return m_ReturnQuoteVia
        End Get
        Set(ByVal value As String)
            m_ReturnQuoteVia = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the same Collection instance that was assigned, so a caller that adds to
    ''' it changes the form's list directly.
    ''' </summary>
    Friend Property MyQuoteReturnEmailAddresses As Collection(Of String)
        Get
            Return m_MyQuoteReturnEmailAddresses
        End Get
        Set(ByVal value As Collection(Of String))
            m_MyQuoteReturnEmailAddresses = value
        End Set
    End Property
    ''' <summary>
    ''' The send loop in btnButton_Click walks this collection, making one pass and one SendEmail
    ''' call per vendor.
    ''' </summary>
    Friend Property MyFavoriteVendors As Collection(Of FavoriteVendor)
        Get
            Return m_MyFavoriteVendors
        End Get
        Set(ByVal value As Collection(Of FavoriteVendor))
            m_MyFavoriteVendors = value
        End Set
    End Property

    Friend Property DontShowQuoteProcessMessage As String
        Get
            Return m_DontShowQuoteProcessMessage
        End Get
        Set(ByVal value As String)
            m_DontShowQuoteProcessMessage = value
        End Set
    End Property
    Friend Property QuoteProcessMessage_FileOptions As String
        Get
            Return m_QuoteProcessMessage_FileOptions
        End Get
        Set(ByVal value As String)
            m_QuoteProcessMessage_FileOptions = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as two numbers separated by "|", for example "100 | 50". The text is parsed into the
    ''' browser's X and Y only when the quote browser opens.
    ''' </summary>
    Friend Property QuoteBrowser_Location As String
        Get
            Return m_QuoteBrowser_Location
        End Get
        Set(ByVal value As String)
            m_QuoteBrowser_Location = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as width and height separated by "|", for example "1024 | 768", and parsed the same
    ''' way as QuoteBrowser_Location.
    ''' </summary>
    Friend Property QuoteBrowser_Size As String
        Get
            Return m_QuoteBrowser_Size
        End Get
        Set(ByVal value As String)
            m_QuoteBrowser_Size = value
        End Set
    End Property

    ''' <summary>
    ''' Attaches the shared handlers. Each handler branches on the control's Name, so a control
    ''' renamed in the designer quietly falls out of its Select Case.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnEditHideInfo.Click, AddressOf btnButton_Click
        AddHandler btnSendQuoteRequest.Click, AddressOf btnButton_Click
        AddHandler btnOptions.Click, AddressOf btnButton_Click
        AddHandler btnCancel.Click, AddressOf btnButton_Click
        AddHandler btnStartNewJob.Click, AddressOf btnButton_Click

        Dim txtTB As TextBox = Nothing
        ' Controls are matched by exact type name "TextBox", so a subclass of TextBox reports its
        ' own type name and is not hooked here.
        For Each ctl As Control In grpMyContactInfo_USA.Controls
            If ctl.[GetType]().Name = "TextBox" Then
                txtTB = CType(ctl, TextBox)
                AddHandler txtTB.Leave, AddressOf txtTB_Leave
            End If
            ' Only one level of nested GroupBox is scanned; a text box inside a group box inside
            ' another group box gets no Leave handler.
            If ctl.[GetType]().Name = "GroupBox" Then
                If ctl.HasChildren Then
                    For Each ctlGB As Control In ctl.Controls
                        If ctlGB.[GetType]().Name = "TextBox" Then
                            txtTB = CType(ctlGB, TextBox)
                            AddHandler txtTB.Leave, AddressOf txtTB_Leave
                        End If
                    Next
                End If
            End If
        Next
        ' Same scan for the German contact layout, so both layouts share one Leave handler.
        For Each ctl As Control In grpMyContactInfo_Germany.Controls
            If ctl.[GetType]().Name = "TextBox" Then
                txtTB = CType(ctl, TextBox)
                AddHandler txtTB.Leave, AddressOf txtTB_Leave
            End If
            If ctl.[GetType]().Name = "GroupBox" Then
                If ctl.HasChildren Then
                    For Each ctlGB As Control In ctl.Controls
                        If ctlGB.[GetType]().Name = "TextBox" Then
                            txtTB = CType(ctlGB, TextBox)
                            AddHandler txtTB.Leave, AddressOf txtTB_Leave
                        End If
                    Next
                End If
            End If
        Next

        ' The job fields and fax fields are hooked by name; txtTB_Leave checks the job name and
        ' revision together to clear the status text.
        AddHandler txtMyJobName.Leave, AddressOf txtTB_Leave
        AddHandler txtMyJobRevision.Leave, AddressOf txtTB_Leave

        AddHandler txtFaxAreaCode_USA.Leave, AddressOf txtTB_Leave
        AddHandler txtFaxNumber_USA.Leave, AddressOf txtTB_Leave
        AddHandler txtFaxAreaCode_Germany.Leave, AddressOf txtTB_Leave
        AddHandler txtFaxNumber_Germany.Leave, AddressOf txtTB_Leave


        ' Selecting an item clears the warning colour on the matching label (see
        ' cboCB_SelectedIndexChanged).
        AddHandler cboState_USA.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboCountry_USA.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboCountry_Germany.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

        ' Add an event handler for each Date Time Picker control in the main form:
        AddHandler dtp_0.ValueChanged, AddressOf dtpDTP_ValueChanged
        AddHandler dtp_1.ValueChanged, AddressOf dtpDTP_ValueChanged

        ' A change to any of the three check boxes rebuilds the ReturnQuoteVia string from all
        ' three boxes.
        AddHandler chkEmail.CheckedChanged, AddressOf chkCHK_CheckedChanged
        AddHandler chkFax.CheckedChanged, AddressOf chkCHK_CheckedChanged
        AddHandler chkPleaseCallToDiscuss.CheckedChanged, AddressOf chkCHK_CheckedChanged

    End Sub

    ''' <summary>
    ''' One Click handler for five buttons, dispatched on btn.Name.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim btn As Button = CType(sender, Button)
        Select Case btn.Name
            Case "btnEditHideInfo"
                ' The button's caption is the toggle state: "&Hide Info" means the contact panel
                ' is showing. The comparison is exact, so changing the caption text breaks the
                ' toggle. The & marks the keyboard access key.
                If btnEditHideInfo.Text = "&Hide Info" Then
                    ' Contact info is saved to file only when the panel is hidden, not when each
                    ' field is left.
                    Me.SaveMyContactInfoToFile() ' Save info to MCI.bin in the Data Directory.
                    btnEditHideInfo.Text = "&Edit Info"
                    pnlTop.Hide()

                Else
                    btnEditHideInfo.Text = "&Hide Info"
                    pnlTop.Show()
                    ' The culture decides which contact layout is shown: "en-US" shows the USA
                    ' group box, and every other culture shows the Germany group box.
                    Select Case ciCU.Name ' ciCU.Name is "en-US" or "de-DE"
                        Case "en-US"
                            grpMyContactInfo_USA.BringToFront()
                        Case Else
                            grpMyContactInfo_Germany.BringToFront()
                    End Select

                End If
            Case "btnOptions"
                ' The options dialog starts from the current defaults. It sends changes back
                ' through SetEZPCBQuoteProperty_Event while it is open, not through its
                ' DialogResult.
                Dim rqo As New RequestQuoteOptions
                rqo.RFQDefaultBoardQty_0 = m_RFQDefaultBoardQty_0
                rqo.RFQDefaultBoardQty_1 = m_RFQDefaultBoardQty_1
                rqo.RFQDefaultDelivery_0 = m_RFQDefaultDelivery_0
                rqo.RFQDefaultDelivery_1 = m_RFQDefaultDelivery_1

                AddHandler rqo.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteOptions

                ' Both OK and Cancel are handled the same way here; the result does not decide
                ' what is kept.
                Dim result As DialogResult = rqo.ShowDialog()
                Select Case result
                    Case System.Windows.Forms.DialogResult.OK
                    Case System.Windows.Forms.DialogResult.Cancel
                End Select

                ' The handler is detached before Dispose, so the form no longer references the
                ' closed dialog.
                RemoveHandler rqo.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_RequestQuoteOptions
                rqo.Dispose()

            Case "btnSendQuoteRequest"
                ' Only "OK" sends the request, and "Missing Fax Info" reveals the contact panel;
                ' any other result does nothing here.
                Dim result As String = CheckIfAllInfoSupplied()
                Select Case result
                    Case "OK"
                        ' Sending goes ahead only if saving the quote info into the layout
                        ' succeeded.
                        Dim strSaveQuoteInfoResults As String = SaveQuoteInfo()
                        If strSaveQuoteInfoResults = "OK" Then 'strSaveQuoteInfoResults = "OK", meaning no error occurred in saving Quote Info to layout.
                            ' Once the request goes out, btnStartNewJob no longer warns of an unsent request.
                            blnRequestQuoteButtonClicked = True
                            ' Failures from every vendor are collected here and reported together
                            ' after the loop.
                            Dim strFailedEmailAttempts As New Collection(Of String)
                            tsslMain.Text = "Sending Request for Quote via email."
                            ' Refresh paints the status text before the send loop blocks the UI
                            ' thread.
                            Me.Refresh()

                            For Each fv As FavoriteVendor In MyFavoriteVendors ' MyFavoriteVendors was set at initialization since there is no need to change this value within our app. 
                                Dim FailedEmailAttempts As Collection(Of String)
                                Select Case fv.ID ' fv.ID is the Vendor Number.
                                    ' Only vendor "790" gets the Temp.xml and quote-browser step;
                                    ' after the Select Case, every vendor, including "790", is
                                    ' emailed.
                                    Case "790"
                                        ' Generate a VMEZ form and display it. 
                                        If Directory.Exists(m_DataDirectory) Then
                                            ' Temp.xml is rewritten on each send, replacing any
                                            ' earlier copy.
                                            Dim QuoteParametersFile As String = DataDirectory & "\Temp.xml"
                                            Dim doc As New XmlDocument()
                                            ' With no resolver, external DTDs and entities are not
                                            ' fetched while the parameters string is loaded.
                                            doc.XmlResolver = Nothing
                                            Dim Output As [String] = ""
                                            Try

                                                ' If m_XMLExcelParameters is not well-formed XML,
                                                ' LoadXml throws. The catch below shows the message,
                                                ' Temp.xml is not written, and the quote browser
                                                ' still opens.
                                                doc.LoadXml(m_XMLExcelParameters)

                                                Dim contactInfo As XmlNode = Nothing
                                                Dim root As XmlNode = doc.DocumentElement
                                                If root Is Nothing = False Then
                                                    If root.HasChildNodes Then
                                                        ' root childnodes are fourth-level nodes: Quote, Versions, ToolingCostPanel, DFMRule(s). There might be other fourth level nodes as well.
                                                        For Each root_Child0 As XmlNode In root.ChildNodes ' we want to delete node for "ContactInfo", but not "LayoutOptions"
                                                            Select Case root_Child0.Name
                                                                Case "ContactInfo"
                                                                    contactInfo = root_Child0
                                                                    Exit For
                                                                Case Else
                                                            End Select
                                                        Next
                                                        ' If ContactInfo exists, remove it:
                                                        If Not contactInfo Is Nothing Then root.RemoveChild(contactInfo)
                                                        ' Add the updated ContactInfo:
                                                        contactInfo = doc.CreateElement("ContactInfo")
                                                        ' The fresh ContactInfo is appended, so it becomes
                                                        ' the last child of the root, whatever its earlier
                                                        ' position.
                                                        root.AppendChild(contactInfo)
                                                        Dim firstName As XmlElement = doc.CreateElement("FirstName")
                                                        contactInfo.AppendChild(firstName)
                                                        Dim lastName As XmlElement = doc.CreateElement("LastName")
                                                        contactInfo.AppendChild(lastName)

                                                        ' The element set depends on culture. en-US writes
                                                        ' Address1, Address2, City and State. Every other
                                                        ' culture writes StreetAddress and City, with no
                                                        ' State element. Both then add ZipPostalCode,
                                                        ' CompanyName, Country and the telephone fields.
                                                        Select Case ciCU.Name
                                                            Case "en-US"
                                                                firstName.InnerText = txtFirstName_USA.Text
                                                                lastName.InnerText = txtLastName_USA.Text

                                                                Dim address1 As XmlElement = doc.CreateElement("Address1")
                                                                address1.InnerText = txtAddress1_USA.Text
                                                                contactInfo.AppendChild(address1)

                                                                Dim address2 As XmlElement = doc.CreateElement("Address2")
                                                                address2.InnerText = txtAddress2_USA.Text
                                                                contactInfo.AppendChild(address2)

                                                                Dim city As XmlElement = doc.CreateElement("City")
                                                                city.InnerText = txtCity_USA.Text
                                                                contactInfo.AppendChild(city)

                                                                Dim state As XmlElement = doc.CreateElement("State")
                                                                ' An empty State element is still written, so the
                                                                ' element is present even with no state selected.
                                                                If Not cboState_USA.SelectedItem Is Nothing Then state.InnerText = cboState_USA.SelectedItem.ToString Else state.InnerText = "" ' can happen when Zip Code is derived from City Name.
                                                                contactInfo.AppendChild(state)

                                                                Dim zipPostalCode As XmlElement = doc.CreateElement("ZipPostalCode")
                                                                zipPostalCode.InnerText = txtZipPostalCode_USA.Text
                                                                contactInfo.AppendChild(zipPostalCode)

                                                                Dim companyName As XmlElement = doc.CreateElement("CompanyName")
                                                                companyName.InnerText = txtCompanyName_USA.Text
                                                                contactInfo.AppendChild(companyName)

                                                                Dim Country As XmlElement = doc.CreateElement("Country")
                                                                ' As with State, Country is written empty when no
                                                                ' country is selected.
                                                                If Not cboCountry_USA.SelectedItem Is Nothing Then Country.InnerText = cboCountry_USA.SelectedItem.ToString Else Country.InnerText = ""
                                                                contactInfo.AppendChild(Country)

                                                                Dim telephoneAreaCode As XmlElement = doc.CreateElement("TelephoneAreaCode")
                                                                telephoneAreaCode.InnerText = txtTelephoneAreaCode_USA.Text
                                                                contactInfo.AppendChild(telephoneAreaCode)

                                                                Dim telephoneNumber As XmlElement = doc.CreateElement("TelephoneNumber")
                                                                telephoneNumber.InnerText = txtTelephoneNumber_USA.Text
                                                                contactInfo.AppendChild(telephoneNumber)


                                                            Case Else
                                                                firstName.InnerText = txtFirstName_Germany.Text
                                                                lastName.InnerText = txtLastName_Germany.Text


                                                                Dim streetAddress As XmlElement = doc.CreateElement("StreetAddress")
                                                                streetAddress.InnerText = txtStreetAddress_Germany.Text
                                                                contactInfo.AppendChild(streetAddress)

                                                                Dim city As XmlElement = doc.CreateElement("City")
                                                                city.InnerText = txtCity_Germany.Text
                                                                contactInfo.AppendChild(city)

                                                                Dim zipPostalCode As XmlElement = doc.CreateElement("ZipPostalCode")
                                                                zipPostalCode.InnerText = txtZipPostalCode_Germany.Text
                                                                contactInfo.AppendChild(zipPostalCode)

                                                                Dim companyName As XmlElement = doc.CreateElement("CompanyName")
                                                                companyName.InnerText = txtCompanyName_Germany.Text
                                                                contactInfo.AppendChild(companyName)


                                                                Dim Country As XmlElement = doc.CreateElement("Country")
                                                                If Not cboCountry_Germany.SelectedItem Is Nothing Then Country.InnerText = cboCountry_Germany.SelectedItem.ToString Else Country.InnerText = ""
                                                                contactInfo.AppendChild(Country)


                                                                Dim telephoneAreaCode As XmlElement = doc.CreateElement("TelephoneAreaCode")
                                                                telephoneAreaCode.InnerText = txtTelephoneAreaCode_Germany.Text
                                                                contactInfo.AppendChild(telephoneAreaCode)

                                                                Dim telephoneNumber As XmlElement = doc.CreateElement("TelephoneNumber")
                                                                telephoneNumber.InnerText = txtTelephoneNumber_Germany.Text
                                                                contactInfo.AppendChild(telephoneNumber)

                                                        End Select
                                                    End If
                                                End If
                                                '----- Write the XML Doc with the updated ContactInfo
                                                ' for Improved Transfer of Revised Info into the Excel Spreadsheet:
                                                Output = doc.InnerXml
                                                ' The updated document is written to Temp.xml as
                                                ' UTF-8.
                                                Dim writer As New XmlTextWriter(QuoteParametersFile, System.Text.Encoding.UTF8)
                                                doc.WriteTo(writer)
                                                writer.Close()

                                            Catch ex As Exception
                                                MessageBox.Show(ex.Message)
                                            End Try
                                        Else
                                            ' The missing-directory case only warns; the quote
                                            ' browser below still opens, without Temp.xml being
                                            ' refreshed.
                                            MessageBox.Show("Could not add Quote Parameters file to Data Directory", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End If
                                        ' The browser reports values back through the same event
                                        ' pattern as the options dialog and is subscribed only
                                        ' while it is shown.
                                        Dim web As New RalneRioWebBrowser
                                        AddHandler web.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_RalneRioWebBrowser
                                        ' For example, "1024 | 768" splits into two parts, upper
                                        ' bound 1, and trims to width 1024 and height 768. Any
                                        ' other number of parts keeps the browser's default size.
                                        ' A non-numeric part makes CInt throw; the message is
                                        ' shown and the size is left unchanged.
                                        Dim DimensionQuoteBrowser() As String = m_QuoteBrowser_Size.Split("|"c)
                                        If DimensionQuoteBrowser.GetUpperBound(0) = 1 Then
                                            Dim ScreenWidth As String = DimensionQuoteBrowser(0).Trim
                                            Dim ScreenHeight As String = DimensionQuoteBrowser(1).Trim
                                            Try
                                                Dim s As New Size(CInt(ScreenWidth), CInt(ScreenHeight))
                                                web.Size = s
                                            Catch ex As Exception
                                                MessageBox.Show(ex.Message)
                                            End Try
                                        End If

                                        ' Parsed the same way as the size. For example, "100 | 50"
                                        ' places the browser at X=100, Y=50.
                                        Dim PointQuoteBrowserLocation() As String = m_QuoteBrowser_Location.Split("|"c)
                                        If PointQuoteBrowserLocation.GetUpperBound(0) = 1 Then
                                            Dim X As String = PointQuoteBrowserLocation(0).Trim
                                            Dim Y As String = PointQuoteBrowserLocation(1).Trim
                                            Try
                                                Dim p As New System.Drawing.Point(CInt(X), CInt(Y))
                                                web.Location = p
                                            Catch ex As Exception
                                                MessageBox.Show(ex.Message)
                                            End Try
                                        End If
                                        ' The dialog is modal, so the vendor loop waits here until
                                        ' the browser closes, before emailing this vendor.
                                        web.ShowDialog()
                                        RemoveHandler web.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_RalneRioWebBrowser
                                        web.Dispose()

                                End Select

                                FailedEmailAttempts = New Collection(Of String)
                                ' SendEmail returns one string per failed attempt for this vendor;
                                ' its entries are appended to the overall list.
                                FailedEmailAttempts = SendEmail(fv)
                                If FailedEmailAttempts.Count <> 0 Then
                                    For Each failure As String In FailedEmailAttempts
                                        strFailedEmailAttempts.Add(failure)
                                    Next

                                End If
                            Next
                            ' Each failure is prefixed with a line break, so the text starts with
                            ' a blank line. With no failures, the results box still appears, with
                            ' empty text.
                            Dim strErrorString As String = ""
                            For Each fe As String In strFailedEmailAttempts
                                strErrorString = String.Concat(strErrorString, vbCrLf, fe)
                            Next
                            MessageBox.Show(strErrorString, "Quote Request Email Results", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Case "Missing Fax Info"
                        ' The contact panel is opened only if it is currently hidden, so the user
                        ' can enter the missing fax details. The caption is switched to keep the
                        ' toggle state consistent.
                        If btnEditHideInfo.Text = "&Edit Info" Then ' Contact info is hidden.
                            btnEditHideInfo.Text = "&Hide Info"
                            pnlTop.Visible = True
                        End If
                    Case Else

                End Select

            Case "btnStartNewJob"

                ' The confirmation appears only if no request has been sent while this form was
                ' open.
                If Not blnRequestQuoteButtonClicked Then
                    ' Yes falls through to start the new job, and No leaves the form as it is.
                    Dim result As DialogResult = MessageBox.Show("You have not yet sent the Quote Request for the current job." & vbCrLf & vbCrLf & _
                    "Are you sure you wish to start a new job?", _
                    "Quote Request not sent.", _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question)
                    Select Case result
                        Case System.Windows.Forms.DialogResult.Yes
                        Case System.Windows.Forms.DialogResult.No
                            Exit Sub
                    End Select
                End If
                ' The form is hidden, then tells the owner to start a new job, passing its own
                ' name as the value, and then closes.
                Me.Visible = False
                SetEZPCBQuoteProperty("StartNewJob", "PrepareRequestForQuote") ' "PrepareRequestForQuote" is name of this form.

                Me.Close()

            Case "btnCancel"
                ' DialogResult is set before Close, so the caller of ShowDialog sees Cancel.
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Leaving a text box with any text restores the normal background, clearing an earlier
    ''' missing-info highlight. Emptying the box does not re-highlight it.
    ''' </summary>
    Private Sub txtTB_Leave(ByVal sender As Object, ByVal ea As EventArgs)
        Dim ctl As TextBox = CType(sender, TextBox)
        If ctl.Text.Length <> 0 Then
            ctl.BackColor = SystemColors.Window
        End If
        Select Case ctl.Name
            Case "txtMyJobName", "txtMyJobRevision"

                ' The status text is cleared only when both the job name and the revision are
                ' non-empty; leaving either one while the other is blank keeps the status text.
                If txtMyJobName.Text.Length > 0 Then
                    If txtMyJobRevision.Text.Length > 0 Then
                        tsslMain.Text = ""
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The label's warning colour is cleared only when an item is selected; clearing the selection
    ''' does not restore it.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim cbo As ComboBox = CType(sender, ComboBox)
        If cbo.SelectedItem Is Nothing = False Then
            Select Case cbo.Name
                Case "cboState_USA"
                    lblState_USA.BackColor = SystemColors.Control

                Case "cboCountry_USA"
                    lblCountry_USA.BackColor = SystemColors.Control

                Case "cboCountry_Germany"
                    lblCountry_Germany.BackColor = SystemColors.Control

            End Select
        End If
    End Sub

    Private Sub dtpDTP_ValueChanged(ByVal sender As Object, ByVal ea As EventArgs)

        Dim dtp As DateTimePicker = CType(sender, DateTimePicker)
        Select Case dtp.Name
            Case "dtp_0"
            Case "dtp_1"
        End Select

    End Sub
    Private Sub chkCHK_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        ' chk.Checked changed from T to F or F to T
        BuildReturnQuoteViaProperty()

    End Sub
    ''' <summary>
    ''' For example, Email and Fax checked gives "Email | Fax", only Fax checked gives " | Fax" with
    ''' a leading separator, and no boxes checked gives "". The property is set first, and the
    ''' stored field is then forwarded through SetEZPCBQuoteProperty.
    ''' </summary>
    Private Sub BuildReturnQuoteViaProperty()
        Dim strReturnQuoteVia As String = ""
        If chkEmail.Checked Then strReturnQuoteVia = strReturnQuoteVia & "Email"
        If chkFax.Checked Then strReturnQuoteVia = strReturnQuoteVia & " | Fax"
        If chkPleaseCallToDiscuss.Checked Then strReturnQuoteVia = strReturnQuoteVia & " | Please Call To Discuss"
        ReturnQuoteVia = strReturnQuoteVia
        SetEZPCBQuoteProperty("ReturnQuoteVia", m_ReturnQuoteVia)
    End Sub

End Class
