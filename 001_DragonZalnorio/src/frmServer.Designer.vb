<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServer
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

    '注意: (它是 Windows Form 設計工具所需的)
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServer))
        Me.lstServer = New System.Windows.Forms.ListBox()
        Me.btnHome = New System.Windows.Forms.PictureBox()
        Me.btnCancel = New System.Windows.Forms.PictureBox()
        Me.btnEnter = New System.Windows.Forms.PictureBox()
        Me.picBGimg = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanelHost = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.PictureBox()
        Me.lstHost = New System.Windows.Forms.ListBox()
        Me.chkAutoRoute = New System.Windows.Forms.CheckBox()
        Me.PanelPW = New System.Windows.Forms.Panel()
        Me.txtPasswd = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelLang = New System.Windows.Forms.Panel()
        Me.radLang1 = New System.Windows.Forms.RadioButton()
        Me.radLang2 = New System.Windows.Forms.RadioButton()
        Me.radLang0 = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelLang2 = New System.Windows.Forms.Panel()
        Me.lblCurrentLang = New System.Windows.Forms.Label()
        Me.PanelLangSelect = New System.Windows.Forms.Panel()
        Me.cobSelectLang = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.btnHome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEnter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBGimg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHost.SuspendLayout()
        CType(Me.btnExit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPW.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLang.SuspendLayout()
        Me.PanelLang2.SuspendLayout()
        Me.PanelLangSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstServer
        '
        Me.lstServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstServer.FormattingEnabled = True
        Me.lstServer.ItemHeight = 15
        Me.lstServer.Location = New System.Drawing.Point(12, 87)
        Me.lstServer.Name = "lstServer"
        Me.lstServer.Size = New System.Drawing.Size(266, 184)
        Me.lstServer.TabIndex = 1
        '
        'btnHome
        '
        Me.btnHome.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHome.Image = My.Resources.HP_NO
        Me.btnHome.Location = New System.Drawing.Point(12, 375)
        Me.btnHome.Name = "btnHome"
        Me.btnHome.Size = New System.Drawing.Size(81, 28)
        Me.btnHome.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnHome.TabIndex = 11
        Me.btnHome.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(197, 375)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 28)
        Me.btnCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.TabStop = False
        '
        'btnEnter
        '
        Me.btnEnter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEnter.Image = My.Resources.OK_NO2
        Me.btnEnter.Location = New System.Drawing.Point(103, 375)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(81, 28)
        Me.btnEnter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnEnter.TabIndex = 9
        Me.btnEnter.TabStop = False
        '
        'picBGimg
        '
        Me.picBGimg.Image = My.Resources.SelectServer_BG
        Me.picBGimg.Location = New System.Drawing.Point(0, 0)
        Me.picBGimg.Name = "picBGimg"
        Me.picBGimg.Size = New System.Drawing.Size(290, 415)
        Me.picBGimg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBGimg.TabIndex = 0
        Me.picBGimg.TabStop = False
        '
        'Timer1
        '
        '
        'PanelHost
        '
        Me.PanelHost.BackgroundImage = My.Resources.select_server_000___複製
        Me.PanelHost.Controls.Add(Me.btnExit)
        Me.PanelHost.Controls.Add(Me.lstHost)
        Me.PanelHost.Location = New System.Drawing.Point(31, 121)
        Me.PanelHost.Name = "PanelHost"
        Me.PanelHost.Size = New System.Drawing.Size(226, 227)
        Me.PanelHost.TabIndex = 12
        '
        'btnExit
        '
        Me.btnExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(74, 194)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(76, 20)
        Me.btnExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnExit.TabIndex = 1
        Me.btnExit.TabStop = False
        '
        'lstHost
        '
        Me.lstHost.BackColor = System.Drawing.Color.Black
        Me.lstHost.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstHost.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstHost.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lstHost.ForeColor = System.Drawing.Color.White
        Me.lstHost.FormattingEnabled = True
        Me.lstHost.ItemHeight = 18
        Me.lstHost.Location = New System.Drawing.Point(10, 33)
        Me.lstHost.Name = "lstHost"
        Me.lstHost.Size = New System.Drawing.Size(203, 144)
        Me.lstHost.TabIndex = 0
        '
        'chkAutoRoute
        '
        Me.chkAutoRoute.AutoSize = True
        Me.chkAutoRoute.BackColor = System.Drawing.Color.White
        Me.chkAutoRoute.Checked = True
        Me.chkAutoRoute.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoRoute.Location = New System.Drawing.Point(12, 332)
        Me.chkAutoRoute.Name = "chkAutoRoute"
        Me.chkAutoRoute.Size = New System.Drawing.Size(222, 19)
        Me.chkAutoRoute.TabIndex = 13
        Me.chkAutoRoute.Text = "Use English Language (使用英文版)"
        Me.chkAutoRoute.UseVisualStyleBackColor = False
        '
        'PanelPW
        '
        Me.PanelPW.BackgroundImage = My.Resources.sysmenu_484
        Me.PanelPW.Controls.Add(Me.txtPasswd)
        Me.PanelPW.Controls.Add(Me.Label1)
        Me.PanelPW.Location = New System.Drawing.Point(53, 88)
        Me.PanelPW.Name = "PanelPW"
        Me.PanelPW.Size = New System.Drawing.Size(179, 90)
        Me.PanelPW.TabIndex = 14
        '
        'txtPasswd
        '
        Me.txtPasswd.BackColor = System.Drawing.Color.Black
        Me.txtPasswd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPasswd.ForeColor = System.Drawing.Color.White
        Me.txtPasswd.Location = New System.Drawing.Point(31, 51)
        Me.txtPasswd.MaxLength = 10
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.Size = New System.Drawing.Size(100, 14)
        Me.txtPasswd.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(29, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "請輸入線路編號 (1-3):"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = My.Resources.editor_setting_gear__5121
        Me.PictureBox1.Location = New System.Drawing.Point(252, 338)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(31, 31)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "Setting"
        '
        'PanelLang
        '
        Me.PanelLang.BackColor = System.Drawing.Color.White
        Me.PanelLang.Controls.Add(Me.radLang1)
        Me.PanelLang.Controls.Add(Me.radLang2)
        Me.PanelLang.Controls.Add(Me.radLang0)
        Me.PanelLang.Location = New System.Drawing.Point(12, 36)
        Me.PanelLang.Name = "PanelLang"
        Me.PanelLang.Size = New System.Drawing.Size(252, 22)
        Me.PanelLang.TabIndex = 16
        '
        'radLang1
        '
        Me.radLang1.AutoSize = True
        Me.radLang1.Location = New System.Drawing.Point(176, 2)
        Me.radLang1.Name = "radLang1"
        Me.radLang1.Size = New System.Drawing.Size(73, 19)
        Me.radLang1.TabIndex = 2
        Me.radLang1.TabStop = True
        Me.radLang1.Text = "簡體中文"
        Me.radLang1.UseVisualStyleBackColor = True
        '
        'radLang2
        '
        Me.radLang2.AutoSize = True
        Me.radLang2.Location = New System.Drawing.Point(92, 2)
        Me.radLang2.Name = "radLang2"
        Me.radLang2.Size = New System.Drawing.Size(73, 19)
        Me.radLang2.TabIndex = 1
        Me.radLang2.TabStop = True
        Me.radLang2.Text = "繁體中文"
        Me.radLang2.UseVisualStyleBackColor = True
        '
        'radLang0
        '
        Me.radLang0.AutoSize = True
        Me.radLang0.Location = New System.Drawing.Point(3, 2)
        Me.radLang0.Name = "radLang0"
        Me.radLang0.Size = New System.Drawing.Size(81, 19)
        Me.radLang0.TabIndex = 0
        Me.radLang0.TabStop = True
        Me.radLang0.Text = "English UI"
        Me.radLang0.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        '
        'PanelLang2
        '
        Me.PanelLang2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PanelLang2.Controls.Add(Me.lblCurrentLang)
        Me.PanelLang2.Location = New System.Drawing.Point(12, 57)
        Me.PanelLang2.Name = "PanelLang2"
        Me.PanelLang2.Size = New System.Drawing.Size(252, 24)
        Me.PanelLang2.TabIndex = 17
        '
        'lblCurrentLang
        '
        Me.lblCurrentLang.Location = New System.Drawing.Point(0, 4)
        Me.lblCurrentLang.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCurrentLang.Name = "lblCurrentLang"
        Me.lblCurrentLang.Size = New System.Drawing.Size(238, 18)
        Me.lblCurrentLang.TabIndex = 0
        Me.lblCurrentLang.Text = "Current selected English"
        '
        'PanelLangSelect
        '
        Me.PanelLangSelect.BackgroundImage = My.Resources.sysmenu_484
        Me.PanelLangSelect.Controls.Add(Me.cobSelectLang)
        Me.PanelLangSelect.Controls.Add(Me.Label2)
        Me.PanelLangSelect.Location = New System.Drawing.Point(52, 178)
        Me.PanelLangSelect.Name = "PanelLangSelect"
        Me.PanelLangSelect.Size = New System.Drawing.Size(179, 90)
        Me.PanelLangSelect.TabIndex = 15
        '
        'cobSelectLang
        '
        Me.cobSelectLang.BackColor = System.Drawing.Color.White
        Me.cobSelectLang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobSelectLang.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cobSelectLang.FormattingEnabled = True
        Me.cobSelectLang.Items.AddRange(New Object() {"ＵＳ - 英文 (English)", "ＣＮ - 中文 (简体)", "ＴＷ - 中文 (正體)", "ＴＨ - 泰文 (ไทย)", "ＪＰ - 日文 (日本の)", "ＫＲ - 韓文 (한국의)"})
        Me.cobSelectLang.Location = New System.Drawing.Point(28, 43)
        Me.cobSelectLang.Name = "cobSelectLang"
        Me.cobSelectLang.Size = New System.Drawing.Size(121, 23)
        Me.cobSelectLang.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(31, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Game Language:"
        '
        'frmServer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(292, 417)
        Me.Controls.Add(Me.PanelLangSelect)
        Me.Controls.Add(Me.PanelPW)
        Me.Controls.Add(Me.PanelHost)
        Me.Controls.Add(Me.PanelLang2)
        Me.Controls.Add(Me.PanelLang)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkAutoRoute)
        Me.Controls.Add(Me.btnHome)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnEnter)
        Me.Controls.Add(Me.lstServer)
        Me.Controls.Add(Me.picBGimg)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmServer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DragonZalnorio Online"
        CType(Me.btnHome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEnter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBGimg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHost.ResumeLayout(False)
        Me.PanelHost.PerformLayout()
        CType(Me.btnExit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPW.ResumeLayout(False)
        Me.PanelPW.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLang.ResumeLayout(False)
        Me.PanelLang.PerformLayout()
        Me.PanelLang2.ResumeLayout(False)
        Me.PanelLangSelect.ResumeLayout(False)
        Me.PanelLangSelect.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picBGimg As System.Windows.Forms.PictureBox
    Friend WithEvents lstServer As System.Windows.Forms.ListBox
    Friend WithEvents btnHome As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancel As System.Windows.Forms.PictureBox
    Friend WithEvents btnEnter As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PanelHost As System.Windows.Forms.Panel
    Friend WithEvents lstHost As System.Windows.Forms.ListBox
    Friend WithEvents btnExit As System.Windows.Forms.PictureBox
    Friend WithEvents chkAutoRoute As System.Windows.Forms.CheckBox
    Friend WithEvents PanelPW As System.Windows.Forms.Panel
    Friend WithEvents txtPasswd As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelLang As System.Windows.Forms.Panel
    Friend WithEvents radLang1 As System.Windows.Forms.RadioButton
    Friend WithEvents radLang2 As System.Windows.Forms.RadioButton
    Friend WithEvents radLang0 As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelLang2 As System.Windows.Forms.Panel
    Friend WithEvents lblCurrentLang As System.Windows.Forms.Label
    Friend WithEvents PanelLangSelect As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cobSelectLang As System.Windows.Forms.ComboBox
End Class
