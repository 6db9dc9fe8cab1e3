<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCallReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCallReport))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.cboSite = New System.Windows.Forms.ToolStripComboBox()
        Me.cmdSites = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdDownloadCDR = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.lblFrom = New System.Windows.Forms.ToolStripLabel()
        Me.cmdFrom = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.lblTo = New System.Windows.Forms.ToolStripLabel()
        Me.cmdTo = New System.Windows.Forms.ToolStripButton()
        Me.cmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.cmdUpdate = New System.Windows.Forms.ToolStripButton()
        Me.cmdSettings = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.chkShowOnlyAbandonedCalls = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkTouchedExtension = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblListCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblInBoundCallCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblOutBoundCallCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblAbandonedCallCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblExpired = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFilters = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lstCalls = New System.Windows.Forms.ListView()
        Me.ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Type = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LogNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Event_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Date_In_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimeIn_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Duration = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Phone_Number_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Caller_ID_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Connection = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Extension_ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Line__ = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectNoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCopyLinesToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyAllLinesToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerTime = New System.Windows.Forms.Timer(Me.components)
        Me.TimerExpired = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.cboSite, Me.cmdSites, Me.toolStripSeparator1, Me.cmdDownloadCDR, Me.toolStripSeparator, Me.ToolStripLabel1, Me.lblFrom, Me.cmdFrom, Me.ToolStripLabel2, Me.lblTo, Me.cmdTo, Me.cmdRefresh, Me.cmdUpdate, Me.cmdSettings, Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(1042, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripLabel3.Text = "Site:"
        '
        'cboSite
        '
        Me.cboSite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSite.Name = "cboSite"
        Me.cboSite.Size = New System.Drawing.Size(130, 25)
        '
        'cmdSites
        '
        Me.cmdSites.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSites.Image = My.Resources.CRDFLE01
        Me.cmdSites.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSites.Name = "cmdSites"
        Me.cmdSites.Size = New System.Drawing.Size(23, 22)
        Me.cmdSites.Text = "ToolStripButton1"
        Me.cmdSites.ToolTipText = "Edit Sites"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'cmdDownloadCDR
        '
        Me.cmdDownloadCDR.Image = CType(resources.GetObject("cmdDownloadCDR.Image"), System.Drawing.Image)
        Me.cmdDownloadCDR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDownloadCDR.Name = "cmdDownloadCDR"
        Me.cmdDownloadCDR.Size = New System.Drawing.Size(107, 22)
        Me.cmdDownloadCDR.Text = "&Download CDR"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "From"
        '
        'lblFrom
        '
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(65, 22)
        Me.lblFrom.Text = "0000-00-00"
        '
        'cmdFrom
        '
        Me.cmdFrom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdFrom.Image = My.Resources.APPTL
        Me.cmdFrom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFrom.Name = "cmdFrom"
        Me.cmdFrom.Size = New System.Drawing.Size(23, 22)
        Me.cmdFrom.Text = "ToolStripButton1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(19, 22)
        Me.ToolStripLabel2.Text = "To"
        '
        'lblTo
        '
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(65, 22)
        Me.lblTo.Text = "0000-00-00"
        '
        'cmdTo
        '
        Me.cmdTo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdTo.Image = My.Resources.APPTL
        Me.cmdTo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdTo.Name = "cmdTo"
        Me.cmdTo.Size = New System.Drawing.Size(23, 22)
        Me.cmdTo.Text = "ToolStripButton1"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Image = My.Resources.icon1
        Me.cmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(66, 22)
        Me.cmdRefresh.Text = "Refresh"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdUpdate.Image = My.Resources.Download2
        Me.cmdUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(65, 22)
        Me.cmdUpdate.Text = "Update"
        '
        'cmdSettings
        '
        Me.cmdSettings.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmdSettings.Image = My.Resources.Settings3
        Me.cmdSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSettings.Name = "cmdSettings"
        Me.cmdSettings.Size = New System.Drawing.Size(69, 22)
        Me.cmdSettings.Text = "&Settings"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.chkShowOnlyAbandonedCalls, Me.chkTouchedExtension})
        Me.ToolStripDropDownButton1.Image = My.Resources.filter
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(67, 22)
        Me.ToolStripDropDownButton1.Text = "Filters"
        '
        'chkShowOnlyAbandonedCalls
        '
        Me.chkShowOnlyAbandonedCalls.Name = "chkShowOnlyAbandonedCalls"
        Me.chkShowOnlyAbandonedCalls.Size = New System.Drawing.Size(276, 22)
        Me.chkShowOnlyAbandonedCalls.Text = "Only Show Abandoned Calls"
        '
        'chkTouchedExtension
        '
        Me.chkTouchedExtension.Name = "chkTouchedExtension"
        Me.chkTouchedExtension.Size = New System.Drawing.Size(276, 22)
        Me.chkTouchedExtension.Text = "Touched Extension, Comma seperated"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblTime, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.lblStatus, Me.ProgressBar1, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel4, Me.lblListCount, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabel8, Me.lblInBoundCallCount, Me.ToolStripStatusLabel10, Me.ToolStripStatusLabel11, Me.lblOutBoundCallCount, Me.ToolStripStatusLabel7, Me.ToolStripStatusLabel6, Me.lblAbandonedCallCount, Me.ToolStripStatusLabel9, Me.ToolStripStatusLabel12, Me.lblFilters, Me.lblExpired})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 428)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1042, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblTime
        '
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(33, 17)
        Me.lblTime.Text = "Time"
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
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(42, 17)
        Me.ToolStripStatusLabel3.Text = "Status:"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(24, 17)
        Me.lblStatus.Text = "NA"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ProgressBar1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel1.Text = "|"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(64, 17)
        Me.ToolStripStatusLabel4.Text = "List Count:"
        '
        'lblListCount
        '
        Me.lblListCount.Name = "lblListCount"
        Me.lblListCount.Size = New System.Drawing.Size(13, 17)
        Me.lblListCount.Text = "0"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel5.Text = "|"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Size = New System.Drawing.Size(91, 17)
        Me.ToolStripStatusLabel8.Text = "Inbound Count:"
        '
        'lblInBoundCallCount
        '
        Me.lblInBoundCallCount.Name = "lblInBoundCallCount"
        Me.lblInBoundCallCount.Size = New System.Drawing.Size(13, 17)
        Me.lblInBoundCallCount.Text = "0"
        '
        'ToolStripStatusLabel10
        '
        Me.ToolStripStatusLabel10.Name = "ToolStripStatusLabel10"
        Me.ToolStripStatusLabel10.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel10.Text = "|"
        '
        'ToolStripStatusLabel11
        '
        Me.ToolStripStatusLabel11.Name = "ToolStripStatusLabel11"
        Me.ToolStripStatusLabel11.Size = New System.Drawing.Size(101, 17)
        Me.ToolStripStatusLabel11.Text = "Outbound Count:"
        '
        'lblOutBoundCallCount
        '
        Me.lblOutBoundCallCount.Name = "lblOutBoundCallCount"
        Me.lblOutBoundCallCount.Size = New System.Drawing.Size(13, 17)
        Me.lblOutBoundCallCount.Text = "0"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel7.Text = "|"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(131, 17)
        Me.ToolStripStatusLabel6.Text = "Abandoned Call Count:"
        '
        'lblAbandonedCallCount
        '
        Me.lblAbandonedCallCount.Name = "lblAbandonedCallCount"
        Me.lblAbandonedCallCount.Size = New System.Drawing.Size(13, 17)
        Me.lblAbandonedCallCount.Text = "0"
        '
        'lblExpired
        '
        Me.lblExpired.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblExpired.ForeColor = System.Drawing.Color.Red
        Me.lblExpired.Name = "lblExpired"
        Me.lblExpired.Size = New System.Drawing.Size(114, 17)
        Me.lblExpired.Text = "Trial Period Expired"
        Me.lblExpired.Visible = False
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel9.Text = "|"
        '
        'ToolStripStatusLabel12
        '
        Me.ToolStripStatusLabel12.Name = "ToolStripStatusLabel12"
        Me.ToolStripStatusLabel12.Size = New System.Drawing.Size(41, 17)
        Me.ToolStripStatusLabel12.Text = "Filters:"
        '
        'lblFilters
        '
        Me.lblFilters.Name = "lblFilters"
        Me.lblFilters.Size = New System.Drawing.Size(24, 17)
        Me.lblFilters.Text = "NA"
        '
        'lstCalls
        '
        Me.lstCalls.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ID, Me.Type, Me.LogNumber, Me.Event_, Me.Date_In_, Me.TimeIn_, Me.Duration, Me.Phone_Number_, Me.Caller_ID_, Me.Connection, Me.Extension_, Me.Line__})
        Me.lstCalls.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstCalls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCalls.FullRowSelect = True
        Me.lstCalls.GridLines = True
        Me.lstCalls.HideSelection = False
        Me.lstCalls.Location = New System.Drawing.Point(0, 25)
        Me.lstCalls.Name = "lstCalls"
        Me.lstCalls.Size = New System.Drawing.Size(1042, 403)
        Me.lstCalls.TabIndex = 2
        Me.lstCalls.UseCompatibleStateImageBehavior = False
        Me.lstCalls.View = System.Windows.Forms.View.Details
        '
        'ID
        '
        Me.ID.Text = "ID"
        Me.ID.Width = 0
        '
        'Type
        '
        Me.Type.Text = "Call Type"
        Me.Type.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Type.Width = 100
        '
        'LogNumber
        '
        Me.LogNumber.Text = "Log #"
        Me.LogNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Event_
        '
        Me.Event_.Text = "Event"
        Me.Event_.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Event_.Width = 46
        '
        'Date_In_
        '
        Me.Date_In_.Text = "Date In"
        Me.Date_In_.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Date_In_.Width = 99
        '
        'TimeIn_
        '
        Me.TimeIn_.Text = "Time In"
        Me.TimeIn_.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Duration
        '
        Me.Duration.Text = "Duration"
        Me.Duration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Duration.Width = 90
        '
        'Phone_Number_
        '
        Me.Phone_Number_.Text = "Phone Number"
        Me.Phone_Number_.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Phone_Number_.Width = 130
        '
        'Caller_ID_
        '
        Me.Caller_ID_.Text = "Caller ID"
        Me.Caller_ID_.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Caller_ID_.Width = 175
        '
        'Connection
        '
        Me.Connection.Text = "Connection"
        Me.Connection.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Connection.Width = 125
        '
        'Extension_
        '
        Me.Extension_.Text = "Extension"
        Me.Extension_.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Extension_.Width = 66
        '
        'Line__
        '
        Me.Line__.Text = "Line"
        Me.Line__.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.SelectNoneToolStripMenuItem, Me.ToolStripMenuItem1, Me.cmdCopyLinesToClipboard, Me.CopyAllLinesToClipboardToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(249, 98)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'SelectNoneToolStripMenuItem
        '
        Me.SelectNoneToolStripMenuItem.Name = "SelectNoneToolStripMenuItem"
        Me.SelectNoneToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.SelectNoneToolStripMenuItem.Text = "Select None"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(245, 6)
        '
        'cmdCopyLinesToClipboard
        '
        Me.cmdCopyLinesToClipboard.Name = "cmdCopyLinesToClipboard"
        Me.cmdCopyLinesToClipboard.Size = New System.Drawing.Size(248, 22)
        Me.cmdCopyLinesToClipboard.Text = "Copy Selected Lines to Clipboard"
        '
        'CopyAllLinesToClipboardToolStripMenuItem
        '
        Me.CopyAllLinesToClipboardToolStripMenuItem.Name = "CopyAllLinesToClipboardToolStripMenuItem"
        Me.CopyAllLinesToClipboardToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.CopyAllLinesToClipboardToolStripMenuItem.Text = "Copy All Lines to Clipboard"
        '
        'TimerTime
        '
        Me.TimerTime.Enabled = True
        Me.TimerTime.Interval = 1000
        '
        'TimerExpired
        '
        Me.TimerExpired.Interval = 500
        '
        'frmCallReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1042, 450)
        Me.Controls.Add(Me.lstCalls)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCallReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCallReport"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents cmdDownloadCDR As ToolStripButton
    Friend WithEvents toolStripSeparator As ToolStripSeparator
    Friend WithEvents toolStripSeparator1 As ToolStripSeparator
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lblTime As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents lblStatus As ToolStripStatusLabel
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents cmdFrom As ToolStripButton
    Friend WithEvents cmdTo As ToolStripButton
    Friend WithEvents cmdRefresh As ToolStripButton
    Friend WithEvents lstCalls As ListView
    Friend WithEvents ID As ColumnHeader
    Friend WithEvents Type As ColumnHeader
    Friend WithEvents LogNumber As ColumnHeader
    Friend WithEvents Event_ As ColumnHeader
    Friend WithEvents Date_In_ As ColumnHeader
    Friend WithEvents TimeIn_ As ColumnHeader
    Friend WithEvents Duration As ColumnHeader
    Friend WithEvents Connection As ColumnHeader
    Friend WithEvents Extension_ As ColumnHeader
    Friend WithEvents Phone_Number_ As ColumnHeader
    Friend WithEvents Caller_ID_ As ColumnHeader
    Friend WithEvents Line__ As ColumnHeader
    Friend WithEvents lblFrom As ToolStripLabel
    Friend WithEvents lblTo As ToolStripLabel
    Friend WithEvents TimerTime As Timer
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    Friend WithEvents lblListCount As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As ToolStripStatusLabel
    Friend WithEvents lblAbandonedCallCount As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel8 As ToolStripStatusLabel
    Friend WithEvents lblInBoundCallCount As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel10 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel11 As ToolStripStatusLabel
    Friend WithEvents lblOutBoundCallCount As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As ToolStripStatusLabel
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents cboSite As ToolStripComboBox
    Friend WithEvents cmdSites As ToolStripButton
    Friend WithEvents cmdSettings As ToolStripButton
    Friend WithEvents lblExpired As ToolStripStatusLabel
    Friend WithEvents TimerExpired As Timer
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents cmdCopyLinesToClipboard As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents CopyAllLinesToClipboardToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdUpdate As ToolStripButton
    Friend WithEvents ProgressBar1 As ToolStripProgressBar
    Friend WithEvents ToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents chkShowOnlyAbandonedCalls As ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SelectNoneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkTouchedExtension As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel9 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel12 As ToolStripStatusLabel
    Friend WithEvents lblFilters As ToolStripStatusLabel
End Class
