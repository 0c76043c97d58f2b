<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgConfig))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tabInfo = New System.Windows.Forms.TabPage()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tabFiles = New System.Windows.Forms.TabPage()
        Me.cbxAccess = New System.Windows.Forms.CheckBox()
        Me.cbxProject = New System.Windows.Forms.CheckBox()
        Me.cbxVisio = New System.Windows.Forms.CheckBox()
        Me.cbxPPT = New System.Windows.Forms.CheckBox()
        Me.cbxWord = New System.Windows.Forms.CheckBox()
        Me.cbxExcel = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.numInterval = New System.Windows.Forms.NumericUpDown()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCustomExtensions = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabMails = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.numDaysBack = New System.Windows.Forms.NumericUpDown()
        Me.cbxInbox = New System.Windows.Forms.CheckBox()
        Me.cbxSent = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tabInfo.SuspendLayout()
        Me.tabFiles.SuspendLayout()
        CType(Me.numInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabMails.SuspendLayout()
        CType(Me.numDaysBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(473, 474)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 28)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(365, 474)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.LinkLabel1)
        Me.tabInfo.Controls.Add(Me.Label7)
        Me.tabInfo.Controls.Add(Me.Label6)
        Me.tabInfo.Location = New System.Drawing.Point(4, 25)
        Me.tabInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Padding = New System.Windows.Forms.Padding(4)
        Me.tabInfo.Size = New System.Drawing.Size(555, 417)
        Me.tabInfo.TabIndex = 1
        Me.tabInfo.Text = "Info"
        Me.tabInfo.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(27, 303)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(248, 17)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.vendor.example/software/journal/"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(27, 37)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(207, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "PrinoLio for Outlook"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(27, 65)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(415, 170)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'tabFiles
        '
        Me.tabFiles.Controls.Add(Me.cbxAccess)
        Me.tabFiles.Controls.Add(Me.cbxProject)
        Me.tabFiles.Controls.Add(Me.cbxVisio)
        Me.tabFiles.Controls.Add(Me.cbxPPT)
        Me.tabFiles.Controls.Add(Me.cbxWord)
        Me.tabFiles.Controls.Add(Me.cbxExcel)
        Me.tabFiles.Controls.Add(Me.Label5)
        Me.tabFiles.Controls.Add(Me.Label4)
        Me.tabFiles.Controls.Add(Me.numInterval)
        Me.tabFiles.Controls.Add(Me.Panel3)
        Me.tabFiles.Controls.Add(Me.txtCustomExtensions)
        Me.tabFiles.Controls.Add(Me.Panel1)
        Me.tabFiles.Controls.Add(Me.Panel2)
        Me.tabFiles.Location = New System.Drawing.Point(4, 25)
        Me.tabFiles.Margin = New System.Windows.Forms.Padding(4)
        Me.tabFiles.Name = "tabFiles"
        Me.tabFiles.Padding = New System.Windows.Forms.Padding(4)
        Me.tabFiles.Size = New System.Drawing.Size(555, 417)
        Me.tabFiles.TabIndex = 0
        Me.tabFiles.Text = "File Extensions"
        Me.tabFiles.UseVisualStyleBackColor = True
        '
        'cbxAccess
        '
        Me.cbxAccess.AutoSize = True
        Me.cbxAccess.Checked = True
        Me.cbxAccess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxAccess.Location = New System.Drawing.Point(149, 113)
        Me.cbxAccess.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxAccess.Name = "cbxAccess"
        Me.cbxAccess.Size = New System.Drawing.Size(75, 21)
        Me.cbxAccess.TabIndex = 11
        Me.cbxAccess.Text = "Access"
        Me.cbxAccess.UseVisualStyleBackColor = True
        '
        'cbxProject
        '
        Me.cbxProject.AutoSize = True
        Me.cbxProject.Checked = True
        Me.cbxProject.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxProject.Location = New System.Drawing.Point(305, 113)
        Me.cbxProject.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxProject.Name = "cbxProject"
        Me.cbxProject.Size = New System.Drawing.Size(74, 21)
        Me.cbxProject.TabIndex = 11
        Me.cbxProject.Text = "Project"
        Me.cbxProject.UseVisualStyleBackColor = True
        '
        'cbxVisio
        '
        Me.cbxVisio.AutoSize = True
        Me.cbxVisio.Checked = True
        Me.cbxVisio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxVisio.Location = New System.Drawing.Point(305, 71)
        Me.cbxVisio.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxVisio.Name = "cbxVisio"
        Me.cbxVisio.Size = New System.Drawing.Size(60, 21)
        Me.cbxVisio.TabIndex = 11
        Me.cbxVisio.Text = "Visio"
        Me.cbxVisio.UseVisualStyleBackColor = True
        '
        'cbxPPT
        '
        Me.cbxPPT.AutoSize = True
        Me.cbxPPT.Checked = True
        Me.cbxPPT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxPPT.Location = New System.Drawing.Point(149, 71)
        Me.cbxPPT.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxPPT.Name = "cbxPPT"
        Me.cbxPPT.Size = New System.Drawing.Size(101, 21)
        Me.cbxPPT.TabIndex = 11
        Me.cbxPPT.Text = "PowerPoint"
        Me.cbxPPT.UseVisualStyleBackColor = True
        '
        'cbxWord
        '
        Me.cbxWord.AutoSize = True
        Me.cbxWord.Checked = True
        Me.cbxWord.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxWord.Location = New System.Drawing.Point(19, 71)
        Me.cbxWord.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxWord.Name = "cbxWord"
        Me.cbxWord.Size = New System.Drawing.Size(64, 21)
        Me.cbxWord.TabIndex = 11
        Me.cbxWord.Text = "Word"
        Me.cbxWord.UseVisualStyleBackColor = True
        '
        'cbxExcel
        '
        Me.cbxExcel.AutoSize = True
        Me.cbxExcel.Checked = True
        Me.cbxExcel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxExcel.Location = New System.Drawing.Point(19, 113)
        Me.cbxExcel.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxExcel.Name = "cbxExcel"
        Me.cbxExcel.Size = New System.Drawing.Size(63, 21)
        Me.cbxExcel.TabIndex = 11
        Me.cbxExcel.Text = "Excel"
        Me.cbxExcel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(301, 364)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Minutes"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(124, 364)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 17)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Update every"
        '
        'numInterval
        '
        Me.numInterval.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numInterval.Location = New System.Drawing.Point(227, 362)
        Me.numInterval.Margin = New System.Windows.Forms.Padding(4)
        Me.numInterval.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.numInterval.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numInterval.Name = "numInterval"
        Me.numInterval.Size = New System.Drawing.Size(67, 22)
        Me.numInterval.TabIndex = 9
        Me.numInterval.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Menu
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Location = New System.Drawing.Point(8, 294)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(536, 37)
        Me.Panel3.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(7, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Service Configuration"
        '
        'txtCustomExtensions
        '
        Me.txtCustomExtensions.Location = New System.Drawing.Point(8, 239)
        Me.txtCustomExtensions.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCustomExtensions.Name = "txtCustomExtensions"
        Me.txtCustomExtensions.Size = New System.Drawing.Size(535, 22)
        Me.txtCustomExtensions.TabIndex = 8
        Me.txtCustomExtensions.Text = "pdf, mm, mmp, vc, vb, cpp"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Menu
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(8, 183)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(536, 37)
        Me.Panel1.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(432, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Custom (Exension Comma Seperated: ico,dat,bas)"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Menu
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(8, 7)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(536, 37)
        Me.Panel2.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label2.Location = New System.Drawing.Point(7, 9)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Microsoft Office"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabFiles)
        Me.TabControl1.Controls.Add(Me.tabMails)
        Me.TabControl1.Controls.Add(Me.tabInfo)
        Me.TabControl1.Location = New System.Drawing.Point(16, 15)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(563, 446)
        Me.TabControl1.TabIndex = 0
        '
        'tabMails
        '
        Me.tabMails.Controls.Add(Me.Label10)
        Me.tabMails.Controls.Add(Me.Label11)
        Me.tabMails.Controls.Add(Me.numDaysBack)
        Me.tabMails.Controls.Add(Me.cbxInbox)
        Me.tabMails.Controls.Add(Me.cbxSent)
        Me.tabMails.Controls.Add(Me.Panel5)
        Me.tabMails.Controls.Add(Me.Panel4)
        Me.tabMails.Location = New System.Drawing.Point(4, 25)
        Me.tabMails.Margin = New System.Windows.Forms.Padding(4)
        Me.tabMails.Name = "tabMails"
        Me.tabMails.Padding = New System.Windows.Forms.Padding(4)
        Me.tabMails.Size = New System.Drawing.Size(555, 417)
        Me.tabMails.TabIndex = 2
        Me.tabMails.Text = "Emails"
        Me.tabMails.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(275, 274)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(143, 17)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "days back from today"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(41, 274)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(149, 17)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Scan Mails dating until"
        '
        'numDaysBack
        '
        Me.numDaysBack.Increment = New Decimal(New Integer() {7, 0, 0, 0})
        Me.numDaysBack.Location = New System.Drawing.Point(200, 272)
        Me.numDaysBack.Margin = New System.Windows.Forms.Padding(4)
        Me.numDaysBack.Maximum = New Decimal(New Integer() {70, 0, 0, 0})
        Me.numDaysBack.Minimum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.numDaysBack.Name = "numDaysBack"
        Me.numDaysBack.Size = New System.Drawing.Size(67, 22)
        Me.numDaysBack.TabIndex = 14
        Me.numDaysBack.Value = New Decimal(New Integer() {14, 0, 0, 0})
        '
        'cbxInbox
        '
        Me.cbxInbox.AutoSize = True
        Me.cbxInbox.Location = New System.Drawing.Point(37, 86)
        Me.cbxInbox.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxInbox.Name = "cbxInbox"
        Me.cbxInbox.Size = New System.Drawing.Size(63, 21)
        Me.cbxInbox.TabIndex = 12
        Me.cbxInbox.Text = "Inbox"
        Me.cbxInbox.UseVisualStyleBackColor = True
        '
        'cbxSent
        '
        Me.cbxSent.AutoSize = True
        Me.cbxSent.Location = New System.Drawing.Point(37, 128)
        Me.cbxSent.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxSent.Name = "cbxSent"
        Me.cbxSent.Size = New System.Drawing.Size(96, 21)
        Me.cbxSent.TabIndex = 13
        Me.cbxSent.Text = "Sent Items"
        Me.cbxSent.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Menu
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Location = New System.Drawing.Point(8, 188)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(536, 37)
        Me.Panel5.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label9.Location = New System.Drawing.Point(7, 9)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(190, 20)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Service Configuration"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Menu
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Location = New System.Drawing.Point(12, 25)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(536, 37)
        Me.Panel4.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label8.Location = New System.Drawing.Point(7, 9)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(158, 20)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Microsoft Outlook"
        '
        'dlgConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(595, 517)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.TabControl1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "dlgConfig"
        Me.Text = "PrinoLio Configuration"
        Me.tabInfo.ResumeLayout(False)
        Me.tabInfo.PerformLayout()
        Me.tabFiles.ResumeLayout(False)
        Me.tabFiles.PerformLayout()
        CType(Me.numInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabMails.ResumeLayout(False)
        Me.tabMails.PerformLayout()
        CType(Me.numDaysBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tabInfo As System.Windows.Forms.TabPage
    Friend WithEvents tabFiles As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents numInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCustomExtensions As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents cbxAccess As System.Windows.Forms.CheckBox
    Friend WithEvents cbxProject As System.Windows.Forms.CheckBox
    Friend WithEvents cbxVisio As System.Windows.Forms.CheckBox
    Friend WithEvents cbxPPT As System.Windows.Forms.CheckBox
    Friend WithEvents cbxWord As System.Windows.Forms.CheckBox
    Friend WithEvents cbxExcel As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tabMails As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents numDaysBack As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbxInbox As System.Windows.Forms.CheckBox
    Friend WithEvents cbxSent As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
