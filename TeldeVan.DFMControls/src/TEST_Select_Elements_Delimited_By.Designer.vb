<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TEST_Select_Elements_Delimited_By
    Inherits DFMUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLayerNumberForPolygon = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboInside = New System.Windows.Forms.ComboBox()
        Me.cboElementTypes = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSelectionLayers = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSelectElements = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Location = New System.Drawing.Point(0, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(380, 110)
        Me.Panel1.TabIndex = 33
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(18, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(300, 32)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "This tests the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """Select Elements Delimited By"" DFM Rule."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(18, 56)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(214, 30)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Make appropriate selectoins." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Then click on ""Select Elements""."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 125)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 26)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Layer Number" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For Polygon"
        '
        'txtLayerNumberForPolygon
        '
        Me.txtLayerNumberForPolygon.Location = New System.Drawing.Point(5, 154)
        Me.txtLayerNumberForPolygon.Name = "txtLayerNumberForPolygon"
        Me.txtLayerNumberForPolygon.Size = New System.Drawing.Size(70, 20)
        Me.txtLayerNumberForPolygon.TabIndex = 35
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(78, 137)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Inside?"
        '
        'cboInside
        '
        Me.cboInside.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInside.FormattingEnabled = True
        Me.cboInside.Items.AddRange(New Object() {"True", "False"})
        Me.cboInside.Location = New System.Drawing.Point(81, 154)
        Me.cboInside.Name = "cboInside"
        Me.cboInside.Size = New System.Drawing.Size(66, 21)
        Me.cboInside.TabIndex = 37
        '
        'cboElementTypes
        '
        Me.cboElementTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElementTypes.FormattingEnabled = True
        Me.cboElementTypes.Items.AddRange(New Object() {"Any", "Pads", "Traces", "Arcs", "Polygons", "Text", "Routing Paths", "Orthogonals", "Verticals", "Horizontals", "45-Degree", "Non-Orthogonals", "Shape C", "Shape S", "Shape R", "Shape O", "Shape Q", "Shape D", "Shape H", "Shape T", "Shape E", "Shape N", "Shape M", "Shape F", "Shape ?", "Invalid P" & _
                    "olygons", "Open Paths", "Closed Paths", "No Lead-In", "Net Midpoints", "Net Endpoints"})
        Me.cboElementTypes.Location = New System.Drawing.Point(153, 154)
        Me.cboElementTypes.Name = "cboElementTypes"
        Me.cboElementTypes.Size = New System.Drawing.Size(129, 21)
        Me.cboElementTypes.TabIndex = 39
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(150, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Element Types"
        '
        'txtSelectionLayers
        '
        Me.txtSelectionLayers.Location = New System.Drawing.Point(288, 155)
        Me.txtSelectionLayers.Name = "txtSelectionLayers"
        Me.txtSelectionLayers.Size = New System.Drawing.Size(88, 20)
        Me.txtSelectionLayers.TabIndex = 41
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(285, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Selection Layers"
        '
        'btnSelectElements
        '
        Me.btnSelectElements.Location = New System.Drawing.Point(153, 218)
        Me.btnSelectElements.Name = "btnSelectElements"
        Me.btnSelectElements.Size = New System.Drawing.Size(119, 23)
        Me.btnSelectElements.TabIndex = 42
        Me.btnSelectElements.Text = "&Select Elements"
        Me.btnSelectElements.UseVisualStyleBackColor = True
        '
        'TEST_Select_Elements_Delimited_By
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnSelectElements)
        Me.Controls.Add(Me.txtSelectionLayers)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboElementTypes)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboInside)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLayerNumberForPolygon)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "TEST_Select_Elements_Delimited_By"
        Me.Tag = "DFM.Test"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLayerNumberForPolygon As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboInside As System.Windows.Forms.ComboBox
    Friend WithEvents cboElementTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSelectionLayers As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnSelectElements As System.Windows.Forms.Button

End Class
