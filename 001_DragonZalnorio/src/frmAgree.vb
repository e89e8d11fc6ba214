''' <summary>
''' The last step before the game: Agree saves the chosen server into dragon.ini and starts the
''' game client; Cancel or closing the window ends the program.
''' </summary>
Public Class frmAgree

    Private Sub frmAgree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.DragonZalnorio
    End Sub

    Private Sub frmAgree_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' A close made by Application.Exit itself must not call it again: Mono's Exit would recurse.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    Private Sub btnAgree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgree.Click
        Dim ConfigPath As String = Application.StartupPath & FControl.DragonINI_Path
        ' frmServer reads name back to preselect the server on the next start.
        FControl.WriteINI("network", "name", frmServer.lstServer.Text, ConfigPath)
        FControl.WriteINI("network", "ip", FControl.AgentIP, ConfigPath)
        FControl.WriteLog(80, "啟動遊戲 " & frmServer.lstServer.Text & " " & FControl.AgentIP)
        Process.Start(IO.Path.Combine(CurDir(), FControl.DragonZalnorioBIN.TrimStart("\"c)))
        Application.Exit()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Application.Exit()
    End Sub

End Class
