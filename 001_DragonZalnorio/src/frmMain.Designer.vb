<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnCheck = New System.Windows.Forms.Button()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.lblFilePath = New System.Windows.Forms.Label()
        Me.lblCheckResult = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lstGenResult = New System.Windows.Forms.ListBox()
        Me.btnGen = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.gbSelCheck = New System.Windows.Forms.GroupBox()
        Me.lblResultName = New System.Windows.Forms.Label()
        Me.gbGenMD5 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtGenPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtGenDBPath = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbSelCheck.SuspendLayout()
        Me.gbGenMD5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(260, 23)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(75, 23)
        Me.btnCheck.TabIndex = 0
        Me.btnCheck.Text = "立即檢查"
        Me.btnCheck.UseVisualStyleBackColor = True
        '
        'txtFilePath
        '
        Me.txtFilePath.Location = New System.Drawing.Point(68, 24)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(186, 22)
        Me.txtFilePath.TabIndex = 1
        '
        'lblFilePath
        '
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(6, 27)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(56, 12)
        Me.lblFilePath.TabIndex = 2
        Me.lblFilePath.Text = "檔案路徑:"
        '
        'lblCheckResult
        '
        Me.lblCheckResult.AutoSize = True
        Me.lblCheckResult.Location = New System.Drawing.Point(68, 62)
        Me.lblCheckResult.Name = "lblCheckResult"
        Me.lblCheckResult.Size = New System.Drawing.Size(37, 12)
        Me.lblCheckResult.TabIndex = 3
        Me.lblCheckResult.Text = "Label2"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lstGenResult
        '
        Me.lstGenResult.FormattingEnabled = True
        Me.lstGenResult.ItemHeight = 12
        Me.lstGenResult.Location = New System.Drawing.Point(6, 49)
        Me.lstGenResult.Name = "lstGenResult"
        Me.lstGenResult.Size = New System.Drawing.Size(329, 100)
        Me.lstGenResult.TabIndex = 4
        '
        'btnGen
        '
        Me.btnGen.Location = New System.Drawing.Point(260, 19)
        Me.btnGen.Name = "btnGen"
        Me.btnGen.Size = New System.Drawing.Size(75, 23)
        Me.btnGen.TabIndex = 6
        Me.btnGen.Text = "立即運算"
        Me.btnGen.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(260, 16)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "讀取"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(8, 46)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(158, 100)
        Me.ListBox2.TabIndex = 10
        '
        'ListBox3
        '
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.ItemHeight = 12
        Me.ListBox3.Location = New System.Drawing.Point(177, 46)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(158, 100)
        Me.ListBox3.TabIndex = 11
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(12, 280)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(688, 88)
        Me.TextBox2.TabIndex = 12
        '
        'gbSelCheck
        '
        Me.gbSelCheck.Controls.Add(Me.lblResultName)
        Me.gbSelCheck.Controls.Add(Me.txtFilePath)
        Me.gbSelCheck.Controls.Add(Me.btnCheck)
        Me.gbSelCheck.Controls.Add(Me.lblFilePath)
        Me.gbSelCheck.Controls.Add(Me.lblCheckResult)
        Me.gbSelCheck.Location = New System.Drawing.Point(12, 174)
        Me.gbSelCheck.Name = "gbSelCheck"
        Me.gbSelCheck.Size = New System.Drawing.Size(341, 100)
        Me.gbSelCheck.TabIndex = 13
        Me.gbSelCheck.TabStop = False
        Me.gbSelCheck.Text = "自選檔案檢查"
        '
        'lblResultName
        '
        Me.lblResultName.AutoSize = True
        Me.lblResultName.Location = New System.Drawing.Point(7, 61)
        Me.lblResultName.Name = "lblResultName"
        Me.lblResultName.Size = New System.Drawing.Size(56, 12)
        Me.lblResultName.TabIndex = 4
        Me.lblResultName.Text = "顯示結果:"
        '
        'gbGenMD5
        '
        Me.gbGenMD5.Controls.Add(Me.Button3)
        Me.gbGenMD5.Controls.Add(Me.Button2)
        Me.gbGenMD5.Controls.Add(Me.txtGenPath)
        Me.gbGenMD5.Controls.Add(Me.Label1)
        Me.gbGenMD5.Controls.Add(Me.lstGenResult)
        Me.gbGenMD5.Controls.Add(Me.btnGen)
        Me.gbGenMD5.Location = New System.Drawing.Point(12, 12)
        Me.gbGenMD5.Name = "gbGenMD5"
        Me.gbGenMD5.Size = New System.Drawing.Size(341, 156)
        Me.gbGenMD5.TabIndex = 14
        Me.gbGenMD5.TabStop = False
        Me.gbGenMD5.Text = "驗證庫運算"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(179, 123)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "unlock"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(260, 123)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "lock"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtGenPath
        '
        Me.txtGenPath.Location = New System.Drawing.Point(68, 21)
        Me.txtGenPath.Name = "txtGenPath"
        Me.txtGenPath.Size = New System.Drawing.Size(186, 22)
        Me.txtGenPath.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "檔案路徑:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ListBox2)
        Me.GroupBox1.Controls.Add(Me.ListBox3)
        Me.GroupBox1.Controls.Add(Me.txtGenDBPath)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Location = New System.Drawing.Point(363, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(341, 156)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "讀取驗證庫輸出檔"
        '
        'txtGenDBPath
        '
        Me.txtGenDBPath.Location = New System.Drawing.Point(68, 18)
        Me.txtGenDBPath.Name = "txtGenDBPath"
        Me.txtGenDBPath.Size = New System.Drawing.Size(186, 22)
        Me.txtGenDBPath.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "檔案路徑:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(371, 210)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(369, 195)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Label3"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(363, 174)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbGenMD5)
        Me.Controls.Add(Me.gbSelCheck)
        Me.Controls.Add(Me.TextBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DragonZalnorio Update list"
        Me.gbSelCheck.ResumeLayout(False)
        Me.gbSelCheck.PerformLayout()
        Me.gbGenMD5.ResumeLayout(False)
        Me.gbGenMD5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents lblCheckResult As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lstGenResult As System.Windows.Forms.ListBox
    Friend WithEvents btnGen As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents gbSelCheck As System.Windows.Forms.GroupBox
    Friend WithEvents lblResultName As System.Windows.Forms.Label
    Friend WithEvents gbGenMD5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGenPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGenDBPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button

End Class
