#Region "Import Libary"

Imports System.ComponentModel
Imports System.Net
Imports System.IO
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

#End Region

''' <summary>
''' Runs a game launcher's patch step: it downloads the files named in errFilename one by one from a
''' chosen mirror into the working folder, then verifies their MD5 hashes, writes display settings
''' to the INI file and opens frmAgree. The shared counter counts decides the mode: while it is
''' above zero the main button starts downloads, and once it is zero the button checks the files and
''' launches. Downloads run as a timer chain: tmrStartDL starts one asynchronous WebClient transfer,
''' its completion handler enables tmrStartDL2, and tmrStartDL2 moves cobDownloadList to the next
''' entry and re-enables tmrStartDL until the last file, where it sets counts to zero.
''' cobDownloadList keeps an extra entry at index 0, so file i of errFilename sits at index i + 1.
''' AreaID picks the texts: 0 or above 2 gives English, 1 and 2 give Chinese.
''' </summary>
Public Class frmDownload2

#Region "Variable"
    ''' <summary>
    ''' A single WebClient is reused for every file in the chain; WithEvents wires its progress and
    ''' completion events to the handlers below, and the completion handler drives the next step.
    ''' </summary>
    Private WithEvents fileDownloader As New WebClient()
    Private SavePath As String = CurDir()
    ''' <summary>
    ''' Copy of counts taken at load. counts is set to zero when the chain ends, so the check loop
    ''' in btnDownload_Click reads this copy to know how many files to verify, and restores counts
    ''' from it when a check fails.
    ''' </summary>
    Public Shared UpdateCount As Integer

#End Region

#Region "Download"

    ''' <summary>
    ''' Accepts a server certificate only when the TLS handshake reported no policy errors;
    ''' tmrStartDL_Tick installs it on ServicePointManager, which applies it to every HTTPS request
    ''' in the process.
    ''' </summary>
    Private Shared Function ValidateCertificate(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Tests that target resolves under baseFolder. The added trailing separator keeps sibling
    ''' folders out: with base C:\Game the root is C:\Game\, so C:\GameX\a fails, and C:\Game\..\x
    ''' resolves to C:\x and fails too. A path that GetFullPath rejects gives False.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal target As String) As Boolean
        Try
            Dim root As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim full As String = Path.GetFullPath(target)
            Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills lstNotice with the notice text, one list item per CRLF-separated line. AreaID picks
    ''' the notice file: 0 or above 2 reads Notice_Path2, 1 reads Notice_Path3, 2 reads Notice_Path.
    ''' Any failure in the request or read shows a connection error and exits the application;
    ''' otherwise it returns True.
    ''' </summary>
    Function GetNotice()
        Try
            Dim strHTML As String
            Dim myWebRequest As WebRequest
            If AreaID = 0 Or AreaID > 2 Then
                myWebRequest = WebRequest.Create(HomePage_URL & "/" & Patch_Path & Notice_Path2)
            ElseIf AreaID = 1 Then
                myWebRequest = WebRequest.Create(HomePage_URL & "/" & Patch_Path & Notice_Path3)
            Else
                myWebRequest = WebRequest.Create(HomePage_URL & "/" & Patch_Path & Notice_Path)
            End If

            ' The request is synchronous, so the form's Load waits here until the server answers.
            Dim myWebResponse As WebResponse = myWebRequest.GetResponse()
            Dim sr As New System.IO.StreamReader(myWebResponse.GetResponseStream())
            strHTML = sr.ReadToEnd()
            sr.Close()
            Dim i As Integer
            Dim lines() As String
            lines = Split(strHTML, vbCrLf)

            For i = 0 To lines.Length - 1
                lstNotice.Items.Add(lines(i))
            Next

        Catch ex As Exception
            MessageBox.Show("與伺服器連接失敗, 請檢查網絡連線狀況或稍後再作嘗試. (1004B)" & vbCrLf & "Connect to Server fail, Please check the network or try again!", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Maps Environment.OSVersion to a label. btnDownload_Click only tests for "Win8/10", which
    ''' comes from NT 6.2, 6.3 or any major version above 6; NT 5.x or 6.x with a minor not listed
    ''' falls out of the inner Select and reaches "Unknown" at the end.
    ''' </summary>
    Function GetOSVersion() As String
        Dim nvi As Integer

        ' Get the operating system type.
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S
                Return "Win 3.1"
            Case PlatformID.Win32Windows
                nvi = Environment.OSVersion.Version.Minor
                Select Case nvi
                    Case 0
                        Return "Win95"
                    Case 10
                        Return "Win98"
                    Case 90
                        Return "WinME"
                    Case Else
                        Return "Unknown"
                End Select
            Case PlatformID.Win32NT
                nvi = Environment.OSVersion.Version.Major
                Select Case nvi
                    Case 3
                        Return "NT 3.51"
                    Case 4
                        Return "NT 4.0"
                    Case 5
                        nvi = Environment.OSVersion.Version.Minor
                        Select Case nvi
                            Case 0
                                Return "Win2000"
                            Case 1
                                Return "WinXP"
                            Case 2
                                Return "Win2003"
                        End Select
                    Case 6
                        nvi = Environment.OSVersion.Version.Minor
                        Select Case nvi
                            Case 0
                                Return "Vista/Win2008Server"
                            Case 1
                                Return "Win7/Win2008Server R2"
                            Case 2
                                Return "Win8/10"
                            Case 3
                                Return "Win8/10"
                        End Select
                    Case Else
                        Return "Win8/10"

                End Select
            Case PlatformID.WinCE
                Return "Win CE"
        End Select
        Return "Unknown"
    End Function
