<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgree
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblAgree = New System.Windows.Forms.Label()
        Me.btnAgree = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblAgree
        '
        Me.lblAgree.Location = New System.Drawing.Point(12, 12)
        Me.lblAgree.Name = "lblAgree"
        Me.lblAgree.Size = New System.Drawing.Size(266, 110)
        Me.lblAgree.TabIndex = 0
        Me.lblAgree.Text = "進入遊戲即表示你同意遵守遊戲規則及使用條款。" & vbCrLf & vbCrLf & "By entering the game you agree to follow the game rules and the terms of use."
        '
        'btnAgree
        '
        Me.btnAgree.Location = New System.Drawing.Point(40, 130)
        Me.btnAgree.Name = "btnAgree"
        Me.btnAgree.Size = New System.Drawing.Size(100, 28)
        Me.btnAgree.TabIndex = 1
        Me.btnAgree.Text = "同意 Agree"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(150, 130)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "取消 Cancel"
        '
        'frmAgree
        '
        Me.AcceptButton = Me.btnAgree
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(290, 170)
        Me.Controls.Add(Me.lblAgree)
        Me.Controls.Add(Me.btnAgree)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmAgree"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DragonZalnorio Online"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAgree As System.Windows.Forms.Label
    Friend WithEvents btnAgree As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

End Class
