' Gathers the launcher's shared settings and helper routines into one class of Shared members.
' These cover patch-server and host settings, INI access, append-only log files, yes/no checks
' against check.php, download of the server list, per-file deny rules, plain text file I/O and MD5
' hashing of files. The check and server-list functions build URLs from HomePage_URL and
' Patch_Path and read XML attributes through CSysXML. They store what they read in shared fields
' such as AdURL, PosX, PosY, lstHost and multiServerHost, which are valid only after the matching
' call succeeds. Many functions catch their own exceptions, log a numbered message through
' WriteLog and return False or "-1". chkBlockIP and aMD5 also call Application.Exit on failure.
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Public Class FControl

    ''' <summary>
    ''' Appended as-is, without URL encoding, as the SID query value in both updDragonINI URLs.
    ''' </summary>
    Public Shared m_MySID As String = ""

#Region "MD5 Checksum"
    Public Shared Fileandpath As String()
    Public Shared cfilename As New ArrayList()
    Public Shared cMD5code As New ArrayList()

    Public Shared errFilename As New ArrayList()
    Public Shared errMD5code As New ArrayList()

    Public Shared sfilename As New ArrayList()
    Public Shared sMD5code As New ArrayList()

    Public Shared m As Integer = 0
    Public Shared m2 As Integer = 0

#End Region
    ''' <summary>
    ''' Evaluated once, when the class is first initialised, so it uses the working directory at
    ''' that moment rather than Application.StartupPath.
    ''' </summary>
    Public Shared Path_MD5Table As String = CurDir() + "\Gen.txt"
    Public Shared HomePage_URL As String = "http://patchserver.example"
    Public Shared PathHTTPPort As Integer = 80
    Public Shared isSSL As Boolean = False
    Public Shared thePatchServerCode As Integer = 0

    'Direct Update files from ftp, which are uploaded by Admin
    Public Shared FTPHost As String = "ftp.patchserver.example"
    Public Shared FTPUser As String = "YOUR_FTP_USER"
    Public Shared FTPPass As String = "YOUR_FTP_PASSWORD"

    'Open 看 客戶 Server Setting in Game
    Public Shared DragonINI_Path As String = "\dragon.ini"

    'Replace Game Start with Client
    Public Shared DragonZalnorioBIN As String = "\DragonZalnorio.bin"
    Public Shared ServerSelect As Integer = 0

    'Remark Source to Server (Admin Side)
    Public Shared Patch_Path As String = "DRPatch2"

    'Remark Source Path/Server Path (Admin Side)
    Public Shared AgentIP As String = ""
    Public Shared ProxyIP As String = ""
    Public Shared PatchSerID As Integer = 0
    Public Shared Path_MD5Online As String = "/Files_Full.txt"
    Public Shared Path_MD5Online2 As String = "/Files_Lite.txt"
    Public Shared Path_MD5Online3 As String = "/Files_Once.txt"

    Public Shared Notice_Path As String = "/Notice.txt"
    Public Shared Notice_Path2 As String = "/Notice_EN.txt"
    Public Shared Notice_Path3 As String = "/Notice_CN.txt"

    Public Shared AreaID As Integer = 0

    ''' <summary>
    ''' Shared initialisers run in textual order, so this takes FTPUser, FTPPass and FTPHost as they
    ''' are at class initialisation; assigning those fields later does not change FTPSite.
    ''' </summary>
    Public Shared FTPSite As String = "ftp://" + FTPUser + ":" + FTPPass + "@" + FTPHost + "/"
    Public Shared ColourMode16 As String = "N"
    Public Shared ClientCountry As String = ""

    Public Shared DownloadMax As Integer = 2000
    Public Shared counts As Integer = 0
    Public Shared counts2 As Integer = 0

    Public Shared AutoCheckSec As Integer = 120
    Public Shared MD5Table_Contect As String = ""
    Public Shared SysLevel As String = ""
    Public Shared SlimEXEC As Integer = 0

    Public Shared AdBypass As Integer = 30
    Public Shared DRKey As String = "DragonZalnorio 0nline"
    Public Shared AdURL As String = "http:///?page=2"
    Public Shared PosX As Integer = 230
    Public Shared PosY As Integer = 400

    Public Shared Render As Integer = 0

    Public Shared MasterHost As String = "ns003.patchserver.example"
    Public Shared Host01 As String = "ns001.patchserver.example"
    Public Shared Host02 As String = "ns002.patchserver.example"
    Public Shared Host03 As String = "host3.patchserver.example"
    Public Shared Host04 As String = "host4.patchserver.example"
    Public Shared Host05 As String = "host5.patchserver.example"
    Public Shared Host06 As String = "host6.patchserver.example"
    Public Shared Host07 As String = "host7.patchserver.example"
    Public Shared Host08 As String = "host8.patchserver.example"
    Public Shared Host09 As String = "host9.patchserver.example"
    Public Shared Host10 As String = "host10.patchserver.example"
    ''' <summary>
    ''' Flat list filled by updDragonINI with ten slots per server, so server n's hosts sit at
    ''' indexes (n-1)*10 to (n-1)*10+9.
    ''' </summary>
    Public Shared lstHost As New ArrayList
    Public Shared lstName As New ArrayList
    ''' <summary>
    ''' Stay at 1 until updDragonINI succeeds and replaces them with the counts from the NETWORK
    ''' element.
    ''' </summary>
    Public Shared ServerCount As Integer = 1
    Public Shared HostCount As Integer = 1
    Public Shared servername As New ArrayList
    Public Shared serverhost As New ArrayList
    Public Shared serverftp As New ArrayList
    Public Shared serverindex As New ArrayList
    Public Shared serverRegPage As New ArrayList
    Public Shared serverhostcount As New ArrayList
    ''' <summary>
    ''' One inner list per server, index i-1 holding the N1..N10 names (or HOST1..HOST10 hosts) of
    ''' element SERi.
    ''' </summary>
    Public Shared multiServerName As New List(Of List(Of String))()
    Public Shared multiServerHost As New List(Of List(Of String))()

    Public Shared SelLine As Integer = 0
    Public Shared PingLogText As String = ""



    Public Shared Function ReadINI(ByVal Section As String, ByVal AppName As String, ByVal lpDefault As String, ByVal FileName As String) As String
        Dim lenStr As String

        ' Pads the buffer to 256 characters so the Win32 call has room to write the value and its
        ' terminating null.
        lenStr = LSet(lenStr, 256)

        GetPrivateProfileString(Section, AppName, lpDefault, lenStr, Len(lenStr), FileName)
        ' Keeps only the text before the first null. For example, a value "abc" fills the buffer
        ' as "abc" plus a null, InStr returns 4, and Left$ keeps 3 characters.
        ReadINI = Left$(lenStr, InStr(lenStr, Chr(0)) - 1)

    End Function

    ''' <summary>
    ''' Returns the Win32 WritePrivateProfileString result unchanged, which is nonzero on success
    ''' and zero on failure.
    ''' </summary>
    Public Shared Function WriteINI(ByVal Section As String, ByVal AppName As String, ByVal lpDefault As String, ByVal FileName As String) As Long
        Dim result As Long
        result = WritePrivateProfileString(Section, AppName, lpDefault, FileName)
        WriteINI = result
    End Function
    Public Shared Function WriteLog(type As Integer, text As String)
        ' Type 98 always appends to SpeedTestLog.txt regardless of SysLevel and never reaches the
        ' general log.
        If (type = 98) Then
            Try
                Dim fsLog As FileStream = New FileStream(Application.StartupPath & "\SpeedTestLog.txt", FileMode.Append,
            FileAccess.Write)
                Dim ssw As StreamWriter = New StreamWriter(fsLog)
                ssw.Write(Now() & " : " & text & vbNewLine)
                ssw.Close()
                fsLog.Close()
            Catch ex As Exception

            End Try

            Return text
        End If
        ' Types 90 and above, including 99, are written only when SysLevel is exactly "DEBUG". For
        ' example, WriteLog(90, ...) with SysLevel "" returns "" and writes nothing.
        If (type >= 90) Then
            If (SysLevel = "DEBUG") Then
            Else
                Return ""
            End If

        End If
        ' Opening in Append mode creates LogSystemfile.txt if it is missing; any I/O error is
        ' swallowed, and the text is still returned to the caller.
        Try
            Dim fsLog As FileStream = New FileStream(Application.StartupPath & "\LogSystemfile.txt", FileMode.Append,
            FileAccess.Write)
            Dim ssw As StreamWriter = New StreamWriter(fsLog)
            ssw.Write(Now() & " : " & text & vbNewLine)
            ssw.Close()
            fsLog.Close()
        Catch ex As Exception
        End Try

        Return text
    End Function

    Public Shared Function WriteFail(text As String)
        ' Unlike WriteLog and WriteDone, lines here carry no timestamp.
        Try
            Dim fsLog As FileStream = New FileStream(Application.StartupPath & "\LogFail.txt", FileMode.Append,
            FileAccess.Write)
            Dim ssw As StreamWriter = New StreamWriter(fsLog)
            ssw.Write(text + vbNewLine)
            ssw.Close()
            fsLog.Close()
        Catch ex As Exception
        End Try
        Return text
    End Function

    Public Shared Function WriteDone(text As String)
        Try
            Dim fsLog As FileStream = New FileStream(Application.StartupPath & "\LogDone.txt", FileMode.Append,
            FileAccess.Write)
            Dim ssw As StreamWriter = New StreamWriter(fsLog)
            ssw.Write(Now() & " : " & text & vbNewLine)
            ssw.Close()
            fsLog.Close()
        Catch ex As Exception
        End Try
        Return text
    End Function

    'Check Click AD
    Public Shared Function chkClickAD()
        ' Returns 1 only when the STATUS num attribute is exactly "1". Any other value, or any
        ' failure to fetch or parse, falls through to False, so callers receive an Object that is
        ' either 1 or False.
        Try
            Dim DR2Path As String = HomePage_URL
            Dim CheckURL As String = DR2Path & "/" & Patch_Path & "/check.php?TYPE=chkClickAD"
            Dim objSysXML As New CSysXML(CheckURL)
            'Sample File
            '<STATUS num="1" />
            Dim strBlock As String = objSysXML.GetElement("STATUS", "num")

            If (strBlock = "1") Then
                Return 1
            End If

        Catch ex As Exception
            WriteLog(0, "檢查失敗, 請重新再嘗試。 (3003)")
        End Try
        Return False
    End Function

    'Check Click AD Skip
    Public Shared Function chkAdSkip()
        ' Answers 1 without contacting the server.
        Return 1
    End Function

    'Check Click AD URL
    Public Shared Function chkAdURL()
        Try
            Dim DR2Path As String = HomePage_URL
            Dim CheckURL As String = DR2Path & "/" & Patch_Path & "/check.php?TYPE=adSite"
            Dim objSysXML As New CSysXML(CheckURL)
            Dim strURL As String = objSysXML.GetElement("STATUS", "url")
            Dim strPosX As String = objSysXML.GetElement("STATUS", "posx")
            Dim strPosY As String = objSysXML.GetElement("STATUS", "posy")

            ' An empty url attribute leaves AdURL, PosX and PosY unchanged and returns False.
            If (strURL <> "") Then
                AdURL = strURL
                ' The strings are converted implicitly to Integer here. Because AdURL is assigned
                ' first, a non-numeric posx keeps the new URL but returns False through the catch.
                PosX = strPosX
                PosY = strPosY
                Return 1
            End If

        Catch ex As Exception
            WriteLog(0, "檢查失敗, 請重新再嘗試。 (3001)")
        End Try
        Return False
    End Function

    'Check Block IP
    Public Shared Function chkBlockIP()

        ' theStatus ends True only when the server answers num = 1; every other outcome logs 3004
        ' and closes the application.
        Dim theStatus As Boolean = False
        Const MaxAttempts As Integer = 10
        Dim i As Integer = 0

        Do
            Try

                Dim DR2Path As String = HomePage_URL
                Dim CheckURL As String = DR2Path & "/" & Patch_Path & "/check.php?TYPE=chkBlockIP"
                Dim objSysXML As New CSysXML(CheckURL)
                'Sample File
                '<STATUS num="1" />
                Dim strBlock As String = objSysXML.GetElement("STATUS", "num")
                ' Int throws on an empty or non-numeric answer, so such a reply takes the catch
                ' path and is retried like a network failure.
                Dim intBlock As Integer = Int(strBlock)
                If (intBlock = "1") Then
                    theStatus = True
                    Exit Try
                End If
                ' A numeric reply other than 1 leaves the loop at once with theStatus False, so
                ' only exceptions are retried. With i running from 0 while i <= 10, that allows up
                ' to 11 requests.
                Exit Do

            Catch ex As Exception
                theStatus = False
                Exit Try
            End Try
            If theStatus = True Then Exit Do
            i += 1
        Loop While i <= MaxAttempts

        ' Application.Exit only asks the message loops to close, so False is still returned to the
        ' caller.
        If theStatus = False Then
            WriteLog(0, "檢查失敗, 請重新再嘗試。 (3004)")
            Application.Exit()
            Return False
        End If

        Return 1
    End Function

    'IP Mapping Function
    Public Shared Function JLGetIP(ByVal HostName As String) As String
        Dim ipHostInfo As IPHostEntry
        Dim ipAddress As IPAddress

        Try
            ' Returns the first address in the resolved list; an empty list or a resolution
            ' failure gives Nothing.
            ipHostInfo = Dns.[GetHostByName](HostName)

            For Each ipAddress In ipHostInfo.AddressList
                Return ipAddress.ToString()
            Next

        Catch SockEx As Exception
            Return Nothing
        End Try
        Return Nothing
    End Function

    Private Shared Function ValidateCertificate(ByVal sender As Object, _
     ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, _
     ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, _
     ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) _
     As Boolean
        ' Accepts a server certificate only when the chain, name and availability checks all
        ' reported no error.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    'Update Server Dragon.INI
    Public Shared Function updDragonINI(ByVal isVIP As Boolean)

        ' The callback is stored process-wide on ServicePointManager, so it applies to every later
        ' HTTPS request in the process, not only this one.
        ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateCertificate)

        WriteLog(90, "1014 - Start updDragonINI")
        Dim DR2Site As String = HomePage_URL + "/"
        Try

            If (PatchSerID = 1) Then
            End If

            ' ProxyIP becomes Nothing if the name cannot be resolved; the function carries on
            ' regardless.
            ProxyIP = JLGetIP("myproxy.patchserver.example")

            WriteLog(90, "1014 - Get the Proxy IP" & ProxyIP)
            Dim URL As String
            If (isVIP = True) Then
                URL = DR2Site & "" & Patch_Path & "/patcher.php?TYPE=updDragonINI&ENABLE=VIP&SID=" & m_MySID
            Else
                URL = DR2Site & "" & Patch_Path & "/patcher.php?TYPE=updDragonINI&SID=" & m_MySID
            End If

            WriteLog(99, "updDragonINI " & URL)
            WriteLog(90, "updDragonINI() :" + URL)
            Dim objSysXML As New CSysXML(URL)
            WriteLog(90, "1014 - Connect to " & URL)

            Dim strServerCount As String = objSysXML.GetElement("NETWORK", "count")
            Dim strHostCount As String = objSysXML.GetElement("NETWORK", "hostcount")

            ' A count of "$" returns False before any list is cleared, so the previous server list
            ' stays in place.
            If (strServerCount = "$") Then
                Return False
            End If
            ' A non-numeric count makes Int throw into the catch. That also happens before the
            ' clears, so earlier data survives.
            Dim intServerCount As Integer = Int(strServerCount)
            Dim intHostCount As Integer = Int(strHostCount)

            Dim dragon_new As String = Application.StartupPath & DragonINI_Path

            ' From here on the lists are rebuilt from scratch. An exception partway through leaves
            ' them partly filled, with ServerCount and HostCount still holding their old values.
            multiServerName.Clear()
            multiServerHost.Clear()
            serverhostcount.Clear()
            servername.Clear()
            serverhost.Clear()
            serverftp.Clear()
            serverhostcount.Clear()
            serverindex.Clear()
            serverRegPage.Clear()
            lstHost.Clear()

            WriteLog(90, "1014 - Process XML")
            ' The loop runs once per server. A count of 0 adds nothing, and lstName then keeps
            ' whatever it held before this call.
            For i = 1 To intServerCount
                multiServerName.Add(New List(Of String)())
                multiServerHost.Add(New List(Of String)())
                Dim strName = objSysXML.GetElement("SER" & i, "HOST")
                Dim strHost = objSysXML.GetElement("SER" & i, "IP")
                Dim strFTP = objSysXML.GetElement("SER" & i, "FTP")
                Dim strSerHostCount = objSysXML.GetElement("SER" & i, "hostcount")
                Dim strindex = objSysXML.GetElement("SER" & i, "index")
                Dim strregpage = objSysXML.GetElement("SER" & i, "regpage")

                servername.Add(strName)
                serverhost.Add(strHost)
                serverftp.Add(strFTP)
                serverhostcount.Add(strSerHostCount)
                serverindex.Add(strindex)
                serverRegPage.Add(strregpage)

                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N1"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N2"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N3"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N4"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N5"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N6"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N7"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N8"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N9"))
                multiServerName(i - 1).Add(objSysXML.GetElement("SER" & i, "N10"))

                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST1"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST2"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST3"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST4"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST5"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST6"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST7"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST8"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST9"))
                multiServerHost(i - 1).Add(objSysXML.GetElement("SER" & i, "HOST10"))
                ' Cleared on every pass, so after the loop lstName holds only the names of the
                ' last server.
                lstName.Clear()
                lstName.Add(objSysXML.GetElement("SER" & i, "N1"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N2"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N3"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N4"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N5"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N6"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N7"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N8"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N9"))
                lstName.Add(objSysXML.GetElement("SER" & i, "N10"))
                ' Overwritten on every pass, so Host01 to Host10 end up holding the last server's
                ' hosts.
                Host01 = objSysXML.GetElement("SER" & i, "HOST1")
                Host02 = objSysXML.GetElement("SER" & i, "HOST2")
                Host03 = objSysXML.GetElement("SER" & i, "HOST3")
                Host04 = objSysXML.GetElement("SER" & i, "HOST4")
                Host05 = objSysXML.GetElement("SER" & i, "HOST5")
                Host06 = objSysXML.GetElement("SER" & i, "HOST6")
                Host07 = objSysXML.GetElement("SER" & i, "HOST7")
                Host08 = objSysXML.GetElement("SER" & i, "HOST8")
                Host09 = objSysXML.GetElement("SER" & i, "HOST9")
                Host10 = objSysXML.GetElement("SER" & i, "HOST10")

                ' Appended, not cleared per pass, so every server keeps its block. For example,
                ' with three servers lstHost holds 30 entries and SER2's HOST1 is at index 10.
                lstHost.Add(Host01)
                lstHost.Add(Host02)
                lstHost.Add(Host03)
                lstHost.Add(Host04)
                lstHost.Add(Host05)
                lstHost.Add(Host06)
                lstHost.Add(Host07)
                lstHost.Add(Host08)
                lstHost.Add(Host09)
                lstHost.Add(Host10)
            Next
            ' Set only after every server has been read, so a failure inside the loop leaves the
            ' old counts.
            HostCount = intHostCount
            ServerCount = intServerCount

        Catch ex As Exception
            Return False
        End Try
        WriteLog(90, "1014 - Done Server List")
        Return True
    End Function

    'GameLock
    Public Shared Function gameLock(folder As String)
        ' Adds an explicit Deny FullControl rule for the current user name. Deny entries take
        ' precedence over allow entries, so this blocks that user from the path until gameUnLock
        ' removes the rule.
        Try
            Dim ControlSecurity As FileSystemSecurity = File.GetAccessControl(folder)
            ControlSecurity.AddAccessRule(New FileSystemAccessRule(Environment.UserName, FileSystemRights.FullControl,
AccessControlType.Deny))
            File.SetAccessControl(folder, ControlSecurity)
        Catch ex As Exception
            WriteLog(0, "檢查失敗, 請重新再嘗試。 (3013)")
        End Try
        Return True
    End Function

    Public Shared Function gameUnLock(folder As String)
        Try
            Dim ControlSecurity As FileSystemSecurity = File.GetAccessControl(folder)
            ' RemoveAccessRule removes only a rule with the same identity, rights and type, so
            ' this mirrors the rule built in gameLock exactly. Both functions return True even
            ' when the change failed.
            ControlSecurity.RemoveAccessRule(New FileSystemAccessRule(Environment.UserName, FileSystemRights.FullControl,
AccessControlType.Deny))
            File.SetAccessControl(folder, ControlSecurity)
        Catch ex As Exception
            WriteLog(0, "檢查失敗, 請重新再嘗試。 (3014)")
        End Try
        Return True
    End Function


    '=====================================================================
    ' 函數名:  SaveTextToFile
    ' 描述:    把字符串寫到文本文件
    ' 參數：   strData  - 要寫入的字符串
    '          FullPath  - 目標文件路徑 , 如 C:\Download\readme.txt
    '          ErrInfo - 錯誤的信息
    ' 返回值： 如果成功返回 True, 否則返回 False
    '=====================================================================
    Public Shared Function SaveTextToFile(ByVal strData As String,
                                          ByVal FullPath As String,
                 Optional ByRef ErrInfo As String = "") As Boolean

        Dim bAns As Boolean = False
        Dim objWriter As StreamWriter
        Try
            ' The StreamWriter(path) constructor overwrites any existing file and writes UTF-8.
            objWriter = New StreamWriter(FullPath)
            objWriter.Write(strData)
            objWriter.Close()
            bAns = True
        Catch Ex As Exception
            ErrInfo = Ex.Message

        End Try
        Return bAns

    End Function


    '=====================================================================
    ' 函數名:  GetFileSize
    ' 描述:    獲取文件大小（字節）
    ' 參數：   MyFilePath  - 目標文件路徑 , 如 C:\Download\Setup.exe
    ' 返回值： 如果成功返回 文件大小（字節）, 否則返回 0
    '=====================================================================
    Public Shared Function GetFileSize(ByVal MyFilePath As String) As Long

        Dim objFile As System.IO.FileInfo ' 聲明一個文件對象


        ' FileInfo is built before the existence check. A missing file and an empty file both give
        ' 0, so callers cannot tell them apart by the result.
        objFile = New FileInfo(MyFilePath) ' 實例化該對象到MyFilePath文件

        If File.Exists(MyFilePath) Then ' 判斷該文件是否存在
            Dim fileLen As Long
            fileLen = objFile.Length ' 獲取文件大小, 以字節（BYTE）為單位
            Return fileLen
        Else
            Return 0
        End If


    End Function


    '=====================================================================
    ' 函數名:  GetFileContents
    ' 描述:    獲取文本文件的內容
    ' 參數：   FullPath  - 目標文件路徑 , 如 C:\Download\readme.txt
    '          ErrInfo - 返回錯誤的信息
    ' 返回值： 如果成功返回 文件內容, 否則返回 "True" 及 ErrInfo 的值
    '=====================================================================
    Public Shared Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String

        Dim strContents As String
        Dim objReader As StreamReader

        Try
            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
            ' Returning True from a String function yields the string "True", so callers must
            ' check ErrInfo, not the content, to detect a failure.
            Return True
        End Try

    End Function


    '===============================================================================================
    ' 函數名:  aMD5
    ' 參數：   strSource - 要進行MD5運算的文件路徑
    ' 返回值： 文件的MD5值
    ' 描述：   用模塊Cryptography中的MD5類計算
    '===============================================================================================
    Public Shared Function aMD5(ByVal strSource As String) As String

        Dim fs As FileStream
        Dim byt() As Byte
        Dim keyByt() As Byte
        Dim plen As Integer
        Dim MD5txt As String

        Try

            ' A missing file returns "-1" without logging or exiting; only an exception during
            ' reading or hashing closes the application.
            If File.Exists(strSource) = True Then

                ' The whole file is read into one byte array, so memory use grows with file size.
                fs = New FileStream(strSource, FileMode.Open, FileAccess.Read)
                ' 獲取文件字節數組
                ReDim byt(fs.Length - 1)
                ' 一次性加載到byt數組中
                fs.Read(byt, 0, fs.Length)
                fs.Close()


                ' 加密運算
                Dim Hasher As HashAlgorithm = CryptoConfig.CreateFromName("MD5")
                ' Hasher is created by name through CryptoConfig, and the entire byte array is
                ' hashed in one call.
                keyByt = Hasher.ComputeHash(byt)

                ' Each byte adds its hex digits without padding. For example, 0x0A adds "a" and
                ' 0xFF adds "ff", so the result can be shorter than 32 characters.
                MD5txt = ""
                ' 循環處理每個字節
                For plen = 0 To keyByt.Length - 1
                    ' ToLower MD5要求一律為小寫
                    MD5txt &= Hex$(keyByt(plen)).ToLower()
                Next

                Return MD5txt
            Else
                Return "-1"
            End If

        Catch ex As Exception
            ' Closes the stream if the exception came after it was opened, logs 3015 and requests
            ' application exit. Control then falls to Return "-1".
            If fs IsNot Nothing Then fs.Close()
            WriteLog(0, "檢查失敗, 請重新再嘗試。 (3015)")
            Application.Exit()
        End Try
        Return "-1"
    End Function

    'Original MD5 Lib
    Public Shared Function MD5(ByVal strSource As String) As String
        ' A missing file and any error while hashing both return "-1", the same marker aMD5 uses.
        If System.IO.File.Exists(strSource) Then
            Try
                Dim md5Provider As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim fileStream As New System.IO.FileStream(strSource, System.IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 8192)
                md5Provider.ComputeHash(fileStream)
                ' Closed here, so that the update can replace the file that was hashed.
                fileStream.Close()
                Dim objFSO = CreateObject("Scripting.FileSystemObject")
                Dim fileToCheckSum = objFSO.GetFile(strSource)

                ' Hash holds the digest of the stream most recently passed to ComputeHash.
                Dim bytHash As Byte() = md5Provider.Hash
                Dim sb As New System.Text.StringBuilder
                Dim b As Byte
                For Each b In bytHash
                    ' "{0:X1}" gives uppercase hex with at least one digit. For example, 0x0A
                    ' becomes "A" and 0xFF becomes "FF", so the same file gives an uppercase
                    ' string here and a lowercase one from aMD5.
                    sb.Append(String.Format("{0:X1}", b))
                Next
                Dim s As String = sb.ToString()
                Return s

            Catch
                Return "-1"
            End Try
        Else
            Return "-1"
        End If
    End Function

End Class
