' Routes DFM-check requests from four child controls (LayerReview, AnalyzeMyDesign,
' GenerateReports, DFMSummary) into the single DoDFM_Event that this control raises. Each handler
' reads EnableInterface and DFMRule from its own event-args type, and all four share one rule set.
' On "Yes" the control becomes usable again. On "No" or an empty string it records which child
' asked in m_DFMSourceControl, then forwards the rule. Any other value falls through every case
' and changes nothing.
Imports System.Data.SqlClient
Imports TeldeVan.DFMControls.DFMSummary
Imports TeldeVan.DFMControls.GenerateReports
Imports System.Web

Partial Public Class EZPCBQuote
    Inherits UserControl

#Region "Controllers fr DFM Checks"


    ''' <summary>
    ''' Handles LayerReview. The original sender is forwarded unchanged, so DoDFM_Event handlers see
    ''' the child control rather than this one as the sender.
    ''' </summary>
    Private Sub WF_DFMResults_EventRaised_FromLayerReview(sender As System.Object, e As DFMControls.LayerReview.WF_DFMResults_EventArgs)

        Dim strEnableInterface As String = e.EnableInterface
        Dim strDFMRule As String = e.DFMRule

        Select Case strEnableInterface

            ' Ends the busy state that a "No" request began. No event is raised, and
            ' m_DFMSourceControl keeps the name of the last control that asked.
            Case "Yes"

                Me.Enabled = True

                Me.Cursor = Cursors.Arrow

            ' The control is disabled before the event is raised, so the user cannot start a
            ' second check while this one runs; only a later "Yes" re-enables it.
            Case "No"
                Me.Cursor = Cursors.WaitCursor
                Me.Enabled = False

                ' Added to support change to DFM Rules for Drill Min/Max
                m_DFMSourceControl = "LayerReview"

                Dim args As DoDFMEventArgs = New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, args)

            ' Shows the wait cursor but leaves Enabled as it is, so the interface stays usable.
            ' Under VB string equality a Nothing value also matches this case.
            Case ""
                Me.Cursor = Cursors.WaitCursor

                ' Added to support change to DFM Rules for Drill Min/Max
                m_DFMSourceControl = "LayerReview"

                Dim args As DoDFMEventArgs = New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, args)


        End Select

    End Sub


    ''' <summary>
    ''' Handles AnalyzeMyDesign with the same case rules as the LayerReview handler; only the
    ''' recorded source name differs.
    ''' </summary>
    Private Sub WF_DFMResults_EventRaised_FromAnalyzeMyDesign(sender As System.Object, e As AnalyzeMyDesign.WF_DFMResults_EventArgs)

        Dim strEnableInterface As String = e.EnableInterface
        Dim strDFMRule As String = e.DFMRule

        Select Case strEnableInterface

            Case "Yes"

                Me.Enabled = True

                Me.Cursor = Cursors.Arrow

            Case "No"
                Me.Cursor = Cursors.WaitCursor
                Me.Enabled = False

                ' Added to support change to DFM Rules for Drill Min/Max
                m_DFMSourceControl = "AnalyzeMyDesign"
                Dim args As DoDFMEventArgs = New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, args)

            Case ""
                Me.Cursor = Cursors.WaitCursor

                ' Added to support change to DFM Rules for Drill Min/Max
                m_DFMSourceControl = "AnalyzeMyDesign"
                Dim args As DoDFMEventArgs = New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, args)


        End Select

    End Sub

    ''' <summary>
    ''' Handles GenerateReports with the same case rules; the recorded source name is
    ''' "GenerateReports".
    ''' </summary>
    Private Sub WF_DFMResults_EventRaised_FromGenerateReports(sender As System.Object, e As GenerateReports.WF_DFMResults_EventArgs)

        Dim strEnableInterface As String = e.EnableInterface
        Dim strDFMRule As String = e.DFMRule

        Select Case strEnableInterface

            Case "Yes"

                Me.Enabled = True

                Me.Cursor = Cursors.Arrow

            Case "No"
                Me.Cursor = Cursors.WaitCursor
                Me.Enabled = False

                ' Added to support change to DFM Rules for Drill Min/Max
                m_DFMSourceControl = "GenerateReports"
                Dim args As DoDFMEventArgs = New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, args)

            Case ""
                Me.Cursor = Cursors.WaitCursor

                ' Added to support change to DFM Rules for Drill Min/Max
                m_DFMSourceControl = "GenerateReports"
                Dim args As DoDFMEventArgs = New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, args)


        End Select


    End Sub

    ''' <summary>
    ''' Handles DFMSummary with the same case rules; the recorded source name is "DFMSummary".
    ''' </summary>
    Private Sub WF_DFMResults_EventRaised_FromDFMSummary(sender As System.Object, e As DFMSummary.WF_DFMResults_EventArgs)

        Dim strEnableInterface As String = e.EnableInterface
        Dim strDFMRule As String = e.DFMRule

        Select Case strEnableInterface

            Case "Yes"

                Me.Enabled = True

                Me.Cursor = Cursors.Arrow

            Case "No"
                Me.Cursor = Cursors.WaitCursor
                Me.Enabled = False

                ' Added to support change to DFM Rules for Drill Min/Max
                m_DFMSourceControl = "DFMSummary"
                Dim args As DoDFMEventArgs = New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, args)

            Case ""
                Me.Cursor = Cursors.WaitCursor

                ' Added to support change to DFM Rules for Drill Min/Max
                m_DFMSourceControl = "DFMSummary"
                Dim args As DoDFMEventArgs = New DoDFMEventArgs(strDFMRule)
                RaiseEvent DoDFM_Event(sender, args)


        End Select

    End Sub



#End Region


End Class
