<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPreviewNoChart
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintPreviewNoChart))
        Me.pnlView = New System.Windows.Forms.Panel()
        Me.picView = New System.Windows.Forms.PictureBox()
        Me.dlgPrint = New System.Windows.Forms.PrintDialog()
        Me.prdEntire = New System.Drawing.Printing.PrintDocument()
        Me.dlgPreview = New System.Windows.Forms.PrintPreviewDialog()
        Me.prdPages = New System.Drawing.Printing.PrintDocument()
        Me.stripReport = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.txtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdFindFirst = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdFindNext = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.cboPage = New System.Windows.Forms.ToolStripComboBox()
        Me.cmdPgFirst = New System.Windows.Forms.ToolStripButton()
        Me.cmdPgPrev = New System.Windows.Forms.ToolStripButton()
        Me.cmdPgNext = New System.Windows.Forms.ToolStripButton()
        Me.cmdPgLast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.pnlView.SuspendLayout()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stripReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlView
        '
        Me.pnlView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlView.AutoScroll = True
        Me.pnlView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlView.Controls.Add(Me.picView)
        Me.pnlView.Location = New System.Drawing.Point(9, 33)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Size = New System.Drawing.Size(801, 498)
        Me.pnlView.TabIndex = 2
        '
        'picView
        '
        Me.picView.BackColor = System.Drawing.Color.White
        Me.picView.Location = New System.Drawing.Point(0, 0)
        Me.picView.Name = "picView"
        Me.picView.Size = New System.Drawing.Size(487, 438)
        Me.picView.TabIndex = 11
        Me.picView.TabStop = False
        '
        'dlgPrint
        '
        Me.dlgPrint.UseEXDialog = True
        '
        'dlgPreview
        '
        Me.dlgPreview.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.dlgPreview.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.dlgPreview.ClientSize = New System.Drawing.Size(400, 300)
        Me.dlgPreview.Enabled = True
        Me.dlgPreview.Icon = CType(resources.GetObject("dlgPreview.Icon"), System.Drawing.Icon)
        Me.dlgPreview.Name = "dlgPreview"
        Me.dlgPreview.Visible = False
        '
        'stripReport
        '
        Me.stripReport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.txtSearch, Me.ToolStripSeparator8, Me.cmdFindFirst, Me.ToolStripSeparator9, Me.cmdFindNext, Me.ToolStripSeparator3, Me.ToolStripSeparator7, Me.cmdZoomIn, Me.ToolStripSeparator10, Me.cmdZoomOut, Me.ToolStripSeparator4, Me.ToolStripSeparator6, Me.ToolStripLabel3, Me.cboPage, Me.cmdPgFirst, Me.cmdPgPrev, Me.cmdPgNext, Me.cmdPgLast, Me.ToolStripSeparator5, Me.ToolStripSeparator11, Me.cmdPrint, Me.ToolStripSeparator12, Me.cmdCancel})
        Me.stripReport.Location = New System.Drawing.Point(0, 0)
        Me.stripReport.Name = "stripReport"
        Me.stripReport.Size = New System.Drawing.Size(820, 25)
        Me.stripReport.TabIndex = 9
        Me.stripReport.Text = "ToolStrip2"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(40, 22)
        Me.ToolStripLabel2.Text = "Search"
        '
        'txtSearch
        '
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(100, 25)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'cmdFindFirst
        '
        Me.cmdFindFirst.Enabled = False
        Me.cmdFindFirst.Image = CType(resources.GetObject("cmdFindFirst.Image"), System.Drawing.Image)
        Me.cmdFindFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFindFirst.Name = "cmdFindFirst"
        Me.cmdFindFirst.Size = New System.Drawing.Size(48, 22)
        Me.cmdFindFirst.Text = "First"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'cmdFindNext
        '
        Me.cmdFindNext.Enabled = False
        Me.cmdFindNext.Image = CType(resources.GetObject("cmdFindNext.Image"), System.Drawing.Image)
        Me.cmdFindNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFindNext.Name = "cmdFindNext"
        Me.cmdFindNext.Size = New System.Drawing.Size(50, 22)
        Me.cmdFindNext.Text = "Next"
        Me.cmdFindNext.ToolTipText = "Next"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'cmdZoomIn
        '
        Me.cmdZoomIn.Image = CType(resources.GetObject("cmdZoomIn.Image"), System.Drawing.Image)
        Me.cmdZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomIn.Name = "cmdZoomIn"
        Me.cmdZoomIn.Size = New System.Drawing.Size(37, 22)
        Me.cmdZoomIn.Text = "In"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'cmdZoomOut
        '
        Me.cmdZoomOut.Image = CType(resources.GetObject("cmdZoomOut.Image"), System.Drawing.Image)
        Me.cmdZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdZoomOut.Name = "cmdZoomOut"
        Me.cmdZoomOut.Size = New System.Drawing.Size(45, 22)
        Me.cmdZoomOut.Text = "Out"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(31, 22)
        Me.ToolStripLabel3.Text = "Page"
        '
        'cboPage
        '
        Me.cboPage.Name = "cboPage"
        Me.cboPage.Size = New System.Drawing.Size(75, 25)
        '
        'cmdPgFirst
        '
        Me.cmdPgFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdPgFirst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdPgFirst.Image = CType(resources.GetObject("cmdPgFirst.Image"), System.Drawing.Image)
        Me.cmdPgFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPgFirst.Name = "cmdPgFirst"
        Me.cmdPgFirst.Size = New System.Drawing.Size(27, 22)
        Me.cmdPgFirst.Text = "|<"
        '
        'cmdPgPrev
        '
        Me.cmdPgPrev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdPgPrev.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdPgPrev.Image = CType(resources.GetObject("cmdPgPrev.Image"), System.Drawing.Image)
        Me.cmdPgPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPgPrev.Name = "cmdPgPrev"
        Me.cmdPgPrev.Size = New System.Drawing.Size(23, 22)
        Me.cmdPgPrev.Text = "<"
        '
        'cmdPgNext
        '
        Me.cmdPgNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdPgNext.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdPgNext.Image = CType(resources.GetObject("cmdPgNext.Image"), System.Drawing.Image)
        Me.cmdPgNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPgNext.Name = "cmdPgNext"
        Me.cmdPgNext.Size = New System.Drawing.Size(23, 22)
        Me.cmdPgNext.Text = ">"
        '
        'cmdPgLast
        '
        Me.cmdPgLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdPgLast.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdPgLast.Image = CType(resources.GetObject("cmdPgLast.Image"), System.Drawing.Image)
        Me.cmdPgLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPgLast.Name = "cmdPgLast"
        Me.cmdPgLast.Size = New System.Drawing.Size(27, 22)
        Me.cmdPgLast.Text = ">|"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'cmdPrint
        '
        Me.cmdPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(33, 22)
        Me.cmdPrint.Text = "Print"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'cmdCancel
        '
        Me.cmdCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(43, 22)
        Me.cmdCancel.Text = "Cancel"
        '
        'frmPrintPreviewNoChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 538)
        Me.Controls.Add(Me.stripReport)
        Me.Controls.Add(Me.pnlView)
        Me.Name = "frmPrintPreviewNoChart"
        Me.Text = "frmPrintPreview"
        Me.pnlView.ResumeLayout(False)
        CType(Me.picView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stripReport.ResumeLayout(False)
        Me.stripReport.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlView As System.Windows.Forms.Panel
    Friend WithEvents dlgPrint As System.Windows.Forms.PrintDialog
    Friend WithEvents prdEntire As System.Drawing.Printing.PrintDocument
    Friend WithEvents dlgPreview As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents prdPages As System.Drawing.Printing.PrintDocument
    Friend WithEvents stripReport As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdFindFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdFindNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboPage As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cmdPgFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPgPrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPgNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPgLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents picView As System.Windows.Forms.PictureBox
End Class
