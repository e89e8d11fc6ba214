' Checks the local game files against an MD5 list from the patch server, reports what is out of
' date, and then hands off to frmDownload2. On load, Timer1 fetches the two server lists, or in
' the "DEBUG" system level tmrChkFile starts the check directly. tmrChkFile then starts the
' myCheck BackgroundWorker. Its DoWork unlocks the game folders, compares each listed file and
' adds the names from LogFail.txt to the errFilename/errMD5code lists and the counts tally. The
' completion handler either aborts because too many files are missing or shows frmDownload2. Those
' lists, counts and m are shared state held outside this class.
Imports System.Net
Imports System.IO
Imports System.ComponentModel

Public Class frmConnect2

    ''' <summary>
    ''' Runs the scan off the UI thread. Its handlers are wired in Load and it is started only from
    ''' tmrChkFile_Tick. ReportProgress values stay within 1 to 100, which is the default
    ''' ProgressBar range, because Load never changes Maximum.
    ''' </summary>
    Public myCheck As New BackgroundWorker
    ''' <summary>
    ''' Holds the scan duration in seconds as text, converted from the Double TotalSeconds.
    ''' rptUpdateLST puts it on the first line of its report.
    ''' </summary>
    Public chkTime As String

    Public Overridable Property Timeout As Integer
        Get
            Return _Timeout
        End Get
        Set(value As Integer)
            _Timeout = value
        End Set
    End Property
    Private _Timeout As Integer

    ''' <summary>
    ''' Sets the form's size and icon, then starts exactly one of the two timers. In the "DEBUG"
    ''' level the online MD5 download is skipped, so the check uses whatever cfilename, cMD5code and
    ''' m already hold. The handlers are added here, before any timer tick can call RunWorkerAsync.
    ''' </summary>
    Private Sub frmConnect2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 290
        Me.Height = 87
        Me.StartPosition = FormStartPosition.CenterScreen
        ProgressBar1.Minimum = 0
        ProgressBar1.Visible = False

        Me.Icon = My.Resources.DragonZalnorio

        If SysLevel = "DEBUG" Then
            Me.tmrChkFile.Enabled = True
        Else
            Me.Timer1.Enabled = True
        End If


        ' 設定myCheck

        myCheck.WorkerReportsProgress = True
        myCheck.WorkerSupportsCancellation = True

        ' Add event handlers. 
        AddHandler myCheck.DoWork, AddressOf myCheck_Dowork
        AddHandler myCheck.RunWorkerCompleted, AddressOf myCheck_RunWorkCompleted
        AddHandler myCheck.ProgressChanged, AddressOf OnProgressChanged


    End Sub

    ''' <summary>
    ''' Raised on the UI thread after DoWork returns. If counts exceeds DownloadMax the update is
    ''' abandoned; for example, with a limit of 500 and 501 bad files the application exits. Exit
    ''' Sub is needed because Application.Exit returns, and frmDownload2 would otherwise still be
    ''' shown.
    ''' </summary>
    Private Sub myCheck_RunWorkCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        Me.Hide()

        WriteLog(0, "共 " & counts & "個需要更新.")
        If counts > DownloadMax Then
            MsgBox("遊戲更新失敗, 由於遺失的檔案太多, 請重新安裝遊戲主程式." & vbNewLine _
                   & "Too many file is missing, Please re-install the Client.")
            WriteLog(0, "遊戲更新失敗, 由於遺失的檔案太多, 請重新安裝遊戲主程式.")
            Application.Exit()
            Exit Sub
        End If

        frmDownload2.Show()

    End Sub
    ''' <summary>
    ''' Raised on the UI thread, so the bar can be updated here. The status text in UserState is
    ''' ignored.
    ''' </summary>
    Private Sub OnProgressChanged(sender As Object, e As ProgressChangedEventArgs)
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Runs only when SlimEXEC is 0. It unlocks twelve subfolders of the current directory two at a
    ''' time and reports progress 1 to 10 between pairs. An exception stops the remaining folders,
    ''' but the completion log line is still written and True is still returned. It must run inside
    ''' DoWork, because it calls myCheck.ReportProgress.
    ''' </summary>
    Public Function unLockAll()
        If (SlimEXEC = 0) Then
            Try
                WriteLog(99, "1008A - 解除資料夾鎖夾")

                gameUnLock(CurDir() & "\Char")
                gameUnLock(CurDir() & "\Data")

                myCheck.ReportProgress(1, "Unlock....")

                gameUnLock(CurDir() & "\Effect")
                gameUnLock(CurDir() & "\Event")

                myCheck.ReportProgress(2, "Unlock....")

                gameUnLock(CurDir() & "\Item")
                gameUnLock(CurDir() & "\Itemdata")

                myCheck.ReportProgress(4, "Unlock....")

                gameUnLock(CurDir() & "\Itemtable")
                gameUnLock(CurDir() & "\Magic")


                myCheck.ReportProgress(6, "Unlock....")

                gameUnLock(CurDir() & "\Map")
                gameUnLock(CurDir() & "\Object")

                myCheck.ReportProgress(8, "Unlock....")

                gameUnLock(CurDir() & "\SKill")
                gameUnLock(CurDir() & "\Sound")

                myCheck.ReportProgress(10, "Unlock....")

            Catch ex As Exception
                WriteLog(99, "1008B - 解除資料夾出現異常")
            End Try
            WriteLog(99, "1009 - 解除資料夾鎖定完成")
        End If
        Return (True)
    End Function

    Private Sub myCheck_Dowork(sender As Object, e As DoWorkEventArgs)
        Dim output As String

        ' Unlocking comes before any hashing, so the folders are unlocked before their files are
        ' read.
        unLockAll()

        Try
            Dim i As Integer = 0

            Dim chkStartTime As DateTime = DateTime.Now()

            Dim errFilename2 As String = ""


            myCheck.ReportProgress(10, "Ready Start....")

            ' The loop covers the first m entries of the server list set by GetMD5Online. counts
            ' is not reset here, so it adds to any earlier value.
            While (i < m)

                output = MD5(CurDir() & "\" & cfilename(i))

                ' A file passes only if its hash matches, it exists and its size is non-zero. VB's
                ' And evaluates all three operands, so MD5 and GetFileSize are also called for a
                ' missing file. If either throws, the Catch below ends the application.
                If (cMD5code(i) = output) And (System.IO.File.Exists(CurDir() & "\" & cfilename(i))) And (GetFileSize(CurDir() & "\" & cfilename(i)) <> 0) Then
                Else
                    ' Entries whose path resolves outside the current directory, such as "..\x",
                    ' are neither recorded nor counted.
                    If IsInGameFolder(CStr(cfilename(i))) Then
                        errFilename2 = CStr(cfilename(i))
                        ' Removes the current-directory text in case the list entry contains it,
                        ' so the recorded name is relative.
                        errFilename2 = errFilename2.Replace(CurDir(), "")
                        errFilename.Add(errFilename2)
                        errMD5code.Add(cMD5code(i))
                        WriteLog(0, "File should be update - " & errFilename2)
                        counts = counts + 1
                    End If
                End If

                ' Maps the loop from 10 to 90 percent. With m = 200 and i = 100 the value is 0.5 ×
                ' 80 + 10 = 50. The / operator is floating division, so the result is not
                ' truncated to 0.
                myCheck.ReportProgress(CInt((i / m) * 80 + 10), "Scanning....")

                i = i + 1
            End While

            'log最後一次的更新結果
            Dim cfile As String
            ' Each line of LogFail.txt inside the game folder is queued again with the placeholder
            ' hash "-1". Names are not de-duplicated, so a file that fails both checks is counted
            ' twice.
            cfile = CurDir() & "\" & "LogFail.txt"

            If (System.IO.File.Exists(cfile)) Then
                Dim fileReader As System.IO.StreamReader
                fileReader = New System.IO.StreamReader(cfile)

                While fileReader.Peek <> -1
                    Dim errFilename2Line As String
                    errFilename2Line = fileReader.ReadLine()
                    If IsInGameFolder(errFilename2Line) Then
                        errFilename.Add(errFilename2Line)
                        errMD5code.Add("-1")
                        WriteLog(0, "File should be update - " & errFilename2Line)
                        counts = counts + 1
                    End If
                End While
                fileReader.Close()
            End If

            Dim chkEndTime As DateTime = DateTime.Now()

            ' The elapsed time covers the hash loop and the LogFail.txt pass, but not unLockAll.
            chkTime = chkEndTime.Subtract(chkStartTime).TotalSeconds

            ' The report is sent only when something needs updating. Any failure inside it is
            ' swallowed, so it never stops the scan.
            If counts > 0 Then
                rptUpdateLST()
            End If


        Catch ex As Exception
            ' Any error in the scan ends the application with code 2001. The final ReportProgress
            ' below still runs.
            MsgBox("檢查失敗, 請重新再嘗試。 (2001)")
            WriteLog(0, "檢查失敗, 請重新再嘗試。 (2001)")
            Application.Exit()
        End Try


        ' Setting the bar to 100 is the last step before RunWorkerCompleted fires.
        myCheck.ReportProgress(100, "Finished....")
    End Sub

    ''' <summary>
    ''' Synchronous UI-thread variant of the hash loop. It does no unlocking and no LogFail.txt
    ''' pass. The bar's Maximum is set to m and its Value to each index, so it ends at m − 1. Errors
    ''' exit with code 2002.
    ''' </summary>
    Public Function ChkFile()
        Dim output As String
        Try
            Dim i As Integer = 0

            ProgressBar1.Maximum = m
            ProgressBar1.Value = 0

            Dim chkStartTime As DateTime = DateTime.Now()

            Dim errFilename2 As String = ""

            While (i < m)

                output = MD5(CurDir() & "\" & cfilename(i))

                If (cMD5code(i) = output) And (System.IO.File.Exists(CurDir() & "\" & cfilename(i))) And (GetFileSize(CurDir() & "\" & cfilename(i)) <> 0) Then
                Else
                    If IsInGameFolder(CStr(cfilename(i))) Then
                        errFilename2 = CStr(cfilename(i))
                        errFilename2 = errFilename2.Replace(CurDir(), "")
                        errFilename.Add(errFilename2)
                        errMD5code.Add(cMD5code(i))
                        WriteLog(0, "File should be update - " & errFilename2)
                        counts = counts + 1
                    End If

                End If

                ProgressBar1.Value = i

                i = i + 1

            End While

            Dim chkEndTime As DateTime = DateTime.Now()

            chkTime = chkEndTime.Subtract(chkStartTime).TotalSeconds

            If counts > 0 Then
                rptUpdateLST()
            End If


        Catch ex As Exception
            MsgBox("檢查失敗, 請重新再嘗試。 (2002)")
            WriteLog(0, "查失敗, 請重新再嘗試。 (2002)")
            Application.Exit()
        End Try

        Return (True)
    End Function

    ''' <summary>
    ''' Posts the scan duration and the first counts names of errFilename to the report endpoint.
    ''' The text is URL-encoded as the POST field and the session id is sent as MySID. Every
    ''' exception, including network errors, is caught and ignored, and the reply is read and
    ''' discarded. It always returns True.
    ''' </summary>
    Public Function rptUpdateLST()
        Try
            Dim UploadURL As String = HomePage_URL & "/Report/report.php?type=Update"
            WriteLog(90, "rptUpdateLST() :" & UploadURL)

            Dim LstStr As String
            LstStr = "總共花費:" & chkTime & "秒" & vbNewLine
            Dim i As Integer = 0
            ' With counts = 0 the loop does not run and only the duration line is sent.
            For i = 0 To counts - 1
                LstStr = LstStr & errFilename(i).ToString & vbNewLine
            Next

            Dim PostString As String
            PostString = "POST=" & WebUtility.UrlEncode(LstStr) & "&MySID=" & m_MySID

            '初始化設置
            Dim myCookies As New CookieContainer()

            Dim encoding As New System.Text.UTF8Encoding()
            ' ContentLength is taken from the UTF-8 byte count, not the string length, so the two
            ' always agree.
            Dim byteData As Byte() = encoding.GetBytes(PostString)

            '建立HttpWebRequest對象 
            Dim oReq As HttpWebRequest = DirectCast(HttpWebRequest.Create(UploadURL), HttpWebRequest)

            '設置Post方式提交，并設置cookie
            oReq.Method = "POST"
            oReq.KeepAlive = True
            ' Each call uses a new CookieContainer, so no cookies carry over between reports.
            oReq.CookieContainer = myCookies

            '請求的類型
            oReq.ContentType = "application/x-www-form-urlencoded"
            oReq.Referer = UploadURL
            oReq.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Patcher/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
            oReq.ContentLength = byteData.Length

            '發送請求
            Dim postStream As Stream = oReq.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()

            '獲得response之後記得添加新的cookie
            Dim oResp As HttpWebResponse = DirectCast(oReq.GetResponse(), HttpWebResponse)
            myCookies.Add(oResp.Cookies)

            ' 獲取回應資料 
            Dim reader As New StreamReader(oResp.GetResponseStream)
            Dim result As String = reader.ReadToEnd
            reader.Close()
        Catch ex As Exception

        End Try

        Return (True)

    End Function

    ''' <summary>
    ''' Appends the user's line choice (SelLine) to the shared PingLogText before posting it. Each
    ''' call therefore lengthens that text for later calls. Failures are swallowed exactly as in
    ''' rptUpdateLST.
    ''' </summary>
    Public Function rptPingStatus()
        Try
            Dim UploadURL As String = HomePage_URL & "/Report/report.php?type=Ping"
            WriteLog(90, "rptPingStatus() :" & UploadURL)

            PingLogText = PingLogText & vbNewLine & "使用者選擇為: " & SelLine


            Dim PostString As String
            PostString = "POST=" & PingLogText

            '初始化設置
            Dim myCookies As New CookieContainer()

            Dim encoding As New System.Text.UTF8Encoding()
            Dim byteData As Byte() = encoding.GetBytes(PostString)

            '建立HttpWebRequest對象 
            Dim oReq As HttpWebRequest = DirectCast(HttpWebRequest.Create(UploadURL), HttpWebRequest)

            '設置Post方式提交，并設置cookie
            oReq.Method = "POST"
            oReq.KeepAlive = True
            oReq.CookieContainer = myCookies

            '請求的類型
            oReq.ContentType = "application/x-www-form-urlencoded"
            oReq.Referer = UploadURL
            oReq.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.1; ru; rv:1.9.2.3) Patcher/20100401 Firefox/4.0 (.NET CLR 3.5.30729)"
            oReq.ContentLength = byteData.Length

            '發送請求
            Dim postStream As Stream = oReq.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()

            '獲得response之後記得添加新的cookie
            Dim oResp As HttpWebResponse = DirectCast(oReq.GetResponse(), HttpWebResponse)
            myCookies.Add(oResp.Cookies)

            ' 獲取回應資料 
            Dim reader As New StreamReader(oResp.GetResponseStream)
            Dim result As String = reader.ReadToEnd
            reader.Close()
        Catch ex As Exception

        End Try

        Return (True)

    End Function

    ''' <summary>
    ''' Counts the CRLF-separated segments and returns the number as a string. "a" &amp; vbNewLine
    ''' &amp; "b" gives 2, and an empty string gives 1 because Split returns one empty element.
    ''' </summary>
    Public Function GetLineCount(ByVal Text As String) As String
        GetLineCount = Split(Text, vbNewLine).Length
    End Function

    ''' <summary>
    ''' GetFullPath resolves ".." segments before the prefix test. The trailing separator on baseDir
    ''' stops a sibling folder such as C:\Game2 from matching C:\Game. Any path error makes the file
    ''' count as outside the folder.
    ''' </summary>
    Private Function IsInGameFolder(ByVal fileName As String) As Boolean
        Try
            Dim baseDir As String = Path.GetFullPath(CurDir()).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim fullName As String = Path.GetFullPath(CurDir() & "\" & fileName)
            Return fullName.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes up to 11 attempts (i from 0 to 10), each with a 3-second timeout. A successful
    ''' download replaces cfilename and cMD5code and sets m to the number of lines. If every attempt
    ''' fails, error 1001 is shown, the application exits and False is returned, which makes
    ''' Timer1_Tick skip the rest.
    ''' </summary>
    Public Function GetMD5Online()
        Dim GetOK As Boolean = False
        Dim i As Integer = 0
        While i <= 10
            WriteLog(99, "GetMD5Online " & HomePage_URL & "/" & Patch_Path & Path_MD5Online)
            Try
                ' Create a request using a URL that can receive a post.
                Dim request As WebRequest = WebRequest.Create(HomePage_URL & "/" & Patch_Path & Path_MD5Online & "?" & Date.Now.ToString("yyyyMMdd"))
                WriteLog(90, "GetMD5Online() :" & HomePage_URL & "/" & Patch_Path & Path_MD5Online)


                request.Timeout = 3000

                ' Get the response.
                Dim response As WebResponse = request.GetResponse()

                ' Open the stream using a StreamReader for easy access.
                Dim reader As New StreamReader(response.GetResponseStream())

                ' Read the content.
                Dim responseFromServer As String = reader.ReadToEnd()

                reader.Close()

                ' The lists are cleared before parsing, so a retry does not keep entries from an
                ' attempt that failed partway through.
                cfilename.Clear()
                cMD5code.Clear()

                ' Lines are split only on CRLF. Every line, including the last, must contain "|",
                ' or IndexOf returns -1, Substring throws and the attempt is retried.
                Dim rArr() As String = Split(responseFromServer, vbNewLine)

                Dim sepPos As Integer
                Dim filename As String, MD5code As String
                m = 0
                While m < rArr.Length
                    sepPos = rArr(m).IndexOf("|")
                    filename = rArr(m).Substring(0, sepPos)
                    ' Takes everything after the first "|". "Map\a.map|abc" gives sepPos = 9 and
                    ' "abc".
                    MD5code = rArr(m).Substring(sepPos + 1, Len(rArr(m)) - sepPos - 1)
                    cfilename.Add(filename)
                    cMD5code.Add(MD5code)
                    m = m + 1
                End While

                GetOK = True
            Catch ex As Exception
                GetOK = False

            End Try
            If GetOK Then
                Exit While
            End If
            i = i + 1
        End While

        If Not GetOK Then
            MessageBox.Show("與伺服器連接失敗, 請檢查網絡連線狀況或稍後再作嘗試. (1001)" & vbNewLine & "Connect to Server fail, Please check the network or try again!", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteLog(0, "Exit 1001")
            Application.Exit()
            Return (False)
        End If
        Return (True)

    End Function

    ''' <summary>
    ''' Same retry and parsing rules as GetMD5Online. It fills sfilename and sMD5code and sets m2
    ''' instead, and reports failure as 1002F.
    ''' </summary>
    Public Function GetMD5Online2()
        Dim GetOK As Boolean = False
        Dim i As Integer = 0
        While i <= 10
            WriteLog(99, "GetMD5Online2 " & HomePage_URL & "/" & Patch_Path & Path_MD5Online2)
            Try
                ' Create a request using a URL that can receive a post.
                Dim request As WebRequest = WebRequest.Create(HomePage_URL & "/" & Patch_Path & Path_MD5Online2 & "?" & Date.Now.ToString("yyyyMMdd"))
                WriteLog(90, "GetMD5Online2() :" & HomePage_URL & "/" & Patch_Path & Path_MD5Online2)


                request.Timeout = 3000

                ' Get the response.
                Dim response As WebResponse = request.GetResponse()

                ' Open the stream using a StreamReader for easy access.
                Dim reader As New StreamReader(response.GetResponseStream())

                ' Read the content.
                Dim responseFromServer As String = reader.ReadToEnd()

                reader.Close()

                sfilename.Clear()
                sMD5code.Clear()

                Dim rArr() As String = Split(responseFromServer, vbNewLine)

                Dim sepPos As Integer
                Dim filename As String, MD5code As String
                m2 = 0
                While m2 < rArr.Length
                    sepPos = rArr(m2).IndexOf("|")
                    filename = rArr(m2).Substring(0, sepPos)
                    MD5code = rArr(m2).Substring(sepPos + 1, Len(rArr(m2)) - sepPos - 1)
                    sfilename.Add(filename)
                    sMD5code.Add(MD5code)
                    m2 = m2 + 1
                End While

                GetOK = True
            Catch ex As Exception
                GetOK = False

            End Try
            If GetOK Then
                Exit While
            End If
            i = i + 1
        End While

        If Not GetOK Then
            MessageBox.Show("與伺服器連接失敗, 請檢查網絡連線狀況或稍後再作嘗試. (1002F)" & vbNewLine & "Connect to Server fail, Please check the network or try again!", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteLog(0, "Exit 1002F")
            Application.Exit()
            Return (False)
        End If
        Return (True)

    End Function



    ''' <summary>
    ''' Reads the same "name|md5" format from the local file Path_MD5Table. It appends without
    ''' clearing the lists, while m is reset to count only the lines read here. Any error exits with
    ''' code 2003.
    ''' </summary>
    Public Function GetMD5Table()
        Try
            Dim sepPos As Integer

            ' Reading a text file.
            Dim rArr() As String = File.ReadAllLines(Path_MD5Table)


            Dim filename As String, MD5code As String
            m = 0
            For Each rLine As String In rArr
                sepPos = rLine.IndexOf("|")
                filename = rLine.Substring(0, sepPos)
                MD5code = rLine.Substring(sepPos + 1, Len(rLine) - sepPos - 1)
                cfilename.Add(filename)
                cMD5code.Add(MD5code)
                m = m + 1
            Next

        Catch ex As Exception
            MsgBox("檢查失敗, 請重新再嘗試。 (2003)")
            WriteLog(0, "檢查失敗, 請重新再嘗試。 (2003)")
            Application.Exit()
        End Try

        Return (True)
    End Function

    ''' <summary>
    ''' The timer is disabled first so the worker starts once. RunWorkerAsync throws if the worker
    ''' is already busy.
    ''' </summary>
    Private Sub tmrChkFile_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrChkFile.Tick
        tmrChkFile.Enabled = False
        myCheck.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' One-shot handler. The client list must load before the second list is fetched and before
    ''' tmrChkFile is enabled. tmrChkFile starts the scan on its next tick, and the result of
    ''' GetMD5Online2 does not affect that step.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Timer1.Enabled = False

        If GetMD5Online() = True Then

            GetMD5Online2()


            ProgressBar1.Visible = True
            tmrChkFile.Enabled = True

        End If

    End Sub


End Class
