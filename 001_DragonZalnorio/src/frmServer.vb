''' <summary>
''' Lets the player pick a game server and a network route, then passes the choice through FControl
''' to the agreement or connect form. On load it copies server names and per-server route hosts from
''' FControl into local lists and list boxes. It reads language, colour mode and level from the INI
''' file at ConfigPath, and fetches a hidden code over HTTP into hideCode. isEnable splits the flow
''' into two modes. While locked, Enter on the server list opens a code panel, and the typed code
''' either picks a route number, connects directly, or reloads the server data and unlocks. Once
''' unlocked, Enter and OK go straight to the route panel, where choosing a route writes SelLine,
''' ServerSelect, AgentIP and Patch_Path into FControl and hides this form.
''' </summary>
Public Class frmServer

    Dim HomePage As String = FControl.HomePage_URL
    ''' <summary>
    ''' Number of servers taken from FControl.ServerCount; the 1-based loops below do nothing when
    ''' it is zero, leaving every list empty.
    ''' </summary>
    Dim server_count As Integer = 0
    ''' <summary>
    ''' Built by plain string concatenation, so FControl.DragonINI_Path must start with a path
    ''' separator for the result to point inside the startup folder.
    ''' </summary>
    Dim ConfigPath As String = System.Windows.Forms.Application.StartupPath + FControl.DragonINI_Path
    ''' <summary>
    ''' servername, serverhost and serverftp are filled in step, one entry per server, at the same
    ''' index as the matching lstServer item.
    ''' </summary>
    Dim servername As New ArrayList()
    Dim serverhost As New ArrayList()
    Dim serverftp As New ArrayList()

    Dim host_count As Integer = 0
    ''' <summary>
    ''' One list per route number; each gets one FControl.HostNN entry per server, so serverhostN(i)
    ''' is route N's entry for server i.
    ''' </summary>
    Dim serverhost1 As New ArrayList()
    Dim serverhost2 As New ArrayList()
    Dim serverhost3 As New ArrayList()
    Dim serverhost4 As New ArrayList()
    Dim serverhost5 As New ArrayList()
    Dim serverhost6 As New ArrayList()
    Dim serverhost7 As New ArrayList()
    Dim serverhost8 As New ArrayList()
    Dim serverhost9 As New ArrayList()
    Dim serverhost10 As New ArrayList()

    ''' <summary>
    ''' Stays False until a matching code other than the default has reloaded the server data; while
    ''' False, OK asks for confirmation and Enter on the server list opens the code panel.
    ''' </summary>
    Dim isEnable As Boolean = False
    ''' <summary>
    ''' Whatever getPW returned at load; txtPasswd_KeyUp compares an 8-character entry against it
    ''' exactly.
    ''' </summary>
    Dim hideCode As String = ""
    Private Sub frmServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every pop-up panel starts hidden and disabled, and only PanelLang2 is shown. Handlers
        ' test these Enabled flags (PanelPW in both KeyUp handlers, PanelLangSelect in
        ' cobSelectLang), so this starting state decides how they behave.
        Me.Icon = My.Resources.DragonZalnorio
        Me.Width = 290
        Me.Height = 415
        PanelHost.Visible = False
        PanelHost.Enabled = False
        PanelPW.Visible = False
        PanelPW.Enabled = False
        PanelLangSelect.Visible = False
        PanelLangSelect.Enabled = False
        chkAutoRoute.Visible = False
        chkAutoRoute.Enabled = False
        PanelLang.Visible = False
        PanelLang.Enabled = False
        PanelLang2.Visible = True
        PanelLang2.Enabled = True

        ' Each tooltip shows a Chinese line, then an English line.
        Dim ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(PictureBox1, "前往 '遊戲設定' 版面" & vbCrLf & "Open Game Setup Page.")

        Dim ToolTip2 As New ToolTip()
        ToolTip2.SetToolTip(btnHome, "前往帳號注冊頁面" & vbCrLf & "Go to account register page.")

        Dim ToolTip3 As New ToolTip()
        ToolTip3.SetToolTip(lstServer, "選擇要連接之遊戲伺服器分流" & vbCrLf & "Select the Game Server")

        Dim ToolTip4 As New ToolTip()
        ToolTip4.SetToolTip(lstHost, "選擇較合適閣下連接的伺服器線路 " & vbCrLf & "Select the appropriate routing to connection.")

        Dim ToolTip5 As New ToolTip()
        ToolTip5.SetToolTip(btnEnter, "可通過 '齒輪按鍵' 進入設定版面! " & vbCrLf & "Through the 'Gear Icon' to enter the setting page!")


        ' Without the config file the form shows an error and ends the application instead of
        ' loading data.
        If System.IO.File.Exists(ConfigPath) Then
            server_count = FControl.ServerCount
            host_count = FControl.HostCount

            ' i runs from 1, so FControl arrays are read at i - 1; with server_count 3, indices 0,
            ' 1 and 2 are read and lstServer ends with 3 items aligned to the local lists.
            For i As Integer = 1 To server_count

                servername.Add(FControl.servername(i - 1))
                serverhost.Add(FControl.serverhost(i - 1))
                serverftp.Add(FControl.serverftp(i - 1))
                lstServer.Items.Add(FControl.servername(i - 1))

                serverhost1.Add((FControl.Host01))
                serverhost2.Add((FControl.Host02))
                serverhost3.Add((FControl.Host03))
                serverhost4.Add((FControl.Host04))
                serverhost5.Add((FControl.Host05))
                serverhost6.Add((FControl.Host06))
                serverhost7.Add((FControl.Host07))
                serverhost8.Add((FControl.Host08))
                serverhost9.Add((FControl.Host09))
                serverhost10.Add((FControl.Host10))


            Next

            ' These first route entries come from FControl.lstName; btnEnter_Click later replaces
            ' them with the selected server's own routes.
            For y As Integer = 1 To host_count
                lstHost.Items.Add("Route - " & FControl.lstName(y - 1))
            Next

            HomePage = FControl.ReadINI("network", "HomePage", "", ConfigPath)
            ' A missing AreaID key reads as "2". Values "0" to "5" set FControl.AreaID and the
            ' label text; any other value, such as "7", gives AreaID 0 and leaves the label as
            ' designed.
            Dim areaid As String = FControl.ReadINI("network", "AreaID", "2", ConfigPath)
            If areaid = "0" Then
                FControl.AreaID = 0
                lblCurrentLang.Text = "The current choice is the English interface"
            ElseIf areaid = "1" Then
                FControl.AreaID = 1
                lblCurrentLang.Text = "目前选择的是 [简体中文] 介面"
            ElseIf areaid = "2" Then
                FControl.AreaID = 2
                lblCurrentLang.Text = "目前選擇的是 [正體中文] 介面"
            ElseIf areaid = "3" Then
                FControl.AreaID = 3
                lblCurrentLang.Text = "ที่เลือกอยู่ในขณะนี้ [ไทย] อินเตอร์เฟซ"
            ElseIf areaid = "4" Then
                FControl.AreaID = 4
                lblCurrentLang.Text = "現在選択されている[日本]インタフェース"
            ElseIf areaid = "5" Then
                FControl.AreaID = 5
                lblCurrentLang.Text = "현재 [한 웬] 인터페이스 선택"
            Else
                FControl.AreaID = 0
            End If
            ' ColourMode16 defaults to "N" and SysLevel to an empty string when the keys are
            ' absent.
            FControl.ColourMode16 = FControl.ReadINI("network", "ColourMode16", "N", ConfigPath)
            FControl.SysLevel = FControl.ReadINI("network", "level", "", ConfigPath)

            ' For level "admin" the timer is started; its first tick skips server selection and
            ' opens frmMain.
            If FControl.ReadINI("network", "level", "", ConfigPath) = "admin" Then
                Timer1.Enabled = True
            End If
            ' Assigning the saved name to lstServer.Text restores the last server choice when that
            ' name is in the list.
            If FControl.ReadINI("network", "name", "", ConfigPath) <> "" Then
                lstServer.Text = FControl.ReadINI("network", "name", "", ConfigPath)
            End If
            ' Both language panels sit 25 pixels above the bottom edge of lstServer, overlapping
            ' it.
            PanelLang.Location = New Point(21, lstServer.Top + lstServer.Height - 25)
            PanelLang2.Location = New Point(21, lstServer.Top + lstServer.Height - 25)
            PanelLangSelect.Location = New Point(53, 173)
            ' getPW makes a blocking HTTP request, so the form finishes loading only after the
            ' request completes or fails.
            hideCode = getPW()
        Else
            MessageBox.Show("無法讀取系統設定, 請重新安裝或與技術人員聯絡.", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Starts a hidden cmd.exe, writes the command to its standard input and returns everything it
    ''' printed to standard output. Closing standard input makes the shell exit after the command,
    ''' which lets ReadToEnd return; the text also contains what cmd itself prints around the
    ''' command.
    ''' </summary>
    Public Function Cmd(ByVal Command As String) As String
        Dim p As New Process()
        ' Redirect the output stream of the child process. 
        p.StartInfo.FileName = "cmd.exe"
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardInput = True
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.StartInfo.CreateNoWindow = True
        p.Start()
        p.StandardInput.WriteLine(Command)
        p.StandardInput.Close()
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.Close()
        Return output
    End Function

    ''' <summary>
    ''' This form acts as the launcher's main window, so closing it by any other means ends the
    ''' whole application.
    ''' </summary>
    Private Sub frmServer_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        ' A close made by Application.Exit itself must not call it again: Mono's Exit would recurse.
        If CType(e, FormClosingEventArgs).CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    ''' <summary>
    ''' drag is set only while the mouse button is held on the background image; mousex and mousey
    ''' hold the cursor's offset from the form's top-left corner.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    ''' <summary>
    ''' The background image works as a title bar. With the cursor at (500,300) and the form at
    ''' (400,250) the offset is (100,50), so moving the cursor to (600,320) puts the form at
    ''' (500,270).
    ''' </summary>
    Private Sub picBGimg_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBGimg.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub picBGimg_MouseMove(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBGimg.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub picBGimg_MouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBGimg.MouseUp
        drag = False
    End Sub


    ''' <summary>
    ''' With a server selected, the locked path asks before the patch check. Yes fills lstHost with
    ''' that server's routes and shows PanelHost; No clears isClicktmp. The unlocked path fills and
    ''' shows the panel without asking.
    ''' </summary>
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        If isEnable = False Then
            If lstServer.SelectedIndex = -1 Then
                MessageBox.Show("請於伺服器列表中選擇要連結之伺服器." & vbCrLf & "Please select the server from list", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If MessageBox.Show("即將進行檢查更新檔, 預計需時30-60 秒, 你要進行嗎? (1007)" & vbCrLf & "The patcher will scan the file for update, It will use few second.", "DragonZalnorio Online", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    lstHost.Items.Clear()
                    ' serverhostcount gives the route count for the selected server, and j - 1
                    ' indexes its name list; a count of 2 adds "Route - " followed by names 0 and
                    ' 1.
                    For j As Integer = 1 To FControl.serverhostcount(lstServer.SelectedIndex)
                        lstHost.Items.Add("Route - " & FControl.multiServerName(lstServer.SelectedIndex)(j - 1))
                    Next
                    PanelHost.Visible = True
                    PanelHost.Enabled = True
                Else
                    ' Makes the next Enter key-up on lstServer re-arm the flag instead of
                    ' reopening the code panel.
                    isClicktmp = False
                End If
            End If
        Else
            If lstServer.SelectedIndex = -1 Then
                MessageBox.Show("請於伺服器列表中選擇要連結之伺服器." & vbCrLf & "Please select the server from list", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                lstHost.Items.Clear()
                For j As Integer = 1 To FControl.serverhostcount(lstServer.SelectedIndex)
                    lstHost.Items.Add("Route - " & FControl.multiServerName(lstServer.SelectedIndex)(j - 1))
                Next
                PanelHost.Visible = True
                PanelHost.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' One-shot flag that suppresses the code panel for a single Enter. It is cleared after a
    ''' declined patch question or an invalid route number, and set back to True by the next Enter
    ''' that does not open the panel.
    ''' </summary>
    Public isClicktmp As Boolean = True
    Private Sub lstServer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstServer.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' VB's And evaluates all three tests; the panel opens only while locked, not already
            ' open, and not suppressed.
            If isEnable = False And PanelPW.Enabled = False And isClicktmp = True Then
                PanelPW.Visible = True
                PanelPW.Enabled = True
                txtPasswd.Focus()
            Else
                isClicktmp = True
            End If
            ' Once unlocked, Enter on the server list behaves like clicking OK; the key arguments
            ' are passed on as plain EventArgs.
            If isEnable = True Then
                btnEnter_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The pressed image stays until the pointer leaves the button, because no MouseUp handler
    ''' restores it.
    ''' </summary>
    Private Sub btnEnter_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.MouseDown
        btnEnter.Image = My.Resources.OK_DN
    End Sub

    Private Sub btnEnter_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.MouseLeave
        btnEnter.Image = My.Resources.OK_NO2
    End Sub

    ''' <summary>
    ''' Cancel ends the whole application rather than closing only this form.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Application.Exit()
    End Sub

    Private Sub btnCancel_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.MouseDown
        btnCancel.Image = My.Resources.CN_DN
    End Sub

    Private Sub btnCancel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.MouseLeave
        btnCancel.Image = My.Resources.CN_NO1
    End Sub

    ''' <summary>
    ''' Opens a fixed web address in the default browser through the shell.
    ''' </summary>
    Private Sub btnHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHome.Click
        System.Diagnostics.Process.Start("https://www.game-portal.example")
    End Sub

    Private Sub btnHome_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHome.MouseDown
        btnHome.Image = My.Resources.HP_DN
    End Sub

    Private Sub btnHome_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHome.MouseLeave
        btnHome.Image = My.Resources.HP_NO
    End Sub

    ''' <summary>
    ''' Disabling the timer first makes it fire only once, and hiding rather than closing keeps
    ''' FormClosing from ending the application.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        frmMain.Show()
        Me.Visible = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' This also fires when lstHost.Items.Clear drops the selection to -1, and the first guard
    ''' returns in that case.
    ''' </summary>
    Private Sub lstHost_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstHost.SelectedIndexChanged

        If lstServer.SelectedIndex = -1 Or lstHost.SelectedIndex = -1 Then
            Return
        End If
        If lstHost.SelectedIndex < 0 And lstHost.SelectedIndex >= lstHost.Items.Count Then
            Return
        End If


        ' SelLine is the 1-based route number, so the second route gives 2; ServerSelect stays
        ' 0-based.
        FControl.SelLine = lstHost.SelectedIndex + 1
        FControl.ServerSelect = lstServer.SelectedIndex

        If FControl.SelLine = 1 Then
            FControl.AgentIP = serverhost1(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 2 Then
            FControl.AgentIP = serverhost2(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 3 Then
            FControl.AgentIP = serverhost3(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 4 Then
            FControl.AgentIP = serverhost4(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 5 Then
            FControl.AgentIP = serverhost5(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 6 Then
            FControl.AgentIP = serverhost6(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 7 Then
            FControl.AgentIP = serverhost7(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 8 Then
            FControl.AgentIP = serverhost8(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 9 Then
            FControl.AgentIP = serverhost9(lstServer.SelectedIndex)
        End If
        If FControl.SelLine = 10 Then
            FControl.AgentIP = serverhost10(lstServer.SelectedIndex)
        End If
        ' The address left in AgentIP for logging and the next form comes from multiServerHost,
        ' indexed by server and 0-based route. This is the same table shape used to list routes in
        ' btnEnter_Click; for server 1 and the first route it is multiServerHost(1)(0).
        FControl.AgentIP = FControl.multiServerHost(FControl.ServerSelect)(lstHost.SelectedIndex)

        FControl.WriteLog(90, "lstHost_SelectedIndexChanged AgentIP :" + FControl.AgentIP)
        ' The server's index is appended to whatever Patch_Path holds; "patch" with serverindex
        ' "2" becomes "patch/2".
        FControl.Patch_Path = FControl.Patch_Path & "/" & FControl.serverindex(FControl.ServerSelect)

        ' SlimEXEC 1 shows the agreement form first; any other value goes straight to the connect
        ' form.
        If FControl.SlimEXEC = 1 Then
            frmAgree.Show()
        Else
            frmConnect2.Show()
        End If
        ' Hiding keeps the application running, because FormClosing is not raised.
        Me.Hide()

    End Sub

    Private Sub btnExit_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.MouseDown
        btnExit.Image = My.Resources.select_server_007
    End Sub

    Private Sub btnExit_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.MouseLeave
        btnExit.Image = My.Resources.select_server_006
    End Sub

    ''' <summary>
    ''' Closes only the route panel and leaves the server selection as it was.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        PanelHost.Visible = False
        PanelHost.Enabled = False
    End Sub

    ''' <summary>
    ''' The panel is hidden and the text cleared before any check, so every attempt, good or bad,
    ''' needs the panel reopened with Enter on lstServer.
    ''' </summary>
    Private Sub txtPasswd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPasswd.KeyUp
        If e.KeyCode = Keys.Enter Then
            If isEnable = False And PanelPW.Enabled = True Then
                PanelPW.Visible = False
                PanelPW.Enabled = False
                Dim str As String = txtPasswd.Text
                txtPasswd.Text = ""
                ' Entries that are not 8 characters long are treated as a route number.
                ' Integer.Parse throws on text such as "abc", which gives the same message as an
                ' out-of-range number such as 5; "2" passes and goes on to btnEnter_Click.
                If str.Length <> 8 Then
                    Try
                        Dim num As Integer = Integer.Parse(str)
                        If num < 1 Or num > 3 Then
                            MessageBox.Show("線路編號必須為數字 (1-3)", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            isClicktmp = False
                            Return
                        End If
                    Catch ex As Exception
                        MessageBox.Show("線路編號必須為數字 (1-3)", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        isClicktmp = False
                        Return
                    End Try
                    btnEnter_Click(sender, e)
                Else

                    ' An 8-character entry acts only when it equals hideCode exactly; a mismatch
                    ' just leaves the panel closed.
                    If hideCode = str Then
                        ' This is the value getPW returns when its request fails. Matching it
                        ' connects at once with SelLine 0 and server 0, appends "/1" to Patch_Path
                        ' and leaves AgentIP as it was.
                        If str = "12345678" Then
                            FControl.SelLine = 0
                            FControl.ServerSelect = 0
                            FControl.Patch_Path = FControl.Patch_Path & "/1"
                            If FControl.SlimEXEC = 1 Then
                                frmAgree.Show()
                            Else
                                frmConnect2.Show()
                            End If
                            Me.Hide()
                        Else
                            ' Any other matching code first needs updDragonINI(True) to succeed,
                            ' and ends the application if it returns False.
                            If FControl.updDragonINI(True) = False Then
                                MessageBox.Show("無法讀取系統設定, 請重新安裝或與技術人員聯絡.", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Application.Exit()
                                Return
                            End If

                            If System.IO.File.Exists(ConfigPath) Then
                                Try
                                    server_count = FControl.ServerCount
                                    host_count = FControl.HostCount

                                    ' Route lists and both list boxes are cleared before
                                    ' refilling, so their indices stay aligned with the reloaded
                                    ' FControl data.
                                    serverhost1.Clear()
                                    serverhost2.Clear()
                                    serverhost3.Clear()
                                    serverhost4.Clear()
                                    serverhost5.Clear()
                                    serverhost6.Clear()
                                    serverhost7.Clear()
                                    serverhost8.Clear()
                                    serverhost9.Clear()
                                    serverhost10.Clear()

                                    lstHost.Items.Clear()
                                    lstServer.Items.Clear()

                                    For i As Integer = 1 To server_count
                                        serverhost1.Add((FControl.Host01))
                                        serverhost2.Add((FControl.Host02))
                                        serverhost3.Add((FControl.Host03))
                                        serverhost4.Add((FControl.Host04))
                                        serverhost5.Add((FControl.Host05))
                                        serverhost6.Add((FControl.Host06))
                                        serverhost7.Add((FControl.Host07))
                                        serverhost8.Add((FControl.Host08))
                                        serverhost9.Add((FControl.Host09))
                                        serverhost10.Add((FControl.Host10))
                                        lstServer.Items.Add(FControl.servername(i - 1))
                                    Next

                                    For y As Integer = 1 To host_count
                                        lstHost.Items.Add("Route - " & FControl.lstName(y - 1))
                                    Next

                                Catch ex As Exception
                                    ' Any exception while reading the reloaded counts or names
                                    ' ends the application with the settings error.
                                    MessageBox.Show("無法讀取系統設定, 請重新安裝或與技術人員聯絡.", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Application.Exit()
                                End Try
                            Else
                                MessageBox.Show("無法讀取系統設定, 請重新安裝或與技術人員聯絡.", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Application.Exit()
                            End If

                            ' Unlocks the form and opens the route panel straight away, without
                            ' the patch confirmation.
                            isEnable = True
                            btnEnter_Click(sender, e)
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Looks in the current working directory (CurDir), not the startup folder; the application
        ' exits only if the setup program was found and started.
        If System.IO.File.Exists(CurDir() & "\TeldaVik.exe") Then
            System.Diagnostics.Process.Start(IO.Path.Combine(CurDir(), "TeldaVik.exe"))
            Application.Exit()
        End If
    End Sub

    Private Sub lblCurrentLang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCurrentLang.Click
        ' The index is set while PanelLangSelect is still disabled, so the SelectedIndexChanged it
        ' raises is ignored by the Enabled check in cobSelectLang_SelectedIndexChanged.
        cobSelectLang.SelectedIndex = FControl.AreaID
        PanelLangSelect.Visible = True
        PanelLangSelect.Enabled = True
    End Sub

    Private Sub cobSelectLang_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobSelectLang.SelectedIndexChanged
        ' Reacts only to choices made while the panel is open. It hides the panel, stores the
        ' index as AreaID and refreshes the label; an index past 5 falls back to 0 with the label
        ' unchanged.
        If PanelLangSelect.Enabled = True Then
            If cobSelectLang.SelectedIndex <> -1 Then
                PanelLangSelect.Visible = False
                PanelLangSelect.Enabled = False
                FControl.AreaID = cobSelectLang.SelectedIndex
                If FControl.AreaID = 0 Then
                    lblCurrentLang.Text = "The current choice is the English interface"
                ElseIf FControl.AreaID = 1 Then
                    lblCurrentLang.Text = "目前选择的是 [简体中文] 介面"
                ElseIf FControl.AreaID = 2 Then
                    lblCurrentLang.Text = "目前選擇的是 [正體中文] 介面"
                ElseIf FControl.AreaID = 3 Then
                    lblCurrentLang.Text = "ที่เลือกอยู่ในขณะนี้ [ไทย] อินเตอร์เฟซ"
                ElseIf FControl.AreaID = 4 Then
                    lblCurrentLang.Text = "現在選択されている[日本]インタフェース"
                ElseIf FControl.AreaID = 5 Then
                    lblCurrentLang.Text = "현재 [한 웬] 인터페이스 선택"
                Else
                    FControl.AreaID = 0
                End If
                ' Saving the Integer AreaID to the INI file makes the next load restore this
                ' language; choosing the fourth entry writes 3.
                FControl.WriteINI("network", "AreaID", FControl.AreaID, ConfigPath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Posts "type=showPassword" form-encoded to FControl.HomePage_URL and returns the whole
    ''' response body for hideCode. With no declared return type it returns Object. Any failure,
    ''' including a WebException that GetResponse raises for an HTTP error status, returns
    ''' "12345678" instead. Because the body is compared exactly, extra characters such as a
    ''' trailing newline keep it from matching an 8-character entry.
    ''' </summary>
    Function getPW()
        Dim myUrl As String = FControl.HomePage_URL
        Dim myPostData As String = "type=showPassword"

        ' A fresh cookie container is made on each call; response cookies are added to it but
        ' dropped when the function returns.
        Dim myCookieContainer As New System.Net.CookieContainer
        Dim myUTF8 As New System.Text.UTF8Encoding
        Dim myPostBytes As Byte() = myUTF8.GetBytes(myPostData)

        Dim myHttpWebRequest As System.Net.HttpWebRequest = System.Net.WebRequest.Create(myUrl)

        FControl.WriteLog(90, "getPW() :" + myUrl)

        myHttpWebRequest.Method = "POST"
        myHttpWebRequest.KeepAlive = True
        myHttpWebRequest.CookieContainer = myCookieContainer
        myHttpWebRequest.ContentType = "application/x-www-form-urlencoded"
        myHttpWebRequest.Referer = myUrl
        myHttpWebRequest.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Patcher/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        ' ContentLength must equal the UTF-8 byte count of the body; the ASCII text
        ' "type=showPassword" gives 17 bytes.
        myHttpWebRequest.ContentLength = myPostBytes.Length

        Try
            ' The body must be written and the stream closed before GetResponse, which sends the
            ' request and waits for the reply.
            Dim mySendStream As System.IO.Stream = myHttpWebRequest.GetRequestStream()
            mySendStream.Write(myPostBytes, 0, myPostBytes.Length)
            mySendStream.Close()

            Dim myHttpWebResponse As System.Net.HttpWebResponse = myHttpWebRequest.GetResponse()
            myCookieContainer.Add(myHttpWebResponse.Cookies)

            Dim myReadStream As New IO.StreamReader(myHttpWebResponse.GetResponseStream())
            Dim myReadData As String = myReadStream.ReadToEnd()
            myReadStream.Close()

            Return (myReadData)
        Catch ex As Exception
            Return ("12345678")
        End Try
    End Function
End Class
