<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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

    'Windows 窗體設計工具所需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows 窗體設計工具所需的程序
    '可以使用 Windows 窗體設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.cobScreenSize = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnEnableWin8 = New System.Windows.Forms.Button()
        Me.btnDisableWin8 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDisableAccelerator = New System.Windows.Forms.Button()
        Me.btnEnableAccelerator = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkHome2F9 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkEnableMusic = New System.Windows.Forms.CheckBox()
        Me.chkEnableEffect = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cobAreaCode = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkLockCursor = New System.Windows.Forms.CheckBox()
        Me.chkUsedSysCursor = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnUAC = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.chkEnableDeadCapture = New System.Windows.Forms.CheckBox()
        Me.chkEnableNewLevelColor = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkDisableMagicEffect = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkDisableWeather = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cobScreenSize
        '
        Me.cobScreenSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobScreenSize.FormattingEnabled = True
        Me.cobScreenSize.Items.AddRange(New Object() {"800x600 (Default)", "1024x600", "1024x768", "1280x720", "1920x1080", "2560x1600"})
        Me.cobScreenSize.Location = New System.Drawing.Point(130, 75)
        Me.cobScreenSize.Name = "cobScreenSize"
        Me.cobScreenSize.Size = New System.Drawing.Size(121, 21)
        Me.cobScreenSize.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "解析度 : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 109)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "2. 顯示卡的硬體加速控制:"
        '
        'btnEnableWin8
        '
        Me.btnEnableWin8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnableWin8.Location = New System.Drawing.Point(37, 74)
        Me.btnEnableWin8.Name = "btnEnableWin8"
        Me.btnEnableWin8.Size = New System.Drawing.Size(75, 23)
        Me.btnEnableWin8.TabIndex = 1
        Me.btnEnableWin8.Text = "啟用"
        Me.btnEnableWin8.UseVisualStyleBackColor = True
        '
        'btnDisableWin8
        '
        Me.btnDisableWin8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisableWin8.Location = New System.Drawing.Point(162, 74)
        Me.btnDisableWin8.Name = "btnDisableWin8"
        Me.btnDisableWin8.Size = New System.Drawing.Size(75, 23)
        Me.btnDisableWin8.TabIndex = 2
        Me.btnDisableWin8.Text = "停用"
        Me.btnDisableWin8.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(195, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "1. 使用 Windows 8 的全屏相容模式 : "
        '
        'btnDisableAccelerator
        '
        Me.btnDisableAccelerator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisableAccelerator.Location = New System.Drawing.Point(162, 137)
        Me.btnDisableAccelerator.Name = "btnDisableAccelerator"
        Me.btnDisableAccelerator.Size = New System.Drawing.Size(75, 23)
        Me.btnDisableAccelerator.TabIndex = 5
        Me.btnDisableAccelerator.Text = "停用"
        Me.btnDisableAccelerator.UseVisualStyleBackColor = True
        '
        'btnEnableAccelerator
        '
        Me.btnEnableAccelerator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnableAccelerator.Location = New System.Drawing.Point(37, 137)
        Me.btnEnableAccelerator.Name = "btnEnableAccelerator"
        Me.btnEnableAccelerator.Size = New System.Drawing.Size(75, 23)
        Me.btnEnableAccelerator.TabIndex = 4
        Me.btnEnableAccelerator.Text = "啟用"
        Me.btnEnableAccelerator.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.Location = New System.Drawing.Point(28, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(209, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "滑鼠連點快捷鍵 (啟用 F9 / F10 方式) : "
        '
        'chkHome2F9
        '
        Me.chkHome2F9.AutoSize = True
        Me.chkHome2F9.Location = New System.Drawing.Point(308, 40)
        Me.chkHome2F9.Name = "chkHome2F9"
        Me.chkHome2F9.Size = New System.Drawing.Size(15, 14)
        Me.chkHome2F9.TabIndex = 4
        Me.chkHome2F9.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 217)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "開啟背景音效 : "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 235)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "開啟效果音效 : "
        '
        'chkEnableMusic
        '
        Me.chkEnableMusic.AutoSize = True
        Me.chkEnableMusic.Location = New System.Drawing.Point(308, 217)
        Me.chkEnableMusic.Name = "chkEnableMusic"
        Me.chkEnableMusic.Size = New System.Drawing.Size(15, 14)
        Me.chkEnableMusic.TabIndex = 7
        Me.chkEnableMusic.UseVisualStyleBackColor = True
        '
        'chkEnableEffect
        '
        Me.chkEnableEffect.AutoSize = True
        Me.chkEnableEffect.Location = New System.Drawing.Point(308, 235)
        Me.chkEnableEffect.Name = "chkEnableEffect"
        Me.chkEnableEffect.Size = New System.Drawing.Size(15, 14)
        Me.chkEnableEffect.TabIndex = 8
        Me.chkEnableEffect.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "遊戲語言選擇 :"
        '
        'cobAreaCode
        '
        Me.cobAreaCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobAreaCode.FormattingEnabled = True
        Me.cobAreaCode.Items.AddRange(New Object() {"ＵＳ - 英文 (English)", "ＴＷ - 中文 (正體)", "ＣＮ - 中文 (简体)", "ＴＨ - 泰文 (ไทย)", "ＪＰ - 日文 (日本の)", "ＫＲ - 韓文 (한국의)"})
        Me.cobAreaCode.Location = New System.Drawing.Point(130, 47)
        Me.cobAreaCode.Name = "cobAreaCode"
        Me.cobAreaCode.Size = New System.Drawing.Size(121, 21)
        Me.cobAreaCode.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(28, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "開啟滑鼠游標鎖定:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(28, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "顯示系統滑鼠游標 :"
        '
        'chkLockCursor
        '
        Me.chkLockCursor.AutoSize = True
        Me.chkLockCursor.Location = New System.Drawing.Point(308, 83)
        Me.chkLockCursor.Name = "chkLockCursor"
        Me.chkLockCursor.Size = New System.Drawing.Size(15, 14)
        Me.chkLockCursor.TabIndex = 13
        Me.chkLockCursor.UseVisualStyleBackColor = True
        '
        'chkUsedSysCursor
        '
        Me.chkUsedSysCursor.AutoSize = True
        Me.chkUsedSysCursor.Location = New System.Drawing.Point(308, 127)
        Me.chkUsedSysCursor.Name = "chkUsedSysCursor"
        Me.chkUsedSysCursor.Size = New System.Drawing.Size(15, 14)
        Me.chkUsedSysCursor.TabIndex = 14
        Me.chkUsedSysCursor.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnUAC)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cobScreenSize)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cobAreaCode)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(275, 139)
        Me.Panel1.TabIndex = 15
        '
        'btnUAC
        '
        Me.btnUAC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUAC.Location = New System.Drawing.Point(190, 105)
        Me.btnUAC.Name = "btnUAC"
        Me.btnUAC.Size = New System.Drawing.Size(60, 23)
        Me.btnUAC.TabIndex = 21
        Me.btnUAC.Text = "UAC"
        Me.btnUAC.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(14, 110)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(155, 13)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "如需要雙開請停用 UAC 功能"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(245, 32)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "基本設置"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.btnDisableAccelerator)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.btnEnableAccelerator)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.btnEnableWin8)
        Me.Panel2.Controls.Add(Me.btnDisableWin8)
        Me.Panel2.Location = New System.Drawing.Point(12, 157)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(275, 167)
        Me.Panel2.TabIndex = 16
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(12, 34)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(242, 13)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "修復 Createsurface(primary)Failed! 專用 (二選一)"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(15, 122)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(205, 13)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "(在遊戲以外時建議復原硬件加速功能)"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.Location = New System.Drawing.Point(11, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(245, 32)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Windows 7 相容性設置"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.chkEnableDeadCapture)
        Me.Panel3.Controls.Add(Me.chkEnableNewLevelColor)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.chkDisableMagicEffect)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.chkDisableWeather)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.chkUsedSysCursor)
        Me.Panel3.Controls.Add(Me.chkHome2F9)
        Me.Panel3.Controls.Add(Me.chkLockCursor)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.chkEnableMusic)
        Me.Panel3.Controls.Add(Me.chkEnableEffect)
        Me.Panel3.Location = New System.Drawing.Point(304, 12)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(365, 312)
        Me.Panel3.TabIndex = 17
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(28, 189)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(178, 13)
        Me.Label22.TabIndex = 25
        Me.Label22.Text = "在角色死亡時自動截圖保存 (F12)"
        '
        'chkEnableDeadCapture
        '
        Me.chkEnableDeadCapture.AutoSize = True
        Me.chkEnableDeadCapture.Location = New System.Drawing.Point(308, 189)
        Me.chkEnableDeadCapture.Name = "chkEnableDeadCapture"
        Me.chkEnableDeadCapture.Size = New System.Drawing.Size(15, 14)
        Me.chkEnableDeadCapture.TabIndex = 24
        Me.chkEnableDeadCapture.UseVisualStyleBackColor = True
        '
        'chkEnableNewLevelColor
        '
        Me.chkEnableNewLevelColor.AutoSize = True
        Me.chkEnableNewLevelColor.Location = New System.Drawing.Point(308, 169)
        Me.chkEnableNewLevelColor.Name = "chkEnableNewLevelColor"
        Me.chkEnableNewLevelColor.Size = New System.Drawing.Size(15, 14)
        Me.chkEnableNewLevelColor.TabIndex = 23
        Me.chkEnableNewLevelColor.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(28, 169)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(202, 13)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "使用新式的等級色彩 (100級為 黃字) : "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(28, 289)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(88, 13)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "關閉魔法特效 : "
        '
        'chkDisableMagicEffect
        '
        Me.chkDisableMagicEffect.AutoSize = True
        Me.chkDisableMagicEffect.Location = New System.Drawing.Point(308, 289)
        Me.chkDisableMagicEffect.Name = "chkDisableMagicEffect"
        Me.chkDisableMagicEffect.Size = New System.Drawing.Size(15, 14)
        Me.chkDisableMagicEffect.TabIndex = 21
        Me.chkDisableMagicEffect.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(28, 271)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 13)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "關閉天氣變化 : "
        '
        'chkDisableWeather
        '
        Me.chkDisableWeather.AutoSize = True
        Me.chkDisableWeather.Location = New System.Drawing.Point(308, 271)
        Me.chkDisableWeather.Name = "chkDisableWeather"
        Me.chkDisableWeather.Size = New System.Drawing.Size(15, 14)
        Me.chkDisableWeather.TabIndex = 19
        Me.chkDisableWeather.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(28, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(245, 13)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "(勾選後滑鼠連點快捷鍵將停用 Home / End 鍵)"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(28, 97)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(217, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "(勾選後滑鼠游標無法直接移離遊戲介面)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(28, 141)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(241, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "(勾選後遊戲將同時顯示作業系統的滑鼠游標)"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label12.Location = New System.Drawing.Point(17, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(329, 32)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "遊戲相關設定"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(683, 337)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "系統設定"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cobScreenSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnEnableWin8 As System.Windows.Forms.Button
    Friend WithEvents btnDisableWin8 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDisableAccelerator As System.Windows.Forms.Button
    Friend WithEvents btnEnableAccelerator As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkHome2F9 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkEnableMusic As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableEffect As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cobAreaCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkLockCursor As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsedSysCursor As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chkDisableMagicEffect As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkDisableWeather As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents chkEnableNewLevelColor As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnUAC As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chkEnableDeadCapture As System.Windows.Forms.CheckBox

End Class