#End Region

    ''' <summary>
    ''' Builds the localized resolution list and tooltips, restores the saved resolution, fills the
    ''' download list and puts the form into download or launch mode according to counts.
    ''' </summary>
    Private Sub frmDownload2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If AreaID = 0 Or AreaID > 2 Then
            chkWindows.Text = "Windowed"
            cobScreenSize.Items.Clear()
            cobScreenSize.Items.Add("Resolution: 800x600 (Default)")
            cobScreenSize.Items.Add("Resolution: 1024x600")
            cobScreenSize.Items.Add("Resolution: 1024x768")
            cobScreenSize.Items.Add("Resolution: 1280x720")
            cobScreenSize.Items.Add("Resolution: 1920x1080")
            cobScreenSize.Items.Add("Resolution: 2560x1600")
            cobScreenSize.Items.Add("Resolution: 3840x2160")
            cobScreenSize.Items.Add("Resolution: 2560x1080")
            cobScreenSize.Items.Add("Resolution: 1420x600")

            Dim toolTip As Windows.Forms.ToolTip = New ToolTip()

            toolTip.SetToolTip(Me.chkWindows, "Click this option to run in windows mode.")
            Dim toolTip2 As Windows.Forms.ToolTip = New ToolTip()

            toolTip2.SetToolTip(Me.cobFileServer, "Select the file server for download Update pack.")
            Dim toolTip3 As Windows.Forms.ToolTip = New ToolTip()
            toolTip3.SetToolTip(Me.cobScreenSize, "Select the game resolution.")
            Dim toolTip4 As Windows.Forms.ToolTip = New ToolTip()
            toolTip4.SetToolTip(Me.btnDownload, "If the update process cannot be successfully, " & vbCrLf & "Please press the 'Homepage' to manually download the update file to paste to game folder.")
        Else
            cobScreenSize.Items.Clear()
            cobScreenSize.Items.Add("解析度: 800x600 (預設)")
            cobScreenSize.Items.Add("解析度: 1024x600")
            cobScreenSize.Items.Add("解析度: 1024x768")
            cobScreenSize.Items.Add("解析度: 1280x720")
            cobScreenSize.Items.Add("解析度: 1920x1080")
            cobScreenSize.Items.Add("解析度: 2560x1600")
            cobScreenSize.Items.Add("解析度: 3840x2160")
            cobScreenSize.Items.Add("解析度: 2560x1080")
            cobScreenSize.Items.Add("解析度: 1420x600")

            Dim toolTip As Windows.Forms.ToolTip = New ToolTip()
            toolTip.SetToolTip(Me.chkWindows, "預設為全屏幕模式執行，如要使用視窗模式，請勾選此選項。")
            Dim toolTip2 As Windows.Forms.ToolTip = New ToolTip()
            toolTip2.SetToolTip(Me.cobFileServer, "請選擇更新檔下載的伺服器")
            Dim toolTip3 As Windows.Forms.ToolTip = New ToolTip()
            toolTip3.SetToolTip(Me.cobScreenSize, "選擇合適閣下的遊戲解析度")
            Dim toolTip4 As Windows.Forms.ToolTip = New ToolTip()
            toolTip4.SetToolTip(Me.btnDownload, "如更新過程無法順利完成，" & vbCrLf & "請按 Homepage 手動下載更新檔覆蓋至遊戲中。")
        End If

        ' PatchSerID gives the default mirror; AreaID 1 always starts on index 2, the
        ' fixed-address mirror in tmrStartDL_Tick.
        cobFileServer.SelectedIndex = PatchSerID
        If AreaID = 1 Then
            cobFileServer.SelectedIndex = 2
        End If

        ' ScreenSize stores an index into the nine resolution entries above, as written by
        ' btnDownload_Click; the string is converted on assignment, so it must be numeric and
        ' within 0 to 8.
        Dim newSize As String = ReadINI("network", "ScreenSize", "0", CurDir() & DragonINI_Path)
        cobScreenSize.SelectedIndex = newSize
        ' Both combo boxes share one spot; the code shows the mirror choice while downloading and
        ' the resolution choice when ready to launch.
        cobScreenSize.Location = New System.Drawing.Point(cobFileServer.Left, cobFileServer.Top)

        If SlimEXEC = 1 Then
            chkWindows.Visible = False
        End If
        Me.Icon = My.Resources.DragonZalnorio
        Me.Width = 290
        Me.Height = 415
        Dim i As Integer

        ' Entry 0 sits before the patch files, so errFilename(i) lands at list index i + 1 and the
        ' chain can step the index from 1 to counts.
        cobDownloadList.Items.Add("ftp://ftp.microsoft.com/bussys/sql/ODBCUTIL.ZIP")

        ' Entries are built on this base; tmrStartDL_Tick later replaces this exact text with the
        ' chosen mirror's base, so both literals must stay equal.
        FTPSite = "https://update.patchmirror.example/_DRPatch/"
        UpdateCount = counts
        For i = 0 To counts - 1
            cobDownloadList.Items.Add(FTPSite & errFilename(i))
        Next i

        cobDownloadList.Visible = False
        txtSaveName.Visible = False

        ' Runs before the mode is set; if the notice can't be fetched, the application exits from
        ' inside GetNotice.
        GetNotice()

        ' Setting 0 and then 1 raises SelectedIndexChanged, so creSavePath recomputes txtSaveName
        ' for the first patch file.
        cobDownloadList.SelectedIndex = 0
        ' Download mode: the status names errFilename(0), and ProgressBar2 runs from 0 to counts
        ' as files advance.
        If counts > 0 Then
            cobScreenSize.Visible = False
            cobDownloadList.SelectedIndex = 1
            If AreaID = 0 Or AreaID > 2 Then
                lblStatusTitle.Text = "Download : " & errFilename(cobDownloadList.SelectedIndex - 1)
                lblStatus1.Text = "Count : " & counts
                lblStatus2.Text = "Size : N/A"
            Else
                lblStatusTitle.Text = "準備下載 : " & errFilename(cobDownloadList.SelectedIndex - 1)
                lblStatus1.Text = "檔案數目 : " & counts
                lblStatus2.Text = "檔案大小 : N/A"
            End If
            ProgressBar2.Value = 0
            ProgressBar2.Maximum = counts
        Else


            ' Nothing to download: show the resolution choice, report the current route and switch
            ' the button to its start image. SelLine 0 is shown as route 1; a higher value uses
            ' the name at SelLine - 1.
            cobScreenSize.Visible = True
            cobFileServer.Visible = False
            If AreaID = 0 Or AreaID > 2 Then
                lblStatusTitle.Text = "Done..."
                If SelLine = 0 Then
                    lblStatus1.Text = "Routing: 1"
                Else
                    lblStatus1.Text = "Routing: " & lstName(SelLine - 1)
                    lblStatus1.Text = "Routing: " & multiServerName(ServerSelect)(SelLine - 1)
                End If
                lblStatus2.Text = ""
            Else
                lblStatusTitle.Text = "下載完成..."
                If SelLine = 0 Then
                    lblStatus1.Text = "目前選擇線路: 1"
                Else
                    lblStatus1.Text = "目前選擇線路: " & lstName(SelLine - 1)
                    lblStatus1.Text = "目前選擇線路: " & multiServerName(ServerSelect)(SelLine - 1)
                End If
                lblStatus2.Text = ""
            End If

            btnDownload.Image = My.Resources.ST_NO
        End If

    End Sub


