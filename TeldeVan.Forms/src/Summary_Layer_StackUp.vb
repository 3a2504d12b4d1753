' Builds a grid of labels summarizing a circuit board layer stack-up from an XML string supplied
' through XML_String. At load the form hooks the Resize event of the layer-name header label, and
' each resize rebuilds the rows. AddLabels clears the body panel and asks
' GetLayerStackUpInformation for one pipe-separated string per layer. It splits each string into
' five fields and places five labels per row under the matching header columns.
' GetLayerStackUpInformation assembles those strings in three passes over the XML, using
' GetIndexOfLayerDescription to find the entry that a later node belongs to.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Xml
Imports TeldeVan.DFMControls
Imports System.Collections.ObjectModel

Public Class Summary_Layer_StackUp

    ''' <summary>
    ''' Scratch fields for loops and splitting; strNext and astrNextParts are shared by AddLabels
    ''' and GetIndexOfLayerDescription, which works because every lookup finishes before AddLabels
    ''' starts its own loop.
    ''' </summary>
    Private intLoop As Integer = 0
    Private strNext As String = ""
    Private astrNextParts() As String

    ''' <summary>
    ''' Hold the five trimmed fields of the row currently being built, in the order they appear in
    ''' each pipe-separated entry.
    ''' </summary>
    Private strLayerDescription As String = ""
    Private strOriginalLayerNumberAndName As String = ""
    Private strLayerType As String = ""
    Private strLayerPolarity As String = ""
    Private strLayerScratch As String = ""
    ''' <summary>
    ''' Rows are 22 pixels tall but start intVerticalSpacing apart, leaving a small gap between
    ''' rows.
    ''' </summary>
    Private intLabelHeight As Integer = 22
    ''' <summary>
    ''' Alternating row colors for the four right-hand columns; row 0 uses the even colors.
    ''' </summary>
    Private clrBackColorEvenRow As Color = Color.FromArgb(255, 233, 247)
    Private clrForeColorEvenRow As Color = Color.FromArgb(0, 0, 0)
    Private clrBackColorOddRow As Color = Color.FromArgb(255, 249, 233)
    Private clrForeColorOddRow As Color = Color.FromArgb(0, 0, 0)
    ''' <summary>
    ''' Serves as the For counter in AddLabels, so it holds the current row index while that row's
    ''' labels are placed.
    ''' </summary>
    Private intRowNumber As Integer = -1
    Private strRowNumber As String = ""
    Private intVerticalSpacing As Integer = 25
    ''' <summary>
    ''' Description-column colors, chosen by layer kind rather than by row parity.
    ''' </summary>
    Private clrBackColorSolderMask As Color = Color.FromArgb(192, 255, 192)
    Private clrBackColorSilkScreen As Color = Color.White
    Private clrBackColorCopper As Color = Color.FromArgb(255, 192, 192)

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private m_DataSource As String = ""
    Public Property DataSource() As String
        Get
            Return m_DataSource
        End Get
        Set(ByVal value As String)
            m_DataSource = value
        End Set
    End Property

    Private m_DFMRulesTitle As String = ""
    Public Property DFMRulesTitle() As String
        Get
            Return m_DFMRulesTitle
        End Get
        Set(ByVal value As String)
            m_DFMRulesTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Parsed on every rebuild, so it must be set before the header label resizes, because
    ''' GetLayerStackUpInformation reads it then.
    ''' </summary>
    Private m_XMLString As String = ""
    Public WriteOnly Property XML_String() As String
        Set(ByVal value As String)
            m_XMLString = value
        End Set
    End Property


    ''' <summary>
    ''' Rows are rebuilt only from this Resize handler, so the grid is redrawn whenever the
    ''' layer-name header label changes size, keeping row labels aligned with the header columns.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler lblOriginalLayerNumberAndName.Resize, AddressOf lblOriginalLayerNumberAndName_Resize
    End Sub

    Private Sub lblOriginalLayerNumberAndName_Resize(ByVal sender As Object, ByVal ea As System.EventArgs)
        AddLabels()
    End Sub

    ''' <summary>
    ''' The handler is attached at load, after InitializeComponent has run, so sizing done by the
    ''' designer code does not trigger a rebuild.
    ''' </summary>
    Private Sub Summary_Layer_StackUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Rebuilds every row of the body panel. Each entry must split on '|' into exactly five parts;
    ''' any other count shows a corrupt-data message and stops, leaving the rows already placed. A
    ''' first entry equal to "Error" skips all rows. Every exit path calls ResumeLayout to balance
    ''' the SuspendLayout at the top.
    ''' </summary>
    Private Sub AddLabels()
        Me.pnlLayerStackUp_Body.SuspendLayout()

        'Remove the previous rows from the panel and clear its .Controls collection
        For intControl As Integer = Me.pnlLayerStackUp_Body.Controls.Count - 1 To 0 Step -1
            ' Disposing a child also removes it from the panel's Controls, which shifts later
            ' indexes down, so the loop walks backwards from the last index.
            Me.pnlLayerStackUp_Body.Controls(intControl).Dispose()
        Next
        ' Clears anything still left after disposal so the new rows start from an empty
        ' collection.
        If Me.pnlLayerStackUp_Body.Controls.Count <> 0 Then Me.pnlLayerStackUp_Body.Controls.Clear()

        Dim cstrLayerStackUpInformation As New Collection(Of String)
        cstrLayerStackUpInformation = GetLayerStackUpInformation()

        ' Proceeds when the list is empty, drawing no rows, or when its first entry is not the
        ' error marker written by GetLayerStackUpInformation.
        If cstrLayerStackUpInformation.Count = 0 OrElse cstrLayerStackUpInformation.Item(0) <> "Error" Then
            For Me.intRowNumber = 0 To cstrLayerStackUpInformation.Count - 1
                Me.strNext = cstrLayerStackUpInformation.Item(intRowNumber)
                ' A field that itself contains '|' adds parts and trips the five-part check;
                ' "TopCopper | L1 | Signal | Positive | 1" gives upper bound 4 and passes.
                Me.astrNextParts = Me.strNext.Split("|"c)
                If Me.astrNextParts.GetUpperBound(0) = 4 Then
                    Me.strLayerDescription = Me.astrNextParts(0).Trim
                    Me.strOriginalLayerNumberAndName = Me.astrNextParts(1).Trim
                    Me.strLayerType = Me.astrNextParts(2).Trim
                    Me.strLayerPolarity = Me.astrNextParts(3).Trim
                    Me.strLayerScratch = Me.astrNextParts(4).Trim
                Else
                    MessageBox.Show("The Layer StackUp Information is corrupt.  Please contact TeldeVan Technical Support", "Corrupt StackUp Info", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.pnlLayerStackUp_Body.ResumeLayout()
                    Exit Sub
                End If

                ' Each label is inset one pixel from its header's left edge and made two pixels
                ' narrower, so a thin line of the panel shows between columns; the last column is
                ' only one pixel narrower. Setting Parent adds the label to the panel.
                Dim lblDescription As New Label
                lblDescription.Left = Me.lblLayerDescription.Left + 1
                lblDescription.Width = Me.lblLayerDescription.Width - 2
                ' Top is row times 25: row 0 sits at 0 and row 2 spans 50 to 72.
                lblDescription.Top = Me.intVerticalSpacing * Me.intRowNumber
                lblDescription.Height = Me.intLabelHeight
                lblDescription.TextAlign = ContentAlignment.MiddleCenter
                lblDescription.Parent = Me.pnlLayerStackUp_Body

                ' Known layer keys get a readable caption and a color by kind (drill and outline,
                ' silk screen, solder mask or copper); any other description is shown unchanged
                ' with the copper color.
                Select Case Me.strLayerDescription
                    Case "Drill Data"
                        lblDescription.BackColor = System.Drawing.Color.Bisque
                        lblDescription.Text = "Drill Data"

                    Case "Board Outline"
                        lblDescription.BackColor = System.Drawing.Color.Bisque
                        lblDescription.Text = "Board Outline"

                    Case "TopSilkScreen"
                        lblDescription.BackColor = Me.clrBackColorSilkScreen
                        lblDescription.Text = "Top Silk Screen"

                    Case "TopSolderMask"
                        lblDescription.BackColor = Me.clrBackColorSolderMask
                        lblDescription.Text = "Top Solder Mask"

                    Case "TopCopper"
                        lblDescription.BackColor = Me.clrBackColorCopper
                        lblDescription.Text = "Top Copper"

                    Case "BottomCopper"
                        lblDescription.BackColor = Me.clrBackColorCopper
                        lblDescription.Text = "Bottom Copper"

                    Case "BottomSolderMask"
                        lblDescription.BackColor = Me.clrBackColorSolderMask
                        lblDescription.Text = "Bottom Solder Mask"

                    Case "BottomSilkScreen"
                        lblDescription.BackColor = Me.clrBackColorSilkScreen
                        lblDescription.Text = "Bottom Silk Screen"

                    Case Else
                        lblDescription.BackColor = Me.clrBackColorCopper
                        lblDescription.Text = Me.strLayerDescription
                End Select

                Dim lblOriginalLayerNumberAndName As New Label
                lblOriginalLayerNumberAndName.Left = Me.lblOriginalLayerNumberAndName.Left + 1
                lblOriginalLayerNumberAndName.Width = Me.lblOriginalLayerNumberAndName.Width - 2
                lblOriginalLayerNumberAndName.Top = Me.intVerticalSpacing * Me.intRowNumber
                lblOriginalLayerNumberAndName.Height = Me.intLabelHeight
                lblOriginalLayerNumberAndName.TextAlign = ContentAlignment.MiddleLeft
                lblOriginalLayerNumberAndName.Text = Me.strOriginalLayerNumberAndName
                lblOriginalLayerNumberAndName.Parent = Me.pnlLayerStackUp_Body

                ' Parity alternates the background of the remaining columns: rows 0, 2 and 4 use
                ' the even colors, rows 1, 3 and 5 the odd ones.
                If Me.intRowNumber Mod 2 = 0 Then
                    lblOriginalLayerNumberAndName.BackColor = Me.clrBackColorEvenRow
                    lblOriginalLayerNumberAndName.ForeColor = Me.clrForeColorEvenRow
                Else
                    lblOriginalLayerNumberAndName.BackColor = Me.clrBackColorOddRow
                    lblOriginalLayerNumberAndName.ForeColor = Me.clrForeColorOddRow
                End If

                Dim lblLayerType As New Label
                lblLayerType.Left = Me.lblLayerType.Left + 1
                lblLayerType.Width = Me.lblLayerType.Width - 2
                lblLayerType.Top = Me.intVerticalSpacing * Me.intRowNumber
                lblLayerType.Height = Me.intLabelHeight
                lblLayerType.TextAlign = ContentAlignment.MiddleCenter
                lblLayerType.Text = Me.strLayerType
                lblLayerType.Parent = Me.pnlLayerStackUp_Body

                If Me.intRowNumber Mod 2 = 0 Then
                    lblLayerType.BackColor = Me.clrBackColorEvenRow
                    lblLayerType.ForeColor = Me.clrForeColorEvenRow
                Else
                    lblLayerType.BackColor = Me.clrBackColorOddRow
                    lblLayerType.ForeColor = Me.clrForeColorOddRow
                End If

                Dim lblLayerPolarity As New Label
                lblLayerPolarity.Left = Me.lblLayerPolarity.Left + 1
                lblLayerPolarity.Width = Me.lblLayerPolarity.Width - 2
                lblLayerPolarity.Height = Me.intLabelHeight
                lblLayerPolarity.Top = Me.intVerticalSpacing * Me.intRowNumber
                lblLayerPolarity.TextAlign = ContentAlignment.MiddleCenter
                lblLayerPolarity.Text = Me.strLayerPolarity
                lblLayerPolarity.Parent = Me.pnlLayerStackUp_Body

                If Me.intRowNumber Mod 2 = 0 Then
                    lblLayerPolarity.BackColor = Me.clrBackColorEvenRow
                    lblLayerPolarity.ForeColor = Me.clrForeColorEvenRow
                Else
                    lblLayerPolarity.BackColor = Me.clrBackColorOddRow
                    lblLayerPolarity.ForeColor = Me.clrForeColorOddRow
                End If

                Dim lblLayerScratch As New Label
                lblLayerScratch.Left = Me.lblLayerScratch.Left + 1
                lblLayerScratch.Width = Me.lblLayerScratch.Width - 1
                lblLayerScratch.Top = Me.intVerticalSpacing * Me.intRowNumber
                lblLayerScratch.Height = Me.intLabelHeight
                lblLayerScratch.TextAlign = ContentAlignment.MiddleCenter
                lblLayerScratch.Text = Me.strLayerScratch
                lblLayerScratch.Parent = Me.pnlLayerStackUp_Body

                If Me.intRowNumber Mod 2 = 0 Then
                    lblLayerScratch.BackColor = Me.clrBackColorEvenRow
                    lblLayerScratch.ForeColor = Me.clrForeColorEvenRow
                Else
                    lblLayerScratch.BackColor = Me.clrBackColorOddRow
                    lblLayerScratch.ForeColor = Me.clrForeColorOddRow
                End If
            Next
        Else
            ' Reached only when the first entry is the error marker.
            MessageBox.Show("An error occured while trying to retrieve the Layer StackUp Information.  Please contact TeldeVan Technical Support", "Corrupt StackUp Info", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.pnlLayerStackUp_Body.ResumeLayout()
            Exit Sub
        End If

        Me.pnlLayerStackUp_Body.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Builds one entry per LayerName found under the DFMRules Identify_Layers node, then grows
    ''' each entry by appending " | " and another value. The second pass takes each Layer under
    ''' DFMForms Identify_Layers, finds its entry by Name and appends ComboBox_Text, or "Identified
    ''' Using VMEZ" when that text is empty. The third pass revisits the rules nodes and appends
    ''' LayerType, LayerPolarity and LayerScratch. A finished entry such as "TopCopper | L1 | Signal
    ''' | Positive | 1" therefore has the five parts AddLabels expects.
    ''' </summary>
    Private Function GetLayerStackUpInformation() As Collection(Of String)
        Dim cstrXMLInfo As New Collection(Of String)

        Dim node As XmlNode = Nothing
        Dim doc As New XmlDocument
        Try
            ' A parse failure only shows the parser message; processing continues with whatever
            ' the document holds after the failed load.
            doc.LoadXml(Me.m_XMLString)
        Catch ex As XmlException
            MessageBox.Show(ex.Message)
        End Try


        ' A result equal to the document element is treated as not found, and the pass that
        ' depends on it is skipped.
        Dim nodeFound As XmlNode = XMLReportFile.GetXMLNode(doc, "DFMRules, Identify_Layers")

        If nodeFound IsNot doc.DocumentElement Then
            If nodeFound.HasChildNodes Then
                For Each nodeNext As XmlNode In nodeFound.ChildNodes
                    If nodeNext.HasChildNodes Then
                        For Each nodeChild In nodeNext.ChildNodes
                            ' Only LayerName children seed entries here; sibling values are
                            ' appended in the third pass, once every entry exists.
                            node = nodeChild
                            If node.Name = "LayerName" Then
                                cstrXMLInfo.Add(node.InnerText)
                            End If
                        Next
                    End If
                Next
            End If
        End If

        ' The current index carries across child nodes, so each value node attaches to the entry
        ' chosen by the most recent Name or LayerName node before it; the order of children in the
        ' XML matters.
        Dim strNextLayerDescription As String = ""
        Dim intLayerIndex As Integer = -1

        Dim nodeFoundForms As XmlNode = XMLReportFile.GetXMLNode(doc, "DFMForms, Identify_Layers")
        If nodeFoundForms IsNot doc.DocumentElement Then
            If nodeFoundForms.HasChildNodes Then
                For Each nodeNextForms As XmlNode In nodeFoundForms
                    If nodeNextForms.Name = "Layer" Then
                        If nodeNextForms.HasChildNodes Then
                            For Each nodeChildForms In nodeNextForms.ChildNodes
                                node = nodeChildForms
                                Select Case node.Name
                                    Case "Name"
                                        strNextLayerDescription = node.InnerText
                                        ' If no entry's first part equals this name, the index
                                        ' becomes -1 and a following ComboBox_Text raises the
                                        ' internal error.
                                        intLayerIndex = Me.GetIndexOfLayerDescription(cstrXMLInfo, strNextLayerDescription)
                                    Case "ComboBox_Text"
                                        If node.InnerText <> "" Then
                                            If intLayerIndex <> -1 Then
                                                cstrXMLInfo.Item(intLayerIndex) &= " | " & node.InnerText
                                            Else
                                                MessageBox.Show("Internal error occurred in ""Summary_Layer_StackUp"", please contact TeldeVan Technical Support", "Internal EZPCBQuote Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                ' The marker overwrites the first entry; AddLabels
                                                ' checks only that entry, so the whole result is
                                                ' treated as failed and no rows are drawn.
                                                cstrXMLInfo.Item(0) = "Error"
                                                Return cstrXMLInfo
                                            End If
                                        Else
                                            If Not intLayerIndex = -1 Then
                                                cstrXMLInfo.Item(intLayerIndex) &= " | " & "Identified Using VMEZ"
                                            Else
                                                MessageBox.Show("Internal error occurred in ""Summary_Layer_StackUp"", please contact TeldeVan Technical Support", "Internal EZPCBQuote Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                cstrXMLInfo.Item(0) = "Error"
                                                Return cstrXMLInfo
                                            End If
                                        End If
                                End Select
                            Next
                        End If
                    End If
                Next
            End If
        End If

        ' Unlike the first pass, this one also checks for Nothing before walking the rules nodes.
        If nodeFound IsNot Nothing AndAlso nodeFound IsNot doc.DocumentElement Then
        For Each nodeNext As XmlNode In nodeFound.ChildNodes
            If nodeNext.HasChildNodes Then
                For Each nodeChild In nodeNext.ChildNodes
                    node = nodeChild
                    Select Case node.Name
                        Case "LayerName"
                            strNextLayerDescription = node.InnerText
                            intLayerIndex = Me.GetIndexOfLayerDescription(cstrXMLInfo, strNextLayerDescription)

                        Case "LayerType"
                            If Not intLayerIndex = -1 Then
                                cstrXMLInfo.Item(intLayerIndex) &= " | " & node.InnerText
                            Else
                                MessageBox.Show("Internal error occurred in ""Summary_Layer_StackUp"", please contact TeldeVan Technical Support", "Internal EZPCBQuote Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ' The marker is set here, but the loop keeps going, so later nodes
                                ' still append to their entries.
                                cstrXMLInfo.Item(0) = "Error"
                            End If

                        Case "LayerPolarity"
                            If Not intLayerIndex = -1 Then
                                cstrXMLInfo.Item(intLayerIndex) &= " | " & node.InnerText
                            Else
                                MessageBox.Show("Internal error occurred in ""Summary_Layer_StackUp"", please contact TeldeVan Technical Support", "Internal EZPCBQuote Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                cstrXMLInfo.Item(0) = "Error"
                            End If

                        Case "LayerScratch"
                            If Not intLayerIndex = -1 Then
                                cstrXMLInfo.Item(intLayerIndex) &= " | " & node.InnerText
                            Else
                                MessageBox.Show("Internal error occurred in ""Summary_Layer_StackUp"", please contact TeldeVan Technical Support", "Internal EZPCBQuote Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                cstrXMLInfo.Item(0) = "Error"
                            End If

                    End Select
                Next

            End If
        Next
        End If

        Return cstrXMLInfo
    End Function

    ''' <summary>
    ''' Returns the index of the first entry whose text before the first '|', trimmed, exactly
    ''' equals the given description, or -1 when none does. Matching is case-sensitive and the first
    ''' match wins, so duplicate names resolve to the earlier entry: with entries "TopCopper | L1"
    ''' and "TopCopper", looking up "TopCopper" returns 0.
    ''' </summary>
    Private Function GetIndexOfLayerDescription(ByVal cstrLayerDescriptions As Collection(Of String), _
                                                ByVal strLayerDescription As String) As Integer

        Dim intIndex As Integer = -1

        For Me.intLoop = 0 To cstrLayerDescriptions.Count - 1
            Me.strNext = cstrLayerDescriptions.Item(intLoop)
            Me.astrNextParts = Me.strNext.Split("|"c)
            ' Split returns at least one element, so this check passes for every entry, including
            ' an empty one.
            If Me.astrNextParts.GetUpperBound(0) >= 0 Then
                If Me.astrNextParts(0).Trim = strLayerDescription Then
                    intIndex = Me.intLoop
                    Exit For
                End If
            End If
        Next

        Return intIndex
    End Function
End Class
