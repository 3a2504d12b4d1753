Imports System.Drawing
Imports System.Collections
Imports System.Windows.Forms
Imports System.Xml
Imports System.Globalization

Partial Public Class DFMReportViewerAndPrinter
    Inherits System.Windows.Forms.Form

#Region "Report Building Code"

#Region "Private Variables"

#End Region

    ''' <summary>
    ''' Order matters here. AssignSectionNames must run before CreatePanels, which builds one header
    ''' and contents panel per name. blnMeLoadedAlready is set last so that painting waits until the
    ''' panels and style exist.
    ''' </summary>
    Private Sub DFMReportViewerAndPrinter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim intReportStyleIndex As Integer

        'Make the event handlers work
        AddEventHandlers()

        'Set the PrintDialog control's variables
        PrintDialog1.Document = PrintDocument1

        'Set the PrintPageSetupDialog control's variables
        PageSetupDialog1.Document = PrintDocument1

        'Set the margins of the report
        SetPageMargins()

        'Set the size of the report
        SetPrintSize()

        'Re-create the DFM Rule Set's culture
        ciDFMRuleSetCulture = New CultureInfo(m_DFMRuleSetCultureName)

        'Make a collection of section names so that the number
        'of editable sections can be changed just by changing
        'the contents of this collection
        AssignSectionNames()

        'Create the main panels for the different sections.  There will be
        'a collapsibale panel for each section plus a panel to contain the
        'controls on the collapsible panel
        CreatePanels()


        'Decide how to proceed depending upon the source of the data for the report
        Select Case m_DataSource
            Case "DFMReportFile"
                If m_NameOfFileToLoad <> "" Then
                End If

                ' Any result other than "OK", meaning a cancelled dialog or a bad file, closes the
                ' form.
                If OpenDFMReportFile(m_NameOfFileToLoad) = "OK" Then
                    'Fill collections and in the panels with the controls that allow
                    'the user to see and edit the values
                    GetPCBData("DFMReportFile")

                    'Draw the panels using the information in the collections
                    DrawPanelContents()
                Else
                    'Close the form if no file to load was selected
                    Me.Close()
                End If
                tsmiFile_SaveAs.Enabled = True


            ' This source and "AnalyzeMyDesign" load no file. The data comes from GetPCBData
            ' alone.
            Case "CMST_GenerateReports"
                'Fill collections and in the panels with the controls that allow
                'the user to see and edit the values
                GetPCBData("CMST_GenerateReports")

                'Draw the panels using the information in the collections
                DrawPanelContentsFromCMSTGenerateReports()
                tsmiFile_SaveAs.Enabled = True

            Case "AnalyzeMyDesign"
                'Fill collections and in the panels with the controls that allow
                'the user to see and edit the values
                GetPCBData("AnalyzeMyDesign")

                'Draw the panels using the information in the collections
                DrawPanelContentsFromAnalyzeMyDesign()
                tsmiFile_SaveAs.Enabled = True
        End Select

        'Set the report style
        intReportStyleIndex = tscboReportStyle.Items.IndexOf(m_PrintedReportStyle)

        ' IndexOf gives -1 when the saved style is not in the list, so the first style is used.
        ' This assumes the list holds at least one item.
        If intReportStyleIndex <> -1 Then
            tscboReportStyle.SelectedIndex = intReportStyleIndex
        Else
            tscboReportStyle.SelectedIndex = 0
        End If

        'Tell the _Paint handler method that it is OK to paint now
        blnMeLoadedAlready = True
    End Sub

    ''' <summary>
    ''' Returns "OK", "Cancel" or "Error". An empty file name shows an open dialog first. "Error"
    ''' always follows a message box.
    ''' </summary>
    Private Function OpenDFMReportFile(ByVal strFileNameToOpen As String) As String
        Dim strReturnMessage As String = "OK"
        Dim xDocument As XmlDocument
        Dim xmlNode As XmlNode
        Dim strNodeName As String

        ' A non-empty name is loaded directly without asking the user.
        Select Case strFileNameToOpen
            Case ""
                Dim ofdSelectExcelQuoteFile As New OpenFileDialog
                Dim diaResult As DialogResult

                'Show OpenFileDialog, and if a file is chosen, load it
                With ofdSelectExcelQuoteFile
                    'Set the starting folder to be MyDocuments
                    .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    .Multiselect = False
                    .Filter = "XML Quote Files (*.xml)|*.xml|All Files(*.*)|*.*"
                    .FileName = "ExcelXMLParameters.xml"
                    'Determine whether or not a file was selected
                    diaResult = .ShowDialog
                    If diaResult = DialogResult.OK Then
                        strFileNameToOpen = ofdSelectExcelQuoteFile.FileName
                    Else
                        strReturnMessage = "Cancel"
                        Return strReturnMessage
                    End If
                End With
        End Select

        'Here is where a file is loaded to get the data to build the report
        xDocument = New XmlDocument
        ' Clearing the resolver stops Load from fetching any external DTD or entity the file
        ' refers to, so only the file's own text is parsed.
        xDocument.XmlResolver = Nothing
        Try
            xDocument.Load(strFileNameToOpen)
            'Read the top-level node of the parsed DOM
            xmlNode = xDocument.DocumentElement
            'Check if the node is <EZPCBQuoteExcelQuoteParameters> or <PCBData>
            strNodeName = xmlNode.Name
            ' Only these two root element names are accepted. Any other XML file is rejected
            ' before XMLString is set.
            If strNodeName = "EZPCBQuoteExcelQuoteParameters" Or strNodeName = "PCBData" Then
                'Store the XML data in the XMLString WriteOnly property
                XMLString = xDocument.InnerXml
            Else
                MessageBox.Show("This does not appear to be a valid ""Request for Quote"" file." & vbCrLf & vbCrLf & _
                                "Please contact TeldeVan Technical Support.", _
                                "Invalid ""Request for Quote"" file", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return "Error"
            End If
        Catch ex As Exception
            ' Missing files, unreadable files and malformed XML all end here with the exception
            ' text shown.
            MessageBox.Show(ex.Message)
            Return "Error"
        End Try

        Return strReturnMessage
    End Function

    Private Sub AssignSectionNames()

        ' cstrSectionNames must already exist before Load runs. An unrecognised m_DataSource
        ' leaves it empty, so no sections are created.
        If cstrSectionNames.Count <> 0 Then cstrSectionNames.Clear()

        Select Case m_DataSource
            Case "CMST_GenerateReports"
                cstrSectionNames.Add("Header Information")
                cstrSectionNames.Add("General PCB Info")
                cstrSectionNames.Add("Graphic Sketch")
                cstrSectionNames.Add("PCB StackUp Info")
                cstrSectionNames.Add("Original Drill Data")
                cstrSectionNames.Add("Final Drill Data")
                cstrSectionNames.Add("Rout Data")
            Case "AnalyzeMyDesign"
                cstrSectionNames.Add("DFM Results")
                cstrSectionNames.Add("Header Information")
                cstrSectionNames.Add("General PCB Info")
                cstrSectionNames.Add("PCB StackUp Info")
                cstrSectionNames.Add("Graphic Sketch")
                cstrSectionNames.Add("Drill Data")
                cstrSectionNames.Add("Rout Data")
            Case "DFMReportFile"
                cstrSectionNames.Add("Header Information")
                cstrSectionNames.Add("General PCB Info")
                cstrSectionNames.Add("Graphic Sketch")
                cstrSectionNames.Add("PCB StackUp Info")
                cstrSectionNames.Add("Drill Data")
                cstrSectionNames.Add("Rout Data")
        End Select
    End Sub

    Private Sub CreatePanels()

        'Make sure list of section visibility is empty
        If cstrSectionVisibility.Count <> 0 Then cstrSectionVisibility.Clear()

        'Loop through the list of section names and create two panels for
        'each section.  One panel will be the "header" for the collapsible
        'panel and will be a parent to a button and label.  The other panel
        'will be the one that collapses and will hold the controls that
        'are displayed to the user
        For Each strPanelName As String In cstrSectionNames
            Dim pnlHeader As Panel
            Dim btnShowPanelHeader As Button
            Dim lblSectionTitle As Label
            Dim pnlContents As Panel

            'Make a parent for the section header
            pnlHeader = New Panel
            With pnlHeader
                ' Top docking plus BringToFront places each new panel below those already added,
                ' so sections appear in the order of cstrSectionNames, each header directly above
                ' its contents.
                .Dock = DockStyle.Top
                .Height = 30
                ' Spaces become underscores, so "General PCB Info" gives "pnlGeneral_PCB_Info".
                ' Section names must be unique or panel names collide.
                .Name = "pnl" & strPanelName.Replace(" "c, "_"c)
                .Parent = pnlMain
            End With

            'Create the show/hide contents button and put it as the child of the panel
            btnShowPanelHeader = New Button
            With btnShowPanelHeader
                .AutoSize = False
                .Left = 0
                .Width = 24
                .Height = 24
                ' Top 3 with height 24 leaves 3 pixels above and below inside the 30-pixel header.
                ' The label's top 1 and height 28 centre it the same way.
                .Top = 3
                .Text = "-"
                .TextAlign = ContentAlignment.MiddleCenter
                .Name = "btnShowContents_" & strPanelName.Replace(" "c, "_"c)
                .Parent = pnlHeader
                AddHandler .Click, AddressOf btnShowPanel_Click
            End With

            'Create the panel label which will be the section header
            lblSectionTitle = New Label
            With lblSectionTitle
                .Left = btnShowPanelHeader.Left + btnShowPanelHeader.Width + 2
                ' This is the same every pass: 0 + 24 + 2 = 26.
                intContentsLeft = .Left 'Keep track of the location of the contents of this section
                .Height = 28
                .Width = 700
                .Top = 1
                .Text = strPanelName
                .TextAlign = ContentAlignment.MiddleLeft
                .BackColor = SystemColors.Highlight
                .ForeColor = SystemColors.HighlightText
                .Parent = pnlHeader
            End With

            'Bring the header to the front of the z-order
            pnlHeader.BringToFront()

            'Now create the panel that expands and collapses when btnShowPanel is clicked.
            'The user controls will be created and added to this panel in another method.
            pnlContents = New Panel
            With pnlContents
                .Dock = DockStyle.Top
                .Height = 60
                ' "Rout Data" gives "pnlRout_Data_Contents". Its visibility entry is
                ' "pnlRout_Data_Contents | On", so sections start expanded, matching the "-"
                ' button text.
                .Name = "pnl" & strPanelName.Replace(" ", "_") & "_Contents"
                .Parent = pnlMain
            End With

            'Add the panel to the list of panels.  This will be used when expanding
            'and collapsing the panels
            cstrSectionVisibility.Add(pnlContents.Name & " | On")

            'Bring the contents of the section to the front of the z-order
            pnlContents.BringToFront()
        Next
    End Sub

#End Region


End Class