#Region "Form_Unload"
    ''' <summary>
    ''' Closing this form ends the whole application, since the other forms are left running
    ''' otherwise.
    ''' </summary>
    Private Sub frmDownload2_FormClosing(sender As System.Object, e As System.EventArgs) Handles Me.FormClosing
        ' A close made by Application.Exit itself must not call it again: Mono's Exit would recurse.
        If CType(e, FormClosingEventArgs).CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub
#End Region

#Region "Function"
    ''' <summary>
    ''' Derives the save path from the selected URL: everything after the last slash is appended to
    ''' the working folder. An entry ending in /_DRPatch/\Data\a.dat gives fileName \Data\a.dat. It
    ''' runs on every SelectedIndexChanged, so txtSaveName follows the current entry.
    ''' </summary>
    Private Sub creSavePath() Handles cobDownloadList.SelectedIndexChanged
        Dim fileName As String
        fileName = Mid(cobDownloadList.Text, InStrRev(cobDownloadList.Text, "/") + 1)
        If Not SavePath.EndsWith("\"c) Then SavePath = SavePath & "\"c
        txtSaveName.Text = CurDir() & "\" & fileName
    End Sub
#End Region

    ''' <summary>
    ''' Enter on the notice list acts as the start button only in launch mode; while files are
    ''' pending it does nothing, so a key press can't begin a download.
    ''' </summary>
    Private Sub lstNotice_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lstNotice.KeyUp
        If e.KeyCode = Keys.Enter Then
            If counts = 0 Then btnDownload_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Two modes by counts. With counts 0 it verifies every file, handles a replaced launcher,
    ''' saves display settings and opens frmAgree; otherwise it unlocks the game folders and starts
    ''' the download chain.
    ''' </summary>
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        cobFileServer.Visible = False
        If counts = 0 Then
            Dim i As Integer
            Dim fileMD5 As String
            Dim homePage As String
            ' A file passes when its MD5 matches errMD5code and it exists, or when its expected
            ' code is "-1", which skips the check. The first failing file ends the loop.
            For i = 0 To UpdateCount - 1
                fileMD5 = FControl.MD5(CurDir() & "\" & errFilename(i))
                If (errMD5code(i) = fileMD5) And (File.Exists(CurDir() & "\" & errFilename(i))) Then
                    'Nothing to do!
                ElseIf errMD5code(i) = "-1" Then
                    'Nothing to do!
                Else
                    MsgBox("檔案更新無法完成 " & vbCrLf & "File update is not success!", MsgBoxStyle.OkOnly, "DragonZalnorio Online")
                    ' Restores download mode from the saved count and reselects index 1, so the
                    ' next click downloads the whole list again from the first file, with the
                    ' mirror choice offered.
                    counts = UpdateCount
                    cobDownloadList.SelectedIndex = 1
                    cobScreenSize.Visible = False
                    cobFileServer.Visible = True
                    cobFileServer.Enabled = True
                    Exit Sub
                End If
            Next


            Dim ConfigPath As String
            ConfigPath = Application.StartupPath & DragonINI_Path
            Dim isWin8 As String

            ' UpdMe 1 means the launcher's own executable was replaced during the chain; the new
            ' copy is started and this process exits instead of launching the game. If the new
            ' executable is missing, the homepage from the INI is opened for a manual install.
            If UpdMe = 1 Then
                If File.Exists(CurDir() & "\DragonZalnorio.exe") Then

                    MessageBox.Show("遊戲更新程式版本升級了! 請重新執行遊戲!" & vbCrLf & "The core is updated, It must restart now!", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Shell(IO.Path.Combine(CurDir(), "DragonZalnorio.exe"))
                Else
                    MsgBox(" 系統發生異常, 請手動重新安裝登入器更新檔. " & vbCrLf & "Please download the update pack to insatll.", MsgBoxStyle.OkOnly, "DragonZalnorio Online")
                    homePage = ReadINI("network", "HomePage", "", ConfigPath)
                    Process.Start(homePage)
                End If

                Try
                    ' LogFail.txt is removed before exiting; a failed delete is only logged.
                    If File.Exists(CurDir() & "\LogFail.txt") Then
                        Dim fileInf2 As New IO.FileInfo(CurDir() & "\LogFail.txt")
                        'Delete the file. 
                        fileInf2.Delete()
                    End If
                Catch ex As Exception
                    WriteLog(0, "錯誤檔案: " & CurDir() & "\LogFail.txt")
                End Try
                Application.Exit()

            End If

            Render = ReadINI("network", "Render", "0", CurDir() & DragonINI_Path)

            ' Saves the index that the form's Load reads back into cobScreenSize.
            WriteINI("network", "ScreenSize", cobScreenSize.SelectedIndex.ToString, ConfigPath)
            ' Three window setups: the checkbox or SlimEXEC gives a bordered window without mouse
            ' lock; otherwise a "Win8/10" result or an isWin8 flag of "1", together with Render 0,
            ' gives a borderless window with mouse lock; anything else gives full screen.
            If (chkWindows.Checked = True) Or (SlimEXEC = 1) Then
                WriteINI("network", "UseWindowMode", "1", ConfigPath)
                WriteINI("network", "Border", "1", ConfigPath)
                WriteINI("network", "UseMouseLock", "0", ConfigPath)
            Else

                isWin8 = ReadINI("network", "isWin8", "0", ConfigPath)
                If ((GetOSVersion() = "Win8/10" Or isWin8 = "1") And Render = 0) Then
                    WriteINI("network", "UseWindowMode", "1", ConfigPath)
                    WriteINI("network", "UseMouseLock", "1", ConfigPath)
                    WriteINI("network", "Border", "0", ConfigPath)
                Else
                    WriteINI("network", "UseWindowMode", "0", ConfigPath)
                    WriteINI("network", "UseMouseLock", "0", ConfigPath)
                    WriteINI("network", "Border", "0", ConfigPath)
                End If
            End If

            ' Hide rather than Close, because closing would run FormClosing and end the
            ' application.
            frmAgree.Show()
            Me.Hide()

        Else
            Try
                ' Folders are unlocked before any download; an exception from any call is
                ' swallowed and skips the folders after it, but the chain still starts.
                gameUnLock(CurDir() & "\Char")
                gameUnLock(CurDir() & "\Data")
                gameUnLock(CurDir() & "\Effect")
                gameUnLock(CurDir() & "\Event")
                gameUnLock(CurDir() & "\Item")
                gameUnLock(CurDir() & "\Itemdata")
                gameUnLock(CurDir() & "\Itemtable")
                gameUnLock(CurDir() & "\Magic")
                gameUnLock(CurDir() & "\Map")
                gameUnLock(CurDir() & "\Object")
                gameUnLock(CurDir() & "\SKill")
                gameUnLock(CurDir() & "\Sound")

            Catch ex As Exception

            End Try
            ' The chain begins on a timer tick rather than inside this click handler.
            tmrStartDL.Enabled = True
        End If

    End Sub

#Region "Download progress"
    ''' <summary>
    ''' The pressed image follows the mode that counts selects in btnDownload_Click.
    ''' </summary>
    Private Sub btnDownload_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.MouseDown
        Dim PIC As Bitmap
        If counts = 0 Then
            PIC = My.Resources.ST_DN
        Else
            PIC = My.Resources.UD_DW
        End If
        btnDownload.Image = PIC
    End Sub

    Private Sub btnDownload_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.MouseLeave
        Dim PIC As Bitmap
        If counts = 0 Then
            PIC = My.Resources.ST_NO
        Else
            PIC = My.Resources.UD_NO
        End If
        btnDownload.Image = PIC
    End Sub

    '當下載完成後要做的工作
    ' If e.Cancelled Then 代表使用者中止下載
    Private Sub DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles fileDownloader.DownloadFileCompleted
        fileDownloader.Dispose()
        ' Only a successful transfer enables tmrStartDL2; a cancel or error leaves both timers
        ' off, so the chain stops on that file and the status says why.
        If e.Cancelled Then
            lblStatus2.Text = "使用者中斷了下載作業！"
        ElseIf Not IsNothing(e.Error) Then
            '判斷有否(錯誤訊息)
            If AreaID = 0 Or AreaID > 2 Then
                lblStatus2.Text = "Download Fail"
            Else
                lblStatus2.Text = "下載失敗"
            End If
            MsgBox(e.Error.GetBaseException.Message, MsgBoxStyle.OkOnly, "DragonZalnorio Online")
            '發生錯誤
        Else
            lblStatus2.Text = "下載中 ..."
            tmrStartDL2.Enabled = True
        End If
    End Sub
    '當檔案在下載時,這區塊的程式會一直重覆執行;直到下載完畢.
    Private Sub fileDownloader_DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs) Handles fileDownloader.DownloadProgressChanged
        ' ProgressBar1 tracks the current file in percent, while ProgressBar2 is advanced per file
        ' by tmrStartDL2.
        lblStatus1.Text = "下載中 " & e.BytesReceived & " Bytes (" & e.ProgressPercentage & " %)"
        ProgressBar1.Value = e.ProgressPercentage
    End Sub
    ''' <summary>
    ''' Sets bar to curBytes as a percentage of totalBytes, rounded to the nearest whole number on
    ''' conversion: 512 of 2048 gives 25, 1 of 3 gives 33. totalBytes must be nonzero, and the
    ''' result must fit the bar's range.
    ''' </summary>
    Public Sub ProcView(bar As ProgressBar, curBytes As Long, totalBytes As Long)
        Dim judge As Single = CType(curBytes / totalBytes * 100, Single)
        bar.Value = CType(judge, Int32)
    End Sub
#End Region

#Region "End Programing"

    ''' <summary>
    ''' Cancels any transfer in progress before exiting.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        fileDownloader.CancelAsync()
        Application.Exit()
    End Sub

    Private Sub btnCancel_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.MouseDown

        btnCancel.Image = My.Resources.CN_DW
    End Sub

    Private Sub btnCancel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.MouseLeave

        btnCancel.Image = My.Resources.CN_NO
    End Sub

    ''' <summary>
    ''' Drag state for moving the form by PictureBox1: mousex and mousey hold the cursor's offset
    ''' from the form's corner at the moment of the press.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    ''' <summary>
    ''' Keeps that offset fixed: with the form at Left 400 and the press at X 500, mousex is 100,
    ''' and a cursor at X 650 puts Left at 550.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseUp
        drag = False
    End Sub
#End Region

    ''' <summary>
    ''' Set to 1 by tmrStartDL_Tick when the list includes the launcher's executable; the next tick,
    ''' or btnDownload_Click in launch mode, then restarts into the new executable.
    ''' </summary>
    Public UpdMe As Integer = 0

    ''' <summary>
    ''' Downloads the file at the current list index. It turns itself off first so each tick starts
    ''' at most one transfer; only tmrStartDL2 or btnDownload_Click enables it again.
    ''' </summary>
    Private Sub tmrStartDL_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStartDL.Tick

        Dim lStartPos As Integer
        Dim eSavename As String

        tmrStartDL.Enabled = False
        ' ServicePointManager is process-wide, so from here on every HTTPS request in the launcher
        ' uses this check.
        ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateCertificate)
        ' With nothing pending it goes straight to tmrStartDL2, whose index test fails at once and
        ' sets launch mode.
        If counts = 0 Then
            tmrStartDL2.Enabled = True
        Else
            ' While a transfer is still running the tick does nothing.
            If (fileDownloader.IsBusy) Then
            Else
                ' Indexes 0 and 1 choose between two hosts, with isSSL picking the scheme; index 2
                ' is a fixed plain-HTTP address. The string cases are compared with the index as
                ' numbers.
                Select Case cobFileServer.SelectedIndex
                    Case "0"
                        If isSSL = False Then

                            FTPSite = "http://update.patchmirror.example/_DRPatch/"
                        Else
                            FTPSite = "https://update.patchmirror.example/_DRPatch/"
                        End If
                    Case "1"
                        If isSSL = False Then
                            FTPSite = "http://update2.patchmirror.example/_DRPatch/"
                        Else
                            FTPSite = "https://update2.patchmirror.example/_DRPatch/"
                        End If
                    Case "2"
                        FTPSite = "http://203.0.113.39/~patchuser/_DRPatch/"
                End Select
                ' A non-empty PatchServer in the INI overrides all three mirrors; "_DRPatch/" is
                ' appended directly, so the value needs its own trailing slash.
                Dim PatchServer As String = ReadINI("network", "PatchServer", "", Application.StartupPath & DragonINI_Path)
                If PatchServer <> "" Then FTPSite = PatchServer & "_DRPatch/"

                ' Swaps the load-time base for the chosen mirror's in the current entry only,
                ' which is why this repeats on every tick.
                cobDownloadList.Text = Replace(cobDownloadList.Text, "https://update.patchmirror.example/_DRPatch/", FTPSite, 1, -1, CompareMethod.Binary)

                WriteLog(90, "URL: " & cobDownloadList.Text)

                ' eSavename is the errFilename entry for the current index, one lower because of
                ' entry 0.
                If errFilename.Count >= (cobDownloadList.SelectedIndex) Then
                    eSavename = errFilename(cobDownloadList.SelectedIndex - 1)
                Else
                    MsgBox("遊戲更新檔列表出現異常", MsgBoxStyle.OkOnly, "DragonZalnorio Online")
                    Application.Exit()
                End If
                ' Both the name and the computed save path must resolve inside the working folder,
                ' so a name whose .. segments climb out is refused. Exit Sub is needed because
                ' Application.Exit returns and the handler would otherwise go on.
                If Not IsInsideFolder(CurDir(), CurDir() & "\" & eSavename) OrElse Not IsInsideFolder(CurDir(), txtSaveName.Text) Then
                    MsgBox("遊戲更新檔列表出現異常", MsgBoxStyle.OkOnly, "DragonZalnorio Online")
                    Application.Exit()
                    Exit Sub
                End If
                ' The launcher was fetched on an earlier tick, so this tick restarts into it and
                ' exits instead of downloading more.
                If (UpdMe = 1) Then
                    If File.Exists(CurDir() & "\DragonZalnorio.exe") Then
                        MessageBox.Show("遊戲更新程式版本升級了! 請重新執行遊戲! " & vbCrLf & "The pathcer has updated, it must restart now.", "DragonZalnorio Online", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Shell(IO.Path.Combine(CurDir(), "DragonZalnorio.exe"))
                    Else
                        MsgBox(" 系統發生異常, 請手動重新安裝登入器更新檔. ", MsgBoxStyle.OkOnly, "DragonZalnorio Online")
                    End If

                    Try
                        If File.Exists(CurDir() & "\LogFail.txt") Then
                            Dim fileInf2 As New IO.FileInfo(CurDir() & "\LogFail.txt")
                            'Delete the file. 
                            fileInf2.Delete()
                        End If
                    Catch ex As Exception
                        WriteLog(0, "錯誤檔案: " & CurDir() & "\LogFail.txt")
                    End Try
                    Application.Exit()
                Else
                    ''do nothing
                End If

                ' The launcher's own executable is renamed to .bak rather than deleted, after
                ' clearing any old .bak, so the download can take its name; UpdMe then triggers
                ' the restart on the next tick. These bare names resolve against the current
                ' directory.
                If eSavename = "\DragonZalnorio.exe" And File.Exists(CurDir() & "\DragonZalnorio.exe") Then
                    Try

                        Dim fileInf As New IO.FileInfo("DragonZalnorio.exe")
                        'Rename the file. 
                        Dim fileInf2 As New IO.FileInfo("DragonZalnorio.exe.bak")
                        'Delete the file. 
                        fileInf2.Delete()
                        fileInf.MoveTo("DragonZalnorio.exe.bak")
                    Catch ex As Exception
                        MsgBox("遊戲更新檔下載發生錯誤" & vbCrLf & "- 可能無法取得檔案寫入權限(請搬移至其他磁碟機執行)。", MsgBoxStyle.OkOnly, "DragonZalnorio Online")
                    End Try
                    UpdMe = 1

                ElseIf File.Exists(CurDir() & "\" & eSavename) Then
                    Try

                        Dim fileInf As New IO.FileInfo(CurDir() & "\" & eSavename)
                        fileInf.Delete()
                        WriteLog(0, "Deleted : " & CurDir() & "\" & eSavename)

                    Catch ex As Exception
                        WriteLog(0, "Delete Error : " & CurDir() & "\" & eSavename)
                    End Try
                End If


                ' Drops the leading separator and creates the first folder of the name if missing:
                ' \Data\a.dat gives Data\a.dat, lStartPos 4, folder Data. Only that first level is
                ' created, and a name with no folder (lStartPos -1) skips this.
                Dim tempSavePath As String = eSavename
                tempSavePath = tempSavePath.Substring(1)

                Dim checkFolder As String
                lStartPos = tempSavePath.IndexOf("\")
                If lStartPos > 0 Then
                    checkFolder = tempSavePath.Substring(0, lStartPos)
                    Dim oDirectory As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(CurDir() & "\" & checkFolder)
                    If Not oDirectory.Exists Then
                        Try
                            oDirectory.Create()
                        Catch ex As Exception
                            MsgBox("遊戲更新檔下載發生錯誤" & vbCrLf & "- 遊戲資料夾無法建立(請搬移至其他磁碟機執行)。", MsgBoxStyle.OkOnly, "DragonZalnorio Online")
                        End Try

                    End If
                End If

                If AreaID = 0 Or AreaID > 2 Then
                    lblStatusTitle.Text = "Current : " & eSavename
                    lblStatus2.Text = "Downloading ..."
                Else
                    lblStatusTitle.Text = "正在下載 : " & eSavename
                    lblStatus2.Text = "下載中 ..."
                End If
                Try
                    ' Starts the transfer and returns at once; DownloadFileCompleted continues the
                    ' chain. Only a WebException thrown while starting reaches the Catch: 401 and
                    ' 404 are logged and reported, any other status is logged and rethrown.
                    fileDownloader.DownloadFileAsync(New Uri(cobDownloadList.Text), txtSaveName.Text)
                    WriteLog(0, "Download : " & txtSaveName.Text)
                Catch e2 As WebException
                    Dim errResponse = CType(e2.Response, HttpWebResponse)
                    Select Case errResponse.StatusCode
                        Case HttpStatusCode.Unauthorized, HttpStatusCode.NotFound
                            WriteLog(0, "Ignoring : " & e2.ToString)
                        Case Else
                            WriteLog(0, e2.ToString)
                            Throw e2
                    End Select
                    MsgBox("遊戲更新檔下載發生錯誤" & vbCrLf & "- 可能無法取得檔案寫入權限(請搬移至其他磁碟機執行)。" & vbCrLf & "- 或可能伺服器正在繁忙中請再作嘗試。", MsgBoxStyle.OkOnly, "DragonZalnorio Online")
                End Try
            End If

        End If
    End Sub

    ''' <summary>
    ''' Advances the chain. With counts 3 the ticks move the index from 1 to 2 to 3; at 3 the test
    ''' fails, the form switches to launch mode and counts becomes 0, so the next button click
    ''' verifies the files and launches.
    ''' </summary>
    Private Sub tmrStartDL2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStartDL2.Tick

        tmrStartDL2.Enabled = False

        If cobDownloadList.SelectedIndex < counts Then
            cobDownloadList.SelectedIndex = cobDownloadList.SelectedIndex + 1 '由淺入深是 + 1 
            ' The bar takes the new index, which reaches counts, the maximum set at load, when the
            ' last file starts.
            ProgressBar2.Value = cobDownloadList.SelectedIndex
            tmrStartDL.Enabled = True
        Else
            cobScreenSize.Visible = True
            cobFileServer.Visible = False
            If AreaID = 0 Or AreaID > 2 Then
                lblStatusTitle.Text = "Done ..."
                lblStatus1.Text = ""
                lblStatus2.Text = ""
            Else
                lblStatusTitle.Text = "下載完成 ..."
                lblStatus1.Text = ""
                lblStatus2.Text = ""
            End If

            btnDownload.Image = My.Resources.ST_NO

            counts = 0
        End If
    End Sub

#Region "Button"

    ''' <summary>
    ''' Opens the registration page kept for the selected server.
    ''' </summary>
    Private Sub btnHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHome.Click
        Process.Start(serverRegPage(ServerSelect))
    End Sub

    Private Sub btnHome_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHome.MouseDown


        btnHome.Image = My.Resources.NI_DN
    End Sub

    Private Sub btnHome_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHome.MouseLeave

        btnHome.Image = My.Resources.NI_NO
    End Sub

#End Region

    ''' <summary>
    ''' Runs once: it disables itself, then restores the start image.
    ''' </summary>
    Private Sub tmrStartPIC_Tick(sender As System.Object, e As System.EventArgs) Handles tmrStartPIC.Tick

        tmrStartPIC.Enabled = False

        btnDownload.Image = My.Resources.ST_NO
    End Sub


    Private Sub cobFileServer_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cobFileServer.SelectedIndexChanged

    End Sub
End Class
