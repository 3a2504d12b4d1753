''' <summary>
''' Shows the details of one minimum character spacing result and lets the user choose whether
''' errors, warnings or both are marked. UpdateLabels splits a pipe-delimited record into fields and
''' copies them to the labels. On Load both check boxes are wired to one handler. That handler keeps
''' at least one box checked, works out the Errors, Warnings or Both choice, writes the marker file
''' and then asks for results to be shown from that file name.
''' </summary>
Public Class ShowNextError_MinimumCharacterSpacing

    Private strLayerNumber As String = ""
    Private strLayerName As String = ""
    Private strX1 As String = ""
    Private strY1 As String = ""
    Private strX2 As String = ""
    Private strY2 As String = ""
    Private strMS As String = ""
    Private strErrorMargin As String = ""
    Private strMS_Requirement As String = ""
    Private strErrorsOrWarningsOrBoth As String = ""
    Private strErrorMarkerFileName As String = "ErrorMarkers.txt"

    Private m_MSorMW As String = ""
    ''' <summary>
    ''' The setter also writes the value to lblMSorMW, so the label stays in step with the property.
    ''' </summary>
    Friend Property MSorMW() As String
        Set(ByVal value As String)
            m_MSorMW = value
            lblMSorMW.Text = m_MSorMW
        End Set
        Get
            Return m_MSorMW
        End Get
    End Property

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)
        ' This sentinel text fills every field with "TBD" as a placeholder instead of parsing it.
        If strLabelDetails = "No Errors or Warnings" Then
            strLayerNumber = "TBD"
            strLayerName = "TBD"
            strX1 = "TBD"
            strY1 = "TBD"
            strX2 = "TBD"
            strY2 = "TBD"
            strMS = "TBD"
            strMS_Requirement = "TBD"
            strErrorMargin = "TBD"
        Else
            ' The record must have at least nine fields, in this order: layer number, layer name,
            ' X1, Y1, X2, Y2, MS, error margin and requirement. A shorter record makes one of the
            ' index reads below throw.
            astrLabelDetails = strLabelDetails.Split("|")
            strLayerNumber = astrLabelDetails(0).Trim
            strLayerName = astrLabelDetails(1).Trim
            strX1 = astrLabelDetails(2).Trim
            strY1 = astrLabelDetails(3).Trim
            strX2 = astrLabelDetails(4).Trim
            strY2 = astrLabelDetails(5).Trim
            strMS = astrLabelDetails(6).Trim
            strErrorMargin = astrLabelDetails(7).Trim
            strMS_Requirement = astrLabelDetails(8).Trim
        End If

        lblLayerName.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMS.Text = strMS
        ' For example, a requirement of "0.2" displays as ">= 0.2", and the placeholder displays
        ' as ">= TBD".
        lblMS_Requirement.Text = ">= " + strMS_Requirement
        lblErrorMargin.Text = strErrorMargin
    End Sub

    Private Sub AddEventHandlers()
        AddHandler chkShowErrors.CheckStateChanged, AddressOf chkCB_CheckStateChanged
        AddHandler chkShowWarnings.CheckStateChanged, AddressOf chkCB_CheckStateChanged

    End Sub


    Private Sub chkCB_CheckStateChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim c As CheckBox = sender
        ' Unchecking the last checked box re-checks the other one, so the filter never ends up
        ' empty.
        If chkShowErrors.CheckState = CheckState.Unchecked And chkShowWarnings.CheckState = CheckState.Unchecked Then
            Select Case c.Name
                Case "chkShowErrors" : chkShowWarnings.CheckState = CheckState.Checked
                Case "chkShowWarnings" : chkShowErrors.CheckState = CheckState.Checked

            End Select
        End If

        strErrorsOrWarningsOrBoth = GetErrorMarkerString()
        ' The marker file has to be written before the refresh request below, because that request
        ' names the file.
        ' Errors come first in the collection and warnings after them, so the choice picks the
        ' range written: errors alone, warnings alone, or the whole collection for both.
        CreateErrorMarkerFile(ErrorMarkersCollection, If(strErrorsOrWarningsOrBoth = "Warnings", ErrorCount, 0), If(strErrorsOrWarningsOrBoth = "Errors", ErrorCount, ErrorMarkersCollection.Count) - 1, strErrorMarkerFileName)
        WaitFor_DFMResults("No", "ShowErrors, True, " & strErrorMarkerFileName)
    End Sub

    ''' <summary>
    ''' With only errors checked this returns "Errors", with both checked "Both", and with only
    ''' warnings checked "Warnings".
    ''' </summary>
    Private Function GetErrorMarkerString() As String
        If chkShowWarnings.CheckState = CheckState.Unchecked Then
            Return "Errors"
        Else
            If chkShowErrors.CheckState = CheckState.Checked Then
                Return "Both" 'Default
            Else
                Return "Warnings"
            End If
        End If
    End Function

    ''' <summary>
    ''' The handlers are attached only when the form loads, so check state changes made before then
    ''' do not write a marker file.
    ''' </summary>
    Private Sub ShowNextError_MinimumCharacterSpacing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AddEventHandlers()
    End Sub

End Class
