' Holds the quote-request form's per-instance state as private fields, most of them strings that
' start empty, and supplies its constructor and disposal. The constructor builds the designer
' controls before any other code runs, and Dispose releases the designer's component container
' before handing off to the base form.
Imports System.Globalization
Imports System.Windows.Forms
Imports Ionic.Zip
Imports TeldeVan.EzPCB.Common
Imports System.Text
Imports Microsoft.Win32
Imports TeldeVan.Forms.EZQJob


Partial Public Class PrepareRequestForQuote
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Dim blnRequestQuoteButtonClicked As Boolean = False
    Dim strMyContactInfoFileName As String = ""
    Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
    Dim m_XMLExcelParameters As String = ""
    Dim MyQuoteRequestInfo As New QuoteRequestInfo
    Dim m_VMEZ_VersionNumber As String = ""
    Dim m_TopCopperAndBoardOutlineBitmapString As String = ""
    Dim m_XMZFormFileName As String = ""
    Dim m_ExcelXMLParametersFilename As String = ""
    Dim m_EZPCBQuoteFileName As String = ""
    Dim m_ActiveDFMRuleName As String = ""
    Dim m_DataDirectory As String = ""
    Dim m_QuoteDirectory As String = ""
    Dim m_RuleSetID As String = ""
    Dim m_EZPCBQuoteUserID As String = ""
    Dim m_RFQDefaultBoardQty_0 As String = ""
    Dim m_RFQDefaultBoardQty_1 As String = ""
    Dim m_RFQDefaultDelivery_0 As String = ""
    Dim m_RFQDefaultDelivery_1 As String = ""
    Dim m_ReturnQuoteVia As String = ""
    ''' <summary>
    ''' Stored as the text "False" rather than a Boolean, so unlike its neighbours it does not start
    ''' empty.
    ''' </summary>
    Dim m_DontShowQuoteProcessMessage As String = "False"
    Dim m_QuoteProcessMessage_FileOptions As String = ""
    Dim m_QuoteBrowser_Location As String = ""
    Dim m_QuoteBrowser_Size As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is still disposed even if disposing the
        ' components throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), and only if
            ' the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
