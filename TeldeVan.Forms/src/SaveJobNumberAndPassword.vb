' Saves a quote request summary to a user-chosen XML file. The caller first sets the properties:
' job identity, password, two board-quantity and delivery pairs, and the folder to save into. The
' OK click then asks for a file path, builds the whole XML document in memory from those fields
' and writes it out. Only the JobNumber and Password setters also show their values in text boxes,
' and the XML is built from the fields, not from those boxes. Cancel closes the form with a Cancel
' result.
Imports System.IO
Imports System.Xml

Public Class SaveJobNumberAndPassword

    Private m_JobNumber As String = ""

    Private m_Password As String = ""

    Private m_JobName As String = ""
    Private m_JobRevision As String = ""

    Private m_RFQBoardQty_0 As String = ""
    Private m_RFQBoardQty_1 As String = ""
    Private m_RFQDelivery_0 As String = ""
    Private m_RFQDelivery_1 As String = ""
    Private m_ReturnQuoteVia As String = ""
    Private m_QuoteDirectory As String = ""

    Friend Property JobNumber() As String
        Get
            Return m_JobNumber
        End Get
        Set(ByVal Value As String)
            m_JobNumber = Value
            ' Mirrors the value into the form's text box so the user sees it. The box is display
            ' only here, because the save reads m_JobNumber.
            Me.txtJobNumber.Text = m_JobNumber
        End Set
    End Property

    Friend Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal Value As String)
            m_Password = Value
            ' Same mirroring as JobNumber; the saved XML uses m_Password, not the text box.
            Me.txtPassword.Text = m_Password
        End Set
    End Property

    Friend Property JobName() As String
        Get
            Return m_JobName
        End Get
        Set(ByVal Value As String)
            m_JobName = Value
        End Set
    End Property

    Friend Property JobRevision() As String
        Get
            Return m_JobRevision
        End Get
        Set(ByVal Value As String)
            m_JobRevision = Value
        End Set
    End Property

    Friend Property RFQBoardQty_0() As String
        Get
            Return m_RFQBoardQty_0
        End Get
        Set(ByVal Value As String)
            m_RFQBoardQty_0 = Value
        End Set
    End Property

    Friend Property RFQBoardQty_1() As String
        Get
            Return m_RFQBoardQty_1
        End Get
        Set(ByVal Value As String)
            m_RFQBoardQty_1 = Value
        End Set
    End Property

    Friend Property RFQDelivery_0() As String
        Get
            Return m_RFQDelivery_0
        End Get
        Set(ByVal Value As String)
            m_RFQDelivery_0 = Value
        End Set
    End Property

    Friend Property RFQDelivery_1() As String
        Get
            Return m_RFQDelivery_1
        End Get
        Set(ByVal Value As String)
            m_RFQDelivery_1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the save dialog its starting folder and the suggested file path, so set it before OK
    ''' is clicked.
    ''' </summary>
    Friend Property QuoteDirectory() As String
        Get
            Return m_QuoteDirectory
        End Get
        Set(ByVal Value As String)
            m_QuoteDirectory = Value
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim diag As New SaveFileDialog
        diag.InitialDirectory = Me.m_QuoteDirectory
        diag.Filter = "XML Files (*.xml)|*.xml|EZPCBQuote Job Files (*.ezj)|*.ezj|All Files (*.*)|*.*"
        ' Builds a default path only so its file name can be suggested. For example, folder
        ' C:\Quotes and job 1234 give C:\Quotes\1234.xml, and GetFileName returns 1234.xml. An
        ' empty job number would suggest just .xml.
        Dim Job As String = Me.m_QuoteDirectory & "\" & Me.m_JobNumber & ".xml"
        diag.FileName = Path.GetFileName(Job)

        Dim DialogResult As System.Windows.Forms.DialogResult = diag.ShowDialog()

        ' If the user cancels the file dialog, this form stays open with no result set, so they
        ' can try again or press Cancel.
        If DialogResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        Else
            ' From here on, Job holds the user's chosen path, which replaces the default built
            ' above.
            Job = diag.FileName

            Dim xmldoc As New XmlDocument    'This is XmlDocument Object 

            Dim xmlnode As XmlNode    'This is XmlNode Object 

            'Create XML header
            xmlnode = xmldoc.CreateXmlDeclaration("1.0", "UTF-8", "yes")       '"1.0" defines version of XML

            xmldoc.AppendChild(xmlnode)    'AppendChild adds the node to the end of the list of children of this node
            Dim JDFRoot As XmlElement = xmldoc.CreateElement("QuoteRequestSummary")

            'Add Current Time and Date for Reference
            Dim elemDateTime As XmlElement = xmldoc.CreateElement("QuoteRequested")
            ' Records when the file was written, as readable local-culture text rather than a
            ' parseable timestamp.
            elemDateTime.InnerText = Now.ToLongDateString & " at " & Now.ToLongTimeString
            JDFRoot.AppendChild(elemDateTime)

            Dim elemName As XmlElement = xmldoc.CreateElement("JobName")
            elemName.InnerText = Me.m_JobName
            JDFRoot.AppendChild(elemName)

            Dim elemRev As XmlElement = xmldoc.CreateElement("JobRevision")
            elemRev.InnerText = Me.m_JobRevision
            JDFRoot.AppendChild(elemRev)

            Dim elemJobNumber As XmlElement = xmldoc.CreateElement("JobNumber")
            elemJobNumber.InnerText = Me.m_JobNumber
            JDFRoot.AppendChild(elemJobNumber)

            Dim elemPassword As XmlElement = xmldoc.CreateElement("Password")
            elemPassword.InnerText = Me.m_Password
            JDFRoot.AppendChild(elemPassword)

            ' Groups the two quantity and delivery pairs in the order qty 0, date 0, qty 1, date
            ' 1, so each quantity sits beside its date.
            Dim elemDeliveryDetails As XmlElement = xmldoc.CreateElement("DeliveryDetails")
            Dim elemBoardQty_0 As XmlElement = xmldoc.CreateElement("BoardQuantity_0")
            elemBoardQty_0.InnerText = Me.m_RFQBoardQty_0
            elemDeliveryDetails.AppendChild(elemBoardQty_0)

            Dim elemDeliveryDate_0 As XmlElement = xmldoc.CreateElement("DeliveryDate_0")
            elemDeliveryDate_0.InnerText = Me.m_RFQDelivery_0
            elemDeliveryDetails.AppendChild(elemDeliveryDate_0)

            Dim elemBoardQty_1 As XmlElement = xmldoc.CreateElement("BoardQuantity_1")
            elemBoardQty_1.InnerText = Me.m_RFQBoardQty_1
            elemDeliveryDetails.AppendChild(elemBoardQty_1)

            Dim elemDeliveryDate_1 As XmlElement = xmldoc.CreateElement("DeliveryDate_1")
            elemDeliveryDate_1.InnerText = Me.m_RFQDelivery_1
            elemDeliveryDetails.AppendChild(elemDeliveryDate_1)

            JDFRoot.AppendChild(elemDeliveryDetails)


            ' Attaches the root element only after all its children are added, making it the
            ' document element that follows the declaration.
            xmldoc.AppendChild(JDFRoot)    'AppendChild adds the node to the end of the list of children of this node

            Dim txtwriter As XmlTextWriter = Nothing
            Try
                ' Creates the file or overwrites it, encoded as UTF-8. WriteTo writes the
                ' declaration and the root in one pass.
                txtwriter = New XmlTextWriter(Job, System.Text.Encoding.UTF8)
                xmldoc.WriteTo(txtwriter)
                txtwriter.Close()
            Catch ex As Exception
                ' Shows the error and closes the writer if it was opened, so the file handle is
                ' released.
                MessageBox.Show(ex.Message)
                If Not txtwriter Is Nothing Then
                    txtwriter.Close()
                End If
            End Try

        End If
        ' Reached after any write attempt, whether it succeeded or showed an error, so the caller
        ' gets OK in both cases.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Closes without writing anything and reports Cancel to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
