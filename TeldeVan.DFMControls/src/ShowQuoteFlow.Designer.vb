<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowQuoteFlow
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShowQuoteFlow))
        Me.pnlHelp = New System.Windows.Forms.Panel()
        Me.tcHelp = New System.Windows.Forms.TabControl()
        Me.tpUploadJob = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tpReceiveQuote = New System.Windows.Forms.TabPage()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.tpPlaceOrder = New System.Windows.Forms.TabPage()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.tpJobToPCBShop = New System.Windows.Forms.TabPage()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.tpReceiveOrder = New System.Windows.Forms.TabPage()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.pnlHelp.SuspendLayout()
        Me.tcHelp.SuspendLayout()
        Me.tpUploadJob.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpReceiveQuote.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPlaceOrder.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpJobToPCBShop.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpReceiveOrder.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHelp
        '
        Me.pnlHelp.AutoScroll = True
        Me.pnlHelp.Controls.Add(Me.tcHelp)
        Me.pnlHelp.Controls.Add(Me.pnlBottom)
        Me.pnlHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHelp.Location = New System.Drawing.Point(0, 0)
        Me.pnlHelp.Name = "pnlHelp"
        Me.pnlHelp.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlHelp.Size = New System.Drawing.Size(534, 582)
        Me.pnlHelp.TabIndex = 0
        '
        'tcHelp
        '
        Me.tcHelp.Controls.Add(Me.tpUploadJob)
        Me.tcHelp.Controls.Add(Me.tpReceiveQuote)
        Me.tcHelp.Controls.Add(Me.tpPlaceOrder)
        Me.tcHelp.Controls.Add(Me.tpJobToPCBShop)
        Me.tcHelp.Controls.Add(Me.tpReceiveOrder)
        Me.tcHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcHelp.Location = New System.Drawing.Point(10, 10)
        Me.tcHelp.Name = "tcHelp"
        Me.tcHelp.SelectedIndex = 0
        Me.tcHelp.Size = New System.Drawing.Size(514, 532)
        Me.tcHelp.TabIndex = 1
        '
        'tpUploadJob
        '
        Me.tpUploadJob.Controls.Add(Me.PictureBox1)
        Me.tpUploadJob.Location = New System.Drawing.Point(4, 22)
        Me.tpUploadJob.Name = "tpUploadJob"
        Me.tpUploadJob.Padding = New System.Windows.Forms.Padding(3)
        Me.tpUploadJob.Size = New System.Drawing.Size(506, 506)
        Me.tpUploadJob.TabIndex = 0
        Me.tpUploadJob.Text = "Upload Job"
        Me.tpUploadJob.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(500, 500)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'tpReceiveQuote
        '
        Me.tpReceiveQuote.Controls.Add(Me.PictureBox2)
        Me.tpReceiveQuote.Location = New System.Drawing.Point(4, 22)
        Me.tpReceiveQuote.Name = "tpReceiveQuote"
        Me.tpReceiveQuote.Padding = New System.Windows.Forms.Padding(3)
        Me.tpReceiveQuote.Size = New System.Drawing.Size(506, 506)
        Me.tpReceiveQuote.TabIndex = 1
        Me.tpReceiveQuote.Text = "Receive Quote"
        Me.tpReceiveQuote.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(500, 500)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'tpPlaceOrder
        '
        Me.tpPlaceOrder.Controls.Add(Me.PictureBox3)
        Me.tpPlaceOrder.Location = New System.Drawing.Point(4, 22)
        Me.tpPlaceOrder.Name = "tpPlaceOrder"
        Me.tpPlaceOrder.Size = New System.Drawing.Size(506, 506)
        Me.tpPlaceOrder.TabIndex = 2
        Me.tpPlaceOrder.Text = "Place Order"
        Me.tpPlaceOrder.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(506, 506)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 0
        Me.PictureBox3.TabStop = False
        '
        'tpJobToPCBShop
        '
        Me.tpJobToPCBShop.Controls.Add(Me.PictureBox4)
        Me.tpJobToPCBShop.Location = New System.Drawing.Point(4, 22)
        Me.tpJobToPCBShop.Name = "tpJobToPCBShop"
        Me.tpJobToPCBShop.Size = New System.Drawing.Size(506, 506)
        Me.tpJobToPCBShop.TabIndex = 3
        Me.tpJobToPCBShop.Text = "Job To PCB Shop"
        Me.tpJobToPCBShop.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(506, 506)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 1
        Me.PictureBox4.TabStop = False
        '
        'tpReceiveOrder
        '
        Me.tpReceiveOrder.Controls.Add(Me.PictureBox5)
        Me.tpReceiveOrder.Location = New System.Drawing.Point(4, 22)
        Me.tpReceiveOrder.Name = "tpReceiveOrder"
        Me.tpReceiveOrder.Size = New System.Drawing.Size(506, 506)
        Me.tpReceiveOrder.TabIndex = 4
        Me.tpReceiveOrder.Text = "Receive Order"
        Me.tpReceiveOrder.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        Me.PictureBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(506, 506)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 1
        Me.PictureBox5.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnPrevious)
        Me.pnlBottom.Controls.Add(Me.btnNext)
        Me.pnlBottom.Controls.Add(Me.btnClose)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(10, 542)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(514, 30)
        Me.pnlBottom.TabIndex = 0
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(178, 4)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(75, 23)
        Me.btnPrevious.TabIndex = 2
        Me.btnPrevious.Text = "&Previous"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(259, 4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "&Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(434, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(76, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'ShowQuoteFlow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 582)
        Me.Controls.Add(Me.pnlHelp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ShowQuoteFlow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quote and Order Process"
        Me.pnlHelp.ResumeLayout(False)
        Me.tcHelp.ResumeLayout(False)
        Me.tpUploadJob.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpReceiveQuote.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPlaceOrder.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpJobToPCBShop.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpReceiveOrder.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHelp As System.Windows.Forms.Panel
	Friend WithEvents pnlBottom As System.Windows.Forms.Panel
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents tcHelp As System.Windows.Forms.TabControl
	Friend WithEvents tpUploadJob As System.Windows.Forms.TabPage
	Friend WithEvents tpReceiveQuote As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents tpPlaceOrder As System.Windows.Forms.TabPage
    Friend WithEvents tpJobToPCBShop As System.Windows.Forms.TabPage
    Friend WithEvents tpReceiveOrder As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button

End Class
