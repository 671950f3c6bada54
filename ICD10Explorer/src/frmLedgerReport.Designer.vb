<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLedgerReport
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdClear = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.lvwDoctors = New System.Windows.Forms.ListView
        Me.Doctor = New System.Windows.Forms.ColumnHeader
        Me.DrName = New System.Windows.Forms.ColumnHeader
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkSort = New System.Windows.Forms.CheckBox
        Me.chkTop80 = New System.Windows.Forms.CheckBox
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pbar1 = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdCancel)
        Me.GroupBox2.Controls.Add(Me.cmdOk)
        Me.GroupBox2.Location = New System.Drawing.Point(304, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(100, 79)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(13, 44)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(74, 24)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(13, 14)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(74, 24)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdClear)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lvwDoctors)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkSort)
        Me.GroupBox1.Controls.Add(Me.chkTop80)
        Me.GroupBox1.Controls.Add(Me.txtTo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtFrom)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(285, 292)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Options"
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(213, 129)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(51, 21)
        Me.cmdClear.TabIndex = 9
        Me.cmdClear.Text = "Clear All"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Selected Doctors"
        '
        'lvwDoctors
        '
        Me.lvwDoctors.CheckBoxes = True
        Me.lvwDoctors.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Doctor, Me.DrName})
        Me.lvwDoctors.FullRowSelect = True
        Me.lvwDoctors.GridLines = True
        Me.lvwDoctors.HideSelection = False
        Me.lvwDoctors.LabelWrap = False
        Me.lvwDoctors.Location = New System.Drawing.Point(13, 153)
        Me.lvwDoctors.MultiSelect = False
        Me.lvwDoctors.Name = "lvwDoctors"
        Me.lvwDoctors.Size = New System.Drawing.Size(252, 133)
        Me.lvwDoctors.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwDoctors.TabIndex = 7
        Me.lvwDoctors.TabStop = False
        Me.lvwDoctors.UseCompatibleStateImageBehavior = False
        Me.lvwDoctors.View = System.Windows.Forms.View.Details
        '
        'Doctor
        '
        Me.Doctor.Text = "Doctor"
        Me.Doctor.Width = 50
        '
        'DrName
        '
        Me.DrName.Text = "Name"
        Me.DrName.Width = 180
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "From"
        '
        'chkSort
        '
        Me.chkSort.AutoSize = True
        Me.chkSort.Location = New System.Drawing.Point(13, 103)
        Me.chkSort.Name = "chkSort"
        Me.chkSort.Size = New System.Drawing.Size(147, 17)
        Me.chkSort.TabIndex = 5
        Me.chkSort.Text = "Sort By Frequency of Use"
        Me.chkSort.UseVisualStyleBackColor = True
        '
        'chkTop80
        '
        Me.chkTop80.AutoSize = True
        Me.chkTop80.Location = New System.Drawing.Point(13, 80)
        Me.chkTop80.Name = "chkTop80"
        Me.chkTop80.Size = New System.Drawing.Size(253, 17)
        Me.chkTop80.TabIndex = 4
        Me.chkTop80.Text = "Restrict Report to Top 80 Most Used Diagnoses"
        Me.chkTop80.UseVisualStyleBackColor = True
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(152, 39)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(74, 20)
        Me.txtTo.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(126, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "To"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(46, 39)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(74, 20)
        Me.txtFrom.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date Range"
        '
        'pbar1
        '
        Me.pbar1.Location = New System.Drawing.Point(304, 131)
        Me.pbar1.Name = "pbar1"
        Me.pbar1.Size = New System.Drawing.Size(98, 18)
        Me.pbar1.TabIndex = 4
        Me.pbar1.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(302, 115)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(53, 13)
        Me.lblProgress.TabIndex = 5
        Me.lblProgress.Text = "0 Percent"
        Me.lblProgress.Visible = False
        '
        'frmLedgerReport
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(416, 317)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.pbar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "frmLedgerReport"
        Me.ShowInTaskbar = False
        Me.Text = "Ledger Diagnosis Report"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkSort As System.Windows.Forms.CheckBox
    Friend WithEvents chkTop80 As System.Windows.Forms.CheckBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lvwDoctors As System.Windows.Forms.ListView
    Friend WithEvents Doctor As System.Windows.Forms.ColumnHeader
    Friend WithEvents DrName As System.Windows.Forms.ColumnHeader
End Class
