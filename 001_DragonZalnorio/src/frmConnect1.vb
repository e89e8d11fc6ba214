''' <summary>
''' Startup form that looks for an already running copy of the launcher and the game, then tries
''' patch servers in a fixed order until one answers. Load reads the log level and the user SID,
''' scans each process's module path to decide slim mode, and starts a 10 ms timer so the connection
''' attempts run after Load returns. Before each FControl.updDragonINI(False) call, the tick sets
''' the shared FControl.isSSL, HomePage_URL and PatchSerID values, so they must be in place first.
''' The first success shows frmServer and hides this form, and three failures end the application.
''' getHostID and getPatcherServerIP each post one form field and turn the reply into a checked
''' number or address string.
''' </summary>
Public Class frmConnect1

    Private Sub frmConnect1_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        ' A close made by Application.Exit itself must not call it again: Mono's Exit would recurse.
        If CType(e, FormClosingEventArgs).CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    Private Sub frmConnect1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no default proxy, later web requests go straight to the server and skip system
        ' proxy detection.
        System.Net.WebRequest.DefaultWebProxy = Nothing
        ' Allows up to four simultaneous connections per host for the requests made after this
        ' point.
        System.Net.ServicePointManager.DefaultConnectionLimit = 4

        FControl.SysLevel = FControl.ReadINI("network", "level", "", Application.StartupPath & FControl.DragonINI_Path)
        FControl.WriteLog(80, "1001 - 程式開始執行並初始化")
        Dim i As Integer

        Dim mySid As New UserSid
        ' Hyphens are removed from the SID text, so "S-1-5-21" becomes "S1521".
        FControl.m_MySID = mySid.GetUserSid(System.Security.Principal.WindowsIdentity.GetCurrent().Token).Replace("-", "")

        Me.Width = 290
        Me.Height = 87
        Me.StartPosition = FormStartPosition.CenterScreen

        Me.Icon = My.Resources.DragonZalnorio

        Dim p As Process
        Dim DragonZalnorioLauncher As Boolean
        Dim DragonZalnorioRun As Boolean

        p = Process.GetCurrentProcess

        ' Full path of this executable, used to find running launcher processes by path.
        Dim launcherPath As String = p.MainModule.FileName
        i = 0
        Dim processes As Process() = Process.GetProcesses()

        FControl.WriteLog(90, "1002 - 準備檢查龍族是否運中行")
        '使用foreach進入每個process看是否有全路徑
        For Each proc As Process In processes
            ' Reading MainModule throws for processes this user cannot inspect. The empty Catch
            ' skips them so the scan goes on.
            Try
                Dim procPath As String = proc.MainModule.FileName
                ' This is a substring test, and the current process matches its own path. So
                ' whenever its module is readable this flag is set, and slim mode in practice
                ' depends on the game check below.
                If procPath.IndexOf(launcherPath) <> -1 Then
                    DragonZalnorioLauncher = True
                    i = i + 1
                    FControl.WriteLog(90, "1003A - 發現Patcher 執行中")

                End If
                ' The game path is built from the current working directory, not the startup
                ' folder, so a different working directory changes what matches.
                If procPath.IndexOf(CurDir() & FControl.DragonZalnorioBIN) <> -1 Then
                    DragonZalnorioRun = True
                    FControl.WriteLog(90, "1003B - 發現龍族正在執行中")
                End If
            Catch ex As Exception
            End Try
        Next
        FControl.WriteLog(90, "1004 - 龍族運行程序檢查完成")
        ' Slim mode needs both flags: launcher found and game found.
        If DragonZalnorioLauncher = True And DragonZalnorioRun = True Then
            FControl.SlimEXEC = 1
            FControl.WriteLog(90, "1005 - 設定為簡易模式(重覆執行中)")
        End If
        FControl.WriteLog(90, "1006 - 啟動計時器")
        ' The 10 ms interval only defers the work, because the tick disables the timer at once and
        ' so runs a single time.
        tmrStartup.Interval = 10
        tmrStartup.Enabled = True
    End Sub

    Private Shared Function ValidateCertificate( _
             ByVal sender As Object, _
             ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, _
             ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, _
             ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' A certificate is accepted only when no SSL policy error is reported. A name mismatch or
        ' a chain failure rejects the connection.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Private Sub tmrStartup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStartup.Tick
        tmrStartup.Enabled = False
        FControl.WriteLog(90, "1007 - 於計時器中")

        FControl.WriteLog(90, "1012 - 準備讀取更新程式資料")

        ' The callback is process-wide, so it also applies to every later HTTPS request, including
        ' those made from other forms.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate
        ' [network] PatchServer in dragon.ini, when set, takes the place of every built-in address.
        Dim PatchServer As String = FControl.ReadINI("network", "PatchServer", "", Application.StartupPath & FControl.DragonINI_Path)

        ' Windows XP gets plain HTTP and other systems get HTTPS, and isSSL is set to match the
        ' chosen scheme.
        If frmDownload2.GetOSVersion = "WinXP" Then
            FControl.isSSL = False
            FControl.HomePage_URL = "http://update2.patcher.example/"
        Else
            FControl.isSSL = True
            FControl.HomePage_URL = "https://update2.patcher.example/"
        End If
        ' The override is applied after the scheme is chosen, so isSSL may not match the scheme of
        ' the override URL.
        If PatchServer <> "" Then FControl.HomePage_URL = PatchServer

        ' PatchSerID records which attempt succeeded: 1 for the first, 0 for the second, 2 for the
        ' last.
        FControl.PatchSerID = 1

        FControl.WriteLog(80, "1014 - 嘗試連接 Patcher Server (主要)")
        FControl.WriteLog(90, "1014 - 嘗試以 " & FControl.HomePage_URL & " 連接")
        ' updDragonINI reads the shared URL and SSL values, so they have to be set before this
        ' call.
        If FControl.updDragonINI(False) = True Then
            FControl.WriteLog(90, "1015 - 與 " & FControl.HomePage_URL & " 連接成功")
            FControl.WriteLog(80, "1015A - 成功連接 Patcher Server (主要)")
            frmServer.Show()
            Me.Hide()
        Else

            FControl.WriteLog(80, "1014B - 與 'Patcher Server' 連接失敗")
            If frmDownload2.GetOSVersion = "WinXP" Then
                FControl.isSSL = False
                FControl.HomePage_URL = "http://update.patcher.example/"
            Else
                FControl.isSSL = True
                FControl.HomePage_URL = "https://update.patcher.example/"
            End If
            If PatchServer <> "" Then FControl.HomePage_URL = PatchServer
            ' Both the second attempt and the third attempt below run only after every earlier
            ' attempt has failed.
            FControl.PatchSerID = 0
            If FControl.updDragonINI(False) = True Then
                FControl.WriteLog(90, "1015 - 與 " & FControl.HomePage_URL & " 連接成功")
                FControl.WriteLog(80, "1015B - 成功連接 Patcher Server (後備)")
                frmServer.Show()
                Me.Hide()
            Else
                FControl.WriteLog(80, "1014D - 與 'Patcher Server' 連接失敗")
                FControl.PatchSerID = 2
                Dim iss As String = "203.0.113.10"

                If iss <> "" Then
                    FControl.isSSL = False
                    FControl.HomePage_URL = "http://203.0.113.20/~patcher/"
                    If PatchServer <> "" Then FControl.HomePage_URL = PatchServer
                    If FControl.updDragonINI(False) = True Then
                        FControl.WriteLog(90, "1015 - 與 " & FControl.HomePage_URL & " 連接成功")
                        FControl.WriteLog(80, "1015C - 成功連接 Patcher Server (IP)")
                        frmServer.Show()
                        Me.Hide()
                        Exit Sub
                    End If

                End If

                FControl.WriteLog(80, "1014F - 與 'Patcher Server' 連接失敗")
                ' Reached only after all three attempts fail.
                MessageBox.Show("與伺服器連接失敗, 請檢查網絡連線狀況或稍後再作嘗試. (1004)" & vbCrLf & "Connect to Server fail, Please check the network or try again!", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()

                Me.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Posts "type=show" and reads the reply as an integer. A reply that is not a number gives 2,
    ''' and a number outside 0 to 4 gives 2, so "7" returns 2 and "3" returns 3. Any exception
    ''' returns 0, which callers cannot tell apart from a real reply of 0.
    ''' </summary>
    Public Function getHostID()
        Dim PostData As Byte()
        Dim HttpFormURL As String = "http://portal.example/"
        Dim PatchServer As String = FControl.ReadINI("network", "PatchServer", "", Application.StartupPath & FControl.DragonINI_Path)
        If PatchServer <> "" Then HttpFormURL = PatchServer
        Dim FormInputPOST As String = "type=show"

        Dim cookieJar As New System.Net.CookieContainer
        Dim encoding As New System.Text.UTF8Encoding
        '將欄位轉為位元資料
        PostData = encoding.GetBytes(FormInputPOST)

        Dim req As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(HttpFormURL), System.Net.HttpWebRequest)
        FControl.WriteLog(90, "getHostID() :" & HttpFormURL)

        req.Method = "POST"
        req.KeepAlive = True
        req.CookieContainer = cookieJar
        req.ContentType = "application/x-www-form-urlencoded"
        req.Referer = HttpFormURL
        req.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Patcher/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        ' ContentLength must be set before GetRequestStream. Here it is 9 bytes for "type=show".
        req.ContentLength = PostData.Length

        Try
            '發出POST請求
            Dim newStream As System.IO.Stream = req.GetRequestStream()
            newStream.Write(PostData, 0, PostData.Length)
            newStream.Close()

            '取得Response內容
            Dim response As System.Net.HttpWebResponse = DirectCast(req.GetResponse(), System.Net.HttpWebResponse)
            ' The cookie container is local, so cookies are not kept from one call to the next.
            cookieJar.Add(response.Cookies)
            Dim sr As New System.IO.StreamReader(response.GetResponseStream)
            Dim responseText As String = sr.ReadToEnd()
            sr.Close()

            Dim hostID As Integer
            If Not Int32.TryParse(responseText, hostID) Then
                Return 2
            Else
                If hostID < 0 Or hostID > 4 Then
                    hostID = 2
                End If
                Return hostID
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Posts "type=patcher_server" and returns the reply text only when its length fits a dotted
    ''' IPv4 address. The text itself is not checked.
    ''' </summary>
    Public Function getPatcherServerIP()
        Dim PostData As Byte()
        Dim HttpFormURL As String = "http://203.0.113.30/~launcher/"
        Dim PatchServer As String = FControl.ReadINI("network", "PatchServer", "", Application.StartupPath & FControl.DragonINI_Path)
        If PatchServer <> "" Then HttpFormURL = PatchServer
        Dim FormInputPOST As String = "type=patcher_server"

        Dim cookieJar As New System.Net.CookieContainer
        Dim encoding As New System.Text.UTF8Encoding
        '將欄位轉為位元資料
        PostData = encoding.GetBytes(FormInputPOST)

        Dim req As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(HttpFormURL), System.Net.HttpWebRequest)
        FControl.WriteLog(90, "getPatcherServerIP() :" & HttpFormURL)

        req.Method = "POST"
        req.KeepAlive = True
        req.CookieContainer = cookieJar
        req.ContentType = "application/x-www-form-urlencoded"
        req.Referer = HttpFormURL
        req.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Patcher/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
        req.ContentLength = PostData.Length

        Try
            '發出POST請求
            Dim newStream As System.IO.Stream = req.GetRequestStream()
            newStream.Write(PostData, 0, PostData.Length)
            newStream.Close()

            '取得Response內容
            Dim response As System.Net.HttpWebResponse = DirectCast(req.GetResponse(), System.Net.HttpWebResponse)
            cookieJar.Add(response.Cookies)
            Dim sr As New System.IO.StreamReader(response.GetResponseStream)
            Dim responseText As String = sr.ReadToEnd()
            sr.Close()
            If responseText.Length >= 7 And responseText.Length <= 15 Then
                Return responseText
            Else
                Return ""
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
