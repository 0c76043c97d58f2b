<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgJournal
  Inherits System.Windows.Forms.Form

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgJournal))
    Me.Label2 = New System.Windows.Forms.Label()
    Me.lbFiles = New System.Windows.Forms.ListBox()
    Me.timerTrigger = New System.Windows.Forms.Timer(Me.components)
    Me.notifyIconIdle = New System.Windows.Forms.NotifyIcon(Me.components)
    Me.btnHide = New System.Windows.Forms.Button()
    Me.btnClose = New System.Windows.Forms.Button()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.btnJournal = New System.Windows.Forms.Button()
    Me.btnConfig = New System.Windows.Forms.Button()
    Me.NotifyIconWorking = New System.Windows.Forms.NotifyIcon(Me.components)
    Me.btnTest = New System.Windows.Forms.Button()
    Me.btnGetMails = New System.Windows.Forms.Button()
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.SystemColors.GrayText
    Me.Label2.Location = New System.Drawing.Point(7, 9)
    Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(122, 20)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "Last changes"
    '
    'lbFiles
    '
    Me.lbFiles.BackColor = System.Drawing.SystemColors.Window
    Me.lbFiles.FormattingEnabled = True
    Me.lbFiles.ItemHeight = 16
    Me.lbFiles.Location = New System.Drawing.Point(16, 57)
    Me.lbFiles.Margin = New System.Windows.Forms.Padding(4)
    Me.lbFiles.Name = "lbFiles"
    Me.lbFiles.ScrollAlwaysVisible = True
    Me.lbFiles.Size = New System.Drawing.Size(880, 404)
    Me.lbFiles.Sorted = True
    Me.lbFiles.TabIndex = 4
    '
    'timerTrigger
    '
    Me.timerTrigger.Enabled = True
    Me.timerTrigger.Interval = 300000
    '
    'notifyIconIdle
    '
    Me.notifyIconIdle.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
    Me.notifyIconIdle.Icon = CType(resources.GetObject("notifyIconIdle.Icon"), System.Drawing.Icon)
    Me.notifyIconIdle.Text = "PrinoLio" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "idle"
    Me.notifyIconIdle.Visible = False
    '
    'btnHide
    '
    Me.btnHide.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnHide.Location = New System.Drawing.Point(833, 497)
    Me.btnHide.Margin = New System.Windows.Forms.Padding(4)
    Me.btnHide.Name = "btnHide"
    Me.btnHide.Size = New System.Drawing.Size(100, 28)
    Me.btnHide.TabIndex = 5
    Me.btnHide.Text = "Close"
    Me.btnHide.UseVisualStyleBackColor = True
    '
    'btnClose
    '
    Me.btnClose.Location = New System.Drawing.Point(16, 497)
    Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(157, 28)
    Me.btnClose.TabIndex = 5
    Me.btnClose.Text = "Stop Journaling"
    Me.btnClose.UseVisualStyleBackColor = True
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.Window
    Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel1.Controls.Add(Me.Panel2)
    Me.Panel1.Controls.Add(Me.lbFiles)
    Me.Panel1.Location = New System.Drawing.Point(16, 15)
    Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(917, 475)
    Me.Panel1.TabIndex = 6
    '
    'Panel2
    '
    Me.Panel2.BackColor = System.Drawing.SystemColors.Menu
    Me.Panel2.Controls.Add(Me.Label2)
    Me.Panel2.Location = New System.Drawing.Point(16, 9)
    Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(880, 37)
    Me.Panel2.TabIndex = 5
    '
    'btnJournal
    '
    Me.btnJournal.Location = New System.Drawing.Point(668, 497)
    Me.btnJournal.Margin = New System.Windows.Forms.Padding(4)
    Me.btnJournal.Name = "btnJournal"
    Me.btnJournal.Size = New System.Drawing.Size(157, 28)
    Me.btnJournal.TabIndex = 5
    Me.btnJournal.Text = "Show Journal..."
    Me.btnJournal.UseVisualStyleBackColor = True
    Me.btnJournal.Visible = False
    '
    'btnConfig
    '
    Me.btnConfig.Location = New System.Drawing.Point(181, 497)
    Me.btnConfig.Margin = New System.Windows.Forms.Padding(4)
    Me.btnConfig.Name = "btnConfig"
    Me.btnConfig.Size = New System.Drawing.Size(113, 28)
    Me.btnConfig.TabIndex = 7
    Me.btnConfig.Text = "Configuration..."
    Me.btnConfig.UseVisualStyleBackColor = True
    '
    'NotifyIconWorking
    '
    Me.NotifyIconWorking.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
    Me.NotifyIconWorking.Icon = CType(resources.GetObject("NotifyIconWorking.Icon"), System.Drawing.Icon)
    Me.NotifyIconWorking.Text = "PrinoLio" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Currently loading files..."
    Me.NotifyIconWorking.Visible = False
    '
    'btnTest
    '
    Me.btnTest.Location = New System.Drawing.Point(532, 497)
    Me.btnTest.Margin = New System.Windows.Forms.Padding(4)
    Me.btnTest.Name = "btnTest"
    Me.btnTest.Size = New System.Drawing.Size(100, 28)
    Me.btnTest.TabIndex = 8
    Me.btnTest.Text = "Test"
    Me.btnTest.UseVisualStyleBackColor = True
    Me.btnTest.Visible = False
    '
    'btnGetMails
    '
    Me.btnGetMails.Location = New System.Drawing.Point(379, 497)
    Me.btnGetMails.Margin = New System.Windows.Forms.Padding(4)
    Me.btnGetMails.Name = "btnGetMails"
    Me.btnGetMails.Size = New System.Drawing.Size(113, 28)
    Me.btnGetMails.TabIndex = 7
    Me.btnGetMails.Text = "Add E-Mails"
    Me.btnGetMails.UseVisualStyleBackColor = True
    Me.btnGetMails.Visible = False
    '
    'dlgJournal
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(949, 535)
    Me.Controls.Add(Me.btnGetMails)
    Me.Controls.Add(Me.btnTest)
    Me.Controls.Add(Me.btnConfig)
    Me.Controls.Add(Me.btnHide)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.btnJournal)
    Me.Controls.Add(Me.btnClose)
    Me.Margin = New System.Windows.Forms.Padding(4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "dlgJournal"
    Me.ShowInTaskbar = False
    Me.Text = "PrinoLio Outlook"
    Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
    Me.Panel1.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents lbFiles As System.Windows.Forms.ListBox
  Friend WithEvents timerTrigger As System.Windows.Forms.Timer
  Friend WithEvents notifyIconIdle As System.Windows.Forms.NotifyIcon
  Friend WithEvents btnHide As System.Windows.Forms.Button
  Friend WithEvents btnClose As System.Windows.Forms.Button
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents btnJournal As System.Windows.Forms.Button
  Friend WithEvents btnConfig As System.Windows.Forms.Button
  Friend WithEvents NotifyIconWorking As System.Windows.Forms.NotifyIcon
  Friend WithEvents btnTest As System.Windows.Forms.Button
  Friend WithEvents btnGetMails As System.Windows.Forms.Button

End Class
