<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownload2
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDownload2))
        Me.cobDownloadList = New System.Windows.Forms.ComboBox
        Me.txtSaveName = New System.Windows.Forms.TextBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblStatus1 = New System.Windows.Forms.Label
        Me.lblStatus2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStatusTitle = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.tmrStartDL = New System.Windows.Forms.Timer(Me.components)
        Me.tmrStartDL2 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrStartPIC = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.lstNotice = New System.Windows.Forms.ListBox
        Me.btnHome = New System.Windows.Forms.PictureBox
        Me.btnCancel = New System.Windows.Forms.PictureBox
        Me.btnDownload = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chkWindows = New System.Windows.Forms.CheckBox
        Me.cobFileServer = New System.Windows.Forms.ComboBox
        Me.cobScreenSize = New System.Windows.Forms.ComboBox
        CType(Me.btnHome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDownload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cobDownloadList
        '
        Me.cobDownloadList.FormattingEnabled = True
        Me.cobDownloadList.Location = New System.Drawing.Point(12, 40)
        Me.cobDownloadList.Name = "cobDownloadList"
        Me.cobDownloadList.Size = New System.Drawing.Size(266, 23)
        Me.cobDownloadList.TabIndex = 1
        '
        'txtSaveName
        '
        Me.txtSaveName.Location = New System.Drawing.Point(12, 12)
        Me.txtSaveName.Name = "txtSaveName"
        Me.txtSaveName.Size = New System.Drawing.Size(266, 21)
        Me.txtSaveName.TabIndex = 2
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 287)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(266, 15)
        Me.ProgressBar1.TabIndex = 4
        '
        'lblStatus1
        '
        Me.lblStatus1.BackColor = System.Drawing.Color.White
        Me.lblStatus1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus1.Location = New System.Drawing.Point(103, 311)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(175, 20)
        Me.lblStatus1.TabIndex = 5
        Me.lblStatus1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStatus2
        '
        Me.lblStatus2.BackColor = System.Drawing.Color.White
        Me.lblStatus2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus2.Location = New System.Drawing.Point(103, 331)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(175, 20)
        Me.lblStatus2.TabIndex = 6
        Me.lblStatus2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(12, 287)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(266, 15)
        Me.Label1.TabIndex = 9
        '
        'lblStatusTitle
        '
        Me.lblStatusTitle.BackColor = System.Drawing.Color.White
        Me.lblStatusTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatusTitle.Location = New System.Drawing.Point(12, 264)
        Me.lblStatusTitle.Name = "lblStatusTitle"
        Me.lblStatusTitle.Size = New System.Drawing.Size(172, 23)
        Me.lblStatusTitle.TabIndex = 10
        Me.lblStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(183, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 23)
        Me.Label3.TabIndex = 11
        '
        'tmrStartDL
        '
        '
        'tmrStartDL2
        '
        '
        'tmrStartPIC
        '
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(103, 352)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(175, 15)
        Me.ProgressBar2.TabIndex = 12
        '
        'lstNotice
        '
        Me.lstNotice.FormattingEnabled = True
        Me.lstNotice.ItemHeight = 15
        Me.lstNotice.Location = New System.Drawing.Point(12, 89)
        Me.lstNotice.Name = "lstNotice"
        Me.lstNotice.Size = New System.Drawing.Size(266, 169)
        Me.lstNotice.TabIndex = 13
        '
        'btnHome
        '
        Me.btnHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHome.Image = Global.DragonZalnorio.My.Resources.Resources.NI_NO
        Me.btnHome.Location = New System.Drawing.Point(12, 373)
        Me.btnHome.Name = "btnHome"
        Me.btnHome.Size = New System.Drawing.Size(81, 28)
        Me.btnHome.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnHome.TabIndex = 8
        Me.btnHome.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.Image = Global.DragonZalnorio.My.Resources.Resources.CN_NO
        Me.btnCancel.Location = New System.Drawing.Point(197, 373)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 28)
        Me.btnCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.TabStop = False
        '
        'btnDownload
        '
        Me.btnDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDownload.Image = Global.DragonZalnorio.My.Resources.Resources.UD_NO
        Me.btnDownload.Location = New System.Drawing.Point(103, 373)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(81, 28)
        Me.btnDownload.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnDownload.TabIndex = 3
        Me.btnDownload.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.DragonZalnorio.My.Resources.Resources.DownLoad_BG
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(290, 415)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'chkWindows
        '
        Me.chkWindows.AutoSize = True
        Me.chkWindows.BackColor = System.Drawing.Color.White
        Me.chkWindows.ForeColor = System.Drawing.SystemColors.Highlight
        Me.chkWindows.Location = New System.Drawing.Point(192, 267)
        Me.chkWindows.Name = "chkWindows"
        Me.chkWindows.Size = New System.Drawing.Size(74, 19)
        Me.chkWindows.TabIndex = 14
        Me.chkWindows.Tag = ""
        Me.chkWindows.Text = "視窗模式"
        Me.chkWindows.UseVisualStyleBackColor = False
        '
        'cobFileServer
        '
        Me.cobFileServer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobFileServer.FormattingEnabled = True
        Me.cobFileServer.Items.AddRange(New Object() {"1 - Backup Server", "2 - Primary  Server", "3 - Direct Server"})
        Me.cobFileServer.Location = New System.Drawing.Point(12, 264)
        Me.cobFileServer.Name = "cobFileServer"
        Me.cobFileServer.Size = New System.Drawing.Size(172, 23)
        Me.cobFileServer.TabIndex = 15
        '
        'cobScreenSize
        '
        Me.cobScreenSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobScreenSize.FormattingEnabled = True
        Me.cobScreenSize.Items.AddRange(New Object() {"解析度: 800x600 (Default)", "解析度: 1024x600", "解析度: 1024x768", "解析度: 1280x720", "解析度: 1920x1080", "解析度: 2560x1600", "解析度: 3840x2160", "解析度: 2560x1080", "解析度: 1420x600"})
        Me.cobScreenSize.Location = New System.Drawing.Point(12, 305)
        Me.cobScreenSize.Name = "cobScreenSize"
        Me.cobScreenSize.Size = New System.Drawing.Size(172, 23)
        Me.cobScreenSize.TabIndex = 16
        '
        'frmDownload2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(298, 418)
        Me.Controls.Add(Me.cobScreenSize)
        Me.Controls.Add(Me.cobFileServer)
        Me.Controls.Add(Me.chkWindows)
        Me.Controls.Add(Me.lstNotice)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblStatusTitle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnHome)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblStatus2)
        Me.Controls.Add(Me.lblStatus1)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.txtSaveName)
        Me.Controls.Add(Me.cobDownloadList)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDownload2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DragonZalnorio Online"
        CType(Me.btnHome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDownload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cobDownloadList As System.Windows.Forms.ComboBox
    Friend WithEvents txtSaveName As System.Windows.Forms.TextBox
    Friend WithEvents btnDownload As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.PictureBox
    Friend WithEvents btnHome As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStatusTitle As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tmrStartDL As System.Windows.Forms.Timer
    Friend WithEvents tmrStartDL2 As System.Windows.Forms.Timer
    Friend WithEvents tmrStartPIC As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents lstNotice As System.Windows.Forms.ListBox
    Friend WithEvents chkWindows As System.Windows.Forms.CheckBox
    Friend WithEvents cobFileServer As System.Windows.Forms.ComboBox
    Friend WithEvents cobScreenSize As System.Windows.Forms.ComboBox
End Class
