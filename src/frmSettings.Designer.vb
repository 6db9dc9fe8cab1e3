<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtNumberOfDaysToDisplayAtStartup = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel_HowManyDaysToImportByDefault = New System.Windows.Forms.Panel()
        Me.txtHowManyDaysToImportByDefault = New System.Windows.Forms.MaskedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkImportAllDaysByDefault = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel_HowManyDaysToImportByDefault.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNumberOfDaysToDisplayAtStartup)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(265, 79)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "At StartWhen Application Starts"
        '
        'txtNumberOfDaysToDisplayAtStartup
        '
        Me.txtNumberOfDaysToDisplayAtStartup.Location = New System.Drawing.Point(204, 33)
        Me.txtNumberOfDaysToDisplayAtStartup.Mask = "0"
        Me.txtNumberOfDaysToDisplayAtStartup.Name = "txtNumberOfDaysToDisplayAtStartup"
        Me.txtNumberOfDaysToDisplayAtStartup.Size = New System.Drawing.Size(32, 20)
        Me.txtNumberOfDaysToDisplayAtStartup.TabIndex = 1
        Me.txtNumberOfDaysToDisplayAtStartup.Text = "1"
        Me.txtNumberOfDaysToDisplayAtStartup.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNumberOfDaysToDisplayAtStartup.ValidatingType = GetType(Integer)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "How many days to display at startup"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(202, 235)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(105, 235)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel_HowManyDaysToImportByDefault)
        Me.GroupBox2.Controls.Add(Me.chkImportAllDaysByDefault)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 107)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(265, 106)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "In Import Screen"
        '
        'Panel_HowManyDaysToImportByDefault
        '
        Me.Panel_HowManyDaysToImportByDefault.Controls.Add(Me.txtHowManyDaysToImportByDefault)
        Me.Panel_HowManyDaysToImportByDefault.Controls.Add(Me.Label2)
        Me.Panel_HowManyDaysToImportByDefault.Enabled = False
        Me.Panel_HowManyDaysToImportByDefault.Location = New System.Drawing.Point(6, 59)
        Me.Panel_HowManyDaysToImportByDefault.Name = "Panel_HowManyDaysToImportByDefault"
        Me.Panel_HowManyDaysToImportByDefault.Size = New System.Drawing.Size(238, 27)
        Me.Panel_HowManyDaysToImportByDefault.TabIndex = 4
        '
        'txtHowManyDaysToImportByDefault
        '
        Me.txtHowManyDaysToImportByDefault.Location = New System.Drawing.Point(198, 3)
        Me.txtHowManyDaysToImportByDefault.Mask = "##"
        Me.txtHowManyDaysToImportByDefault.Name = "txtHowManyDaysToImportByDefault"
        Me.txtHowManyDaysToImportByDefault.Size = New System.Drawing.Size(32, 20)
        Me.txtHowManyDaysToImportByDefault.TabIndex = 1
        Me.txtHowManyDaysToImportByDefault.Text = "02"
        Me.txtHowManyDaysToImportByDefault.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtHowManyDaysToImportByDefault.ValidatingType = GetType(Integer)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(174, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "How many days to import by default"
        '
        'chkImportAllDaysByDefault
        '
        Me.chkImportAllDaysByDefault.AutoSize = True
        Me.chkImportAllDaysByDefault.Checked = True
        Me.chkImportAllDaysByDefault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportAllDaysByDefault.Location = New System.Drawing.Point(25, 31)
        Me.chkImportAllDaysByDefault.Name = "chkImportAllDaysByDefault"
        Me.chkImportAllDaysByDefault.Size = New System.Drawing.Size(142, 17)
        Me.chkImportAllDaysByDefault.TabIndex = 2
        Me.chkImportAllDaysByDefault.Text = "Import all days by default"
        Me.chkImportAllDaysByDefault.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(293, 278)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel_HowManyDaysToImportByDefault.ResumeLayout(False)
        Me.Panel_HowManyDaysToImportByDefault.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtNumberOfDaysToDisplayAtStartup As MaskedTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkImportAllDaysByDefault As CheckBox
    Friend WithEvents txtHowManyDaysToImportByDefault As MaskedTextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel_HowManyDaysToImportByDefault As Panel
End Class
