<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TPEL_Review_Pick_And_Place
    Inherits TeldeVan.DFMControls.DFMUserControl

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
        Me.pnlReviewPickAndPlace_Top = New System.Windows.Forms.Panel()
        Me.btnBackREFDES = New System.Windows.Forms.Button()
        Me.btnFirstREFDES = New System.Windows.Forms.Button()
        Me.btnNextREFDES = New System.Windows.Forms.Button()
        Me.btnLastREFDES = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboREFDES = New System.Windows.Forms.ComboBox()
        Me.cboSelectCSVFileToImport = New System.Windows.Forms.ComboBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSaveChanges = New System.Windows.Forms.Button()
        Me.btnRestoreOriginalValues = New System.Windows.Forms.Button()
        Me.txtDesignName = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboSYM_MIRROR = New System.Windows.Forms.ComboBox()
        Me.cboSYM_ROTATE = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSYM_Y = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSYM_X = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCOMP_PACKAGE = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCOMP_TOL = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCOMP_VALUE = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCOMP_DEVICE_TYPE = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtREFDES = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.pnlReviewPickAndPlace_Top.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlReviewPickAndPlace_Top
        '
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.btnBackREFDES)
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.btnFirstREFDES)
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.btnNextREFDES)
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.btnLastREFDES)
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.Label2)
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.cboREFDES)
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.cboSelectCSVFileToImport)
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.btnBrowse)
        Me.pnlReviewPickAndPlace_Top.Controls.Add(Me.Label1)
        Me.pnlReviewPickAndPlace_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlReviewPickAndPlace_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlReviewPickAndPlace_Top.Name = "pnlReviewPickAndPlace_Top"
        Me.pnlReviewPickAndPlace_Top.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlReviewPickAndPlace_Top.Size = New System.Drawing.Size(380, 94)
        Me.pnlReviewPickAndPlace_Top.TabIndex = 0
        '
        'btnBackREFDES
        '
        Me.btnBackREFDES.Location = New System.Drawing.Point(67, 64)
        Me.btnBackREFDES.Name = "btnBackREFDES"
        Me.btnBackREFDES.Size = New System.Drawing.Size(51, 23)
        Me.btnBackREFDES.TabIndex = 9
        Me.btnBackREFDES.Text = "Back"
        Me.btnBackREFDES.UseVisualStyleBackColor = True
        '
        'btnFirstREFDES
        '
        Me.btnFirstREFDES.Location = New System.Drawing.Point(11, 64)
        Me.btnFirstREFDES.Name = "btnFirstREFDES"
        Me.btnFirstREFDES.Size = New System.Drawing.Size(51, 23)
        Me.btnFirstREFDES.TabIndex = 8
        Me.btnFirstREFDES.Text = "First"
        Me.btnFirstREFDES.UseVisualStyleBackColor = True
        '
        'btnNextREFDES
        '
        Me.btnNextREFDES.Location = New System.Drawing.Point(263, 63)
        Me.btnNextREFDES.Name = "btnNextREFDES"
        Me.btnNextREFDES.Size = New System.Drawing.Size(51, 23)
        Me.btnNextREFDES.TabIndex = 7
        Me.btnNextREFDES.Text = "Next"
        Me.btnNextREFDES.UseVisualStyleBackColor = True
        '
        'btnLastREFDES
        '
        Me.btnLastREFDES.Location = New System.Drawing.Point(320, 63)
        Me.btnLastREFDES.Name = "btnLastREFDES"
        Me.btnLastREFDES.Size = New System.Drawing.Size(51, 23)
        Me.btnLastREFDES.TabIndex = 6
        Me.btnLastREFDES.Text = "Last"
        Me.btnLastREFDES.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(124, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Go To REFDES"
        '
        'cboREFDES
        '
        Me.cboREFDES.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboREFDES.DropDownWidth = 171
        Me.cboREFDES.FormattingEnabled = True
        Me.cboREFDES.Location = New System.Drawing.Point(124, 65)
        Me.cboREFDES.Name = "cboREFDES"
        Me.cboREFDES.Size = New System.Drawing.Size(133, 21)
        Me.cboREFDES.TabIndex = 4
        '
        'cboSelectCSVFileToImport
        '
        Me.cboSelectCSVFileToImport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectCSVFileToImport.FormattingEnabled = True
        Me.cboSelectCSVFileToImport.Location = New System.Drawing.Point(11, 21)
        Me.cboSelectCSVFileToImport.Name = "cboSelectCSVFileToImport"
        Me.cboSelectCSVFileToImport.Size = New System.Drawing.Size(290, 21)
        Me.cboSelectCSVFileToImport.TabIndex = 3
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(307, 20)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(64, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select .CSV File To Import"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnSaveChanges)
        Me.Panel1.Controls.Add(Me.btnRestoreOriginalValues)
        Me.Panel1.Controls.Add(Me.txtDesignName)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.cboSYM_MIRROR)
        Me.Panel1.Controls.Add(Me.cboSYM_ROTATE)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtSYM_Y)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtSYM_X)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtCOMP_PACKAGE)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtCOMP_TOL)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtCOMP_VALUE)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtCOMP_DEVICE_TYPE)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtREFDES)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 94)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.Panel1.Size = New System.Drawing.Size(380, 228)
        Me.Panel1.TabIndex = 1
        '
        'btnSaveChanges
        '
        Me.btnSaveChanges.Location = New System.Drawing.Point(276, 197)
        Me.btnSaveChanges.Name = "btnSaveChanges"
        Me.btnSaveChanges.Size = New System.Drawing.Size(92, 23)
        Me.btnSaveChanges.TabIndex = 23
        Me.btnSaveChanges.Text = "Save Changes"
        Me.btnSaveChanges.UseVisualStyleBackColor = True
        '
        'btnRestoreOriginalValues
        '
        Me.btnRestoreOriginalValues.Location = New System.Drawing.Point(127, 197)
        Me.btnRestoreOriginalValues.Name = "btnRestoreOriginalValues"
        Me.btnRestoreOriginalValues.Size = New System.Drawing.Size(139, 23)
        Me.btnRestoreOriginalValues.TabIndex = 22
        Me.btnRestoreOriginalValues.Text = "Restore Original Values"
        Me.btnRestoreOriginalValues.UseVisualStyleBackColor = True
        '
        'txtDesignName
        '
        Me.txtDesignName.Location = New System.Drawing.Point(11, 19)
        Me.txtDesignName.Name = "txtDesignName"
        Me.txtDesignName.Size = New System.Drawing.Size(359, 20)
        Me.txtDesignName.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 13)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Design Name"
        '
        'cboSYM_MIRROR
        '
        Me.cboSYM_MIRROR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSYM_MIRROR.FormattingEnabled = True
        Me.cboSYM_MIRROR.Items.AddRange(New Object() {"NO", "YES"})
        Me.cboSYM_MIRROR.Location = New System.Drawing.Point(276, 154)
        Me.cboSYM_MIRROR.Name = "cboSYM_MIRROR"
        Me.cboSYM_MIRROR.Size = New System.Drawing.Size(92, 21)
        Me.cboSYM_MIRROR.TabIndex = 18
        '
        'cboSYM_ROTATE
        '
        Me.cboSYM_ROTATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSYM_ROTATE.FormattingEnabled = True
        Me.cboSYM_ROTATE.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cboSYM_ROTATE.Location = New System.Drawing.Point(174, 154)
        Me.cboSYM_ROTATE.Name = "cboSYM_ROTATE"
        Me.cboSYM_ROTATE.Size = New System.Drawing.Size(92, 21)
        Me.cboSYM_ROTATE.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(273, 138)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "SYM_MIRROR"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(171, 138)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "SYM_ROTATE"
        '
        'txtSYM_Y
        '
        Me.txtSYM_Y.Location = New System.Drawing.Point(92, 154)
        Me.txtSYM_Y.Name = "txtSYM_Y"
        Me.txtSYM_Y.Size = New System.Drawing.Size(76, 20)
        Me.txtSYM_Y.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(89, 138)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "SYM_Y"
        '
        'txtSYM_X
        '
        Me.txtSYM_X.Location = New System.Drawing.Point(10, 154)
        Me.txtSYM_X.Name = "txtSYM_X"
        Me.txtSYM_X.Size = New System.Drawing.Size(76, 20)
        Me.txtSYM_X.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "SYM_X"
        '
        'txtCOMP_PACKAGE
        '
        Me.txtCOMP_PACKAGE.Location = New System.Drawing.Point(237, 111)
        Me.txtCOMP_PACKAGE.Name = "txtCOMP_PACKAGE"
        Me.txtCOMP_PACKAGE.Size = New System.Drawing.Size(133, 20)
        Me.txtCOMP_PACKAGE.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(234, 95)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "COMP_PACKAGE"
        '
        'txtCOMP_TOL
        '
        Me.txtCOMP_TOL.Location = New System.Drawing.Point(127, 111)
        Me.txtCOMP_TOL.Name = "txtCOMP_TOL"
        Me.txtCOMP_TOL.Size = New System.Drawing.Size(104, 20)
        Me.txtCOMP_TOL.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(124, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "COMP_TOL"
        '
        'txtCOMP_VALUE
        '
        Me.txtCOMP_VALUE.Location = New System.Drawing.Point(10, 111)
        Me.txtCOMP_VALUE.Name = "txtCOMP_VALUE"
        Me.txtCOMP_VALUE.Size = New System.Drawing.Size(108, 20)
        Me.txtCOMP_VALUE.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 95)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "COMP_VALUE"
        '
        'txtCOMP_DEVICE_TYPE
        '
        Me.txtCOMP_DEVICE_TYPE.Location = New System.Drawing.Point(127, 68)
        Me.txtCOMP_DEVICE_TYPE.Name = "txtCOMP_DEVICE_TYPE"
        Me.txtCOMP_DEVICE_TYPE.Size = New System.Drawing.Size(243, 20)
        Me.txtCOMP_DEVICE_TYPE.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(124, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "COMP_DEVICE_TYPE"
        '
        'txtREFDES
        '
        Me.txtREFDES.Location = New System.Drawing.Point(10, 68)
        Me.txtREFDES.Name = "txtREFDES"
        Me.txtREFDES.Size = New System.Drawing.Size(108, 20)
        Me.txtREFDES.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "REFDES"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(11, 197)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(54, 23)
        Me.btnDelete.TabIndex = 24
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(71, 197)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(50, 23)
        Me.btnAdd.TabIndex = 25
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'TPEL_Review_Pick_And_Place
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlReviewPickAndPlace_Top)
        Me.Name = "TPEL_Review_Pick_And_Place"
        Me.Tag = "TouchPad.Common"
        Me.pnlReviewPickAndPlace_Top.ResumeLayout(False)
        Me.pnlReviewPickAndPlace_Top.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlReviewPickAndPlace_Top As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents cboSelectCSVFileToImport As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboREFDES As System.Windows.Forms.ComboBox
    Friend WithEvents btnBackREFDES As System.Windows.Forms.Button
    Friend WithEvents btnFirstREFDES As System.Windows.Forms.Button
    Friend WithEvents btnNextREFDES As System.Windows.Forms.Button
    Friend WithEvents btnLastREFDES As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtREFDES As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCOMP_DEVICE_TYPE As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCOMP_PACKAGE As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCOMP_TOL As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCOMP_VALUE As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtSYM_Y As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSYM_X As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboSYM_MIRROR As System.Windows.Forms.ComboBox
    Friend WithEvents cboSYM_ROTATE As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnRestoreOriginalValues As System.Windows.Forms.Button
    Friend WithEvents txtDesignName As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveChanges As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnDelete As Button
End Class
