<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownloadCDR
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDownloadCDR))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.txtAddress = New System.Windows.Forms.ToolStripTextBox()
        Me.cmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdSave = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblListCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.CDR_On_Phone = New System.Windows.Forms.TabPage()
        Me.FormatToImport = New System.Windows.Forms.TabPage()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Type_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Log_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Event_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Date_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Duration_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Conn_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Phone_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Caller_ID_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Line_c = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimerScroll = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.CDR_On_Phone.SuspendLayout()
        Me.FormatToImport.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(816, 430)
        Me.WebBrowser1.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.txtAddress, Me.cmdRefresh, Me.ToolStripSeparator1, Me.cmdSave})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(830, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripLabel1.Text = "Address"
        '
        'txtAddress
        '
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(100, 25)
        Me.txtAddress.Text = "172.16.122.99"
        Me.txtAddress.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Image = Global.FortiCallReport.My.Resources.Resources.Eye_Open
        Me.cmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(131, 22)
        Me.cmdRefresh.Text = "&Read Phone System"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(169, 22)
        Me.cmdSave.Text = "&Save List To Local Database"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblStatus, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.lblListCount, Me.ToolStripStatusLabel4, Me.ProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 487)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(830, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(42, 17)
        Me.ToolStripStatusLabel1.Text = "Status:"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(24, 17)
        Me.lblStatus.Text = "NA"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel2.Text = "|"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(64, 17)
        Me.ToolStripStatusLabel3.Text = "List Count:"
        '
        'lblListCount
        '
        Me.lblListCount.Name = "lblListCount"
        Me.lblListCount.Size = New System.Drawing.Size(13, 17)
        Me.lblListCount.Text = "0"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel4.Text = "|"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ProgressBar1.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.CDR_On_Phone)
        Me.TabControl1.Controls.Add(Me.FormatToImport)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(830, 462)
        Me.TabControl1.TabIndex = 3
        '
        'CDR_On_Phone
        '
        Me.CDR_On_Phone.Controls.Add(Me.WebBrowser1)
        Me.CDR_On_Phone.Location = New System.Drawing.Point(4, 22)
        Me.CDR_On_Phone.Name = "CDR_On_Phone"
        Me.CDR_On_Phone.Padding = New System.Windows.Forms.Padding(3)
        Me.CDR_On_Phone.Size = New System.Drawing.Size(822, 436)
        Me.CDR_On_Phone.TabIndex = 1
        Me.CDR_On_Phone.Text = "CDR on Phone System"
        Me.CDR_On_Phone.UseVisualStyleBackColor = True
        '
        'FormatToImport
        '
        Me.FormatToImport.Controls.Add(Me.ListView1)
        Me.FormatToImport.Location = New System.Drawing.Point(4, 22)
        Me.FormatToImport.Name = "FormatToImport"
        Me.FormatToImport.Padding = New System.Windows.Forms.Padding(3)
        Me.FormatToImport.Size = New System.Drawing.Size(822, 436)
        Me.FormatToImport.TabIndex = 0
        Me.FormatToImport.Text = "Format To Import In Local Database"
        Me.FormatToImport.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Type_c, Me.Log_c, Me.Event_c, Me.Date_c, Me.Duration_c, Me.Conn_c, Me.Phone_c, Me.Caller_ID_c, Me.Line_c})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(3, 3)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(816, 430)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Type_c
        '
        Me.Type_c.Text = "Type"
        Me.Type_c.Width = 46
        '
        'Log_c
        '
        Me.Log_c.Text = "Log"
        Me.Log_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Event_c
        '
        Me.Event_c.Text = "Event"
        Me.Event_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Event_c.Width = 48
        '
        'Date_c
        '
        Me.Date_c.Text = "Date"
        Me.Date_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Date_c.Width = 153
        '
        'Duration_c
        '
        Me.Duration_c.Text = "Duration"
        Me.Duration_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Duration_c.Width = 67
        '
        'Conn_c
        '
        Me.Conn_c.Text = "Conn"
        Me.Conn_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Conn_c.Width = 53
        '
        'Phone_c
        '
        Me.Phone_c.Text = "PhoneNumber"
        Me.Phone_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Phone_c.Width = 130
        '
        'Caller_ID_c
        '
        Me.Caller_ID_c.Text = "Caller_ID"
        Me.Caller_ID_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Caller_ID_c.Width = 160
        '
        'Line_c
        '
        Me.Line_c.Text = "Line"
        Me.Line_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Line_c.Width = 48
        '
        'TimerScroll
        '
        Me.TimerScroll.Interval = 2000
        '
        'frmDownloadCDR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 509)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDownloadCDR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download CDR"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.CDR_On_Phone.ResumeLayout(False)
        Me.FormatToImport.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebBrowser1 As WebBrowser
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents lblStatus As ToolStripStatusLabel
    Friend WithEvents cmdRefresh As ToolStripButton
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents txtAddress As ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ProgressBar1 As ToolStripProgressBar
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents FormatToImport As TabPage
    Friend WithEvents CDR_On_Phone As TabPage
    Friend WithEvents ListView1 As ListView
    Friend WithEvents Type_c As ColumnHeader
    Friend WithEvents Log_c As ColumnHeader
    Friend WithEvents Event_c As ColumnHeader
    Friend WithEvents Date_c As ColumnHeader
    Friend WithEvents Duration_c As ColumnHeader
    Friend WithEvents Conn_c As ColumnHeader
    Friend WithEvents Phone_c As ColumnHeader
    Friend WithEvents Caller_ID_c As ColumnHeader
    Friend WithEvents Line_c As ColumnHeader
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents lblListCount As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    Friend WithEvents cmdSave As ToolStripButton
    Friend WithEvents TimerScroll As Timer
End Class
