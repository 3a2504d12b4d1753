''' <summary>
''' The About box: this assembly, the host viewer and the selected vendor and rule set, each shown
''' in its label as given. Fields the caller leaves unset stay blank.
''' </summary>
Public Class EZPCBQuoteAboutBox

    ''' <summary>
    ''' Each field starts as "", so a getter returns "" rather than Nothing for any value the caller
    ''' never set. A setter given Nothing still stores Nothing, and its getter then returns Nothing.
    ''' </summary>
    Private m_FullAssemblyName As String = ""
    Private m_EditorName As String = ""
    Private m_VMEZVersionNumber As String = ""
    Private m_SelectedPCBVendorName As String = ""
    Private m_SelectedDFMRuleSetName As String = ""
    Private m_SelectedDFMRuleSetID As String = ""

    ''' <summary>
    ''' The assembly's full name, e.g. "TeldeVan.Forms, Version=1.0.0.0, Culture=neutral, ...".
    ''' </summary>
    Public Property FullAssemblyName() As String
        Get
            Return m_FullAssemblyName
        End Get
        Set(ByVal value As String)
            ' The setter stores the value first and then copies it into the label, so the dialog
            ' shows the new text at once. The getter returns the stored field, not the label's
            ' Text, so a change made to the label directly is not seen through the property.
            m_FullAssemblyName = value
            lblFullAssemblyName.Text = m_FullAssemblyName
        End Set
    End Property

    Public Property EditorName() As String
        Get
            Return m_EditorName
        End Get
        Set(ByVal value As String)
            m_EditorName = value
            lblEditorName.Text = m_EditorName
        End Set
    End Property

    Public Property VMEZVersionNumber() As String
        Get
            Return m_VMEZVersionNumber
        End Get
        Set(ByVal value As String)
            m_VMEZVersionNumber = value
            lblVMEZVersionNumber.Text = m_VMEZVersionNumber
        End Set
    End Property

    Public Property SelectedPCBVendorName() As String
        Get
            Return m_SelectedPCBVendorName
        End Get
        Set(ByVal value As String)
            m_SelectedPCBVendorName = value
            lblSelectedPCBVendorName.Text = m_SelectedPCBVendorName
        End Set
    End Property

    Public Property SelectedDFMRuleSetName() As String
        Get
            Return m_SelectedDFMRuleSetName
        End Get
        Set(ByVal value As String)
            m_SelectedDFMRuleSetName = value
            lblSelectedDFMRuleSetName.Text = m_SelectedDFMRuleSetName
        End Set
    End Property

    Public Property SelectedDFMRuleSetID() As String
        Get
            Return m_SelectedDFMRuleSetID
        End Get
        Set(ByVal value As String)
            m_SelectedDFMRuleSetID = value
            lblSelectedDFMRuleSetID.Text = m_SelectedDFMRuleSetID
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult to OK means a caller that opened the box with ShowDialog gets OK
        ' back. Close then ends the form even when it was shown modeless.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
