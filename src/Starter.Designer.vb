<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Starter
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Starter))
        Me.ProgressBarDownload = New System.Windows.Forms.ProgressBar()
        Me.TextBoxLog = New System.Windows.Forms.TextBox()
        Me.TimerProgress = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonCheckUpdates = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ButtonStartIS = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.IntraSellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutostartDeaktivierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonRemoteSupport = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBarDownload
        '
        Me.ProgressBarDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarDownload.Location = New System.Drawing.Point(12, 87)
        Me.ProgressBarDownload.Name = "ProgressBarDownload"
        Me.ProgressBarDownload.Size = New System.Drawing.Size(519, 23)
        Me.ProgressBarDownload.TabIndex = 0
        '
        'TextBoxLog
        '
        Me.TextBoxLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxLog.Location = New System.Drawing.Point(12, 116)
        Me.TextBoxLog.Multiline = True
        Me.TextBoxLog.Name = "TextBoxLog"
        Me.TextBoxLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxLog.Size = New System.Drawing.Size(519, 1)
        Me.TextBoxLog.TabIndex = 1
        '
        'TimerProgress
        '
        Me.TimerProgress.Enabled = True
        Me.TimerProgress.Interval = 1000
        '
        'ButtonCheckUpdates
        '
        Me.ButtonCheckUpdates.AutoSize = True
        Me.ButtonCheckUpdates.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCheckUpdates.Image = Global.IntraSell_Net_Starter.My.Resources.Resources.system_update_alt_24dp_1F1F1F_FILL0_wght400_GRAD0_opsz24
        Me.ButtonCheckUpdates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCheckUpdates.Location = New System.Drawing.Point(12, 27)
        Me.ButtonCheckUpdates.Name = "ButtonCheckUpdates"
        Me.ButtonCheckUpdates.Size = New System.Drawing.Size(145, 54)
        Me.ButtonCheckUpdates.TabIndex = 2
        Me.ButtonCheckUpdates.Text = "Update"
        Me.ButtonCheckUpdates.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = Global.IntraSell_Net_Starter.My.Resources.Resources.company
        Me.PictureBox1.Location = New System.Drawing.Point(471, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 54)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'ButtonStartIS
        '
        Me.ButtonStartIS.AutoSize = True
        Me.ButtonStartIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonStartIS.Image = Global.IntraSell_Net_Starter.My.Resources.Resources.cashier
        Me.ButtonStartIS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonStartIS.Location = New System.Drawing.Point(163, 27)
        Me.ButtonStartIS.Name = "ButtonStartIS"
        Me.ButtonStartIS.Size = New System.Drawing.Size(136, 54)
        Me.ButtonStartIS.TabIndex = 4
        Me.ButtonStartIS.Text = "IntraSell"
        Me.ButtonStartIS.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IntraSellToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(543, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'IntraSellToolStripMenuItem
        '
        Me.IntraSellToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem, Me.AutostartDeaktivierenToolStripMenuItem, Me.BeendenToolStripMenuItem})
        Me.IntraSellToolStripMenuItem.Name = "IntraSellToolStripMenuItem"
        Me.IntraSellToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.IntraSellToolStripMenuItem.Text = "IntraSell"
        '
        'IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem
        '
        Me.IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem.Name = "IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem"
        Me.IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem.Size = New System.Drawing.Size(266, 22)
        Me.IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem.Text = "IntraSell für Online Orders einrichten"
        '
        'AutostartDeaktivierenToolStripMenuItem
        '
        Me.AutostartDeaktivierenToolStripMenuItem.Name = "AutostartDeaktivierenToolStripMenuItem"
        Me.AutostartDeaktivierenToolStripMenuItem.Size = New System.Drawing.Size(266, 22)
        Me.AutostartDeaktivierenToolStripMenuItem.Text = "Autostart deaktivieren"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(266, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'ButtonRemoteSupport
        '
        Me.ButtonRemoteSupport.AutoSize = True
        Me.ButtonRemoteSupport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonRemoteSupport.Image = Global.IntraSell_Net_Starter.My.Resources.Resources.support_agent_24dp_1F1F1F_FILL0_wght400_GRAD0_opsz24
        Me.ButtonRemoteSupport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonRemoteSupport.Location = New System.Drawing.Point(305, 27)
        Me.ButtonRemoteSupport.Name = "ButtonRemoteSupport"
        Me.ButtonRemoteSupport.Size = New System.Drawing.Size(137, 54)
        Me.ButtonRemoteSupport.TabIndex = 6
        Me.ButtonRemoteSupport.Text = "Remote" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Support"
        Me.ButtonRemoteSupport.UseVisualStyleBackColor = True
        '
        'Starter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.BackgroundImage = Global.IntraSell_Net_Starter.My.Resources.Resources.Abstract_Background
        Me.ClientSize = New System.Drawing.Size(543, 116)
        Me.Controls.Add(Me.ButtonRemoteSupport)
        Me.Controls.Add(Me.ButtonStartIS)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ButtonCheckUpdates)
        Me.Controls.Add(Me.TextBoxLog)
        Me.Controls.Add(Me.ProgressBarDownload)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Starter"
        Me.Text = "IntraSell Starter 2027, Vers. 2026.06.03"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBarDownload As ProgressBar
    Friend WithEvents TextBoxLog As TextBox
    Friend WithEvents TimerProgress As Timer
    Friend WithEvents ButtonCheckUpdates As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ButtonStartIS As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents IntraSellToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AutostartDeaktivierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IntraSellFürOnlineOrdersEinrichtenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ButtonRemoteSupport As Button
End Class
