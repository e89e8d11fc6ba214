''' <summary>
''' The launcher's path: connect, server screen, route, update check, download, start, agreement.
''' </summary>
Public Class LauncherTests

    ' Starts the launcher's main form as the program does and waits for the server screen.
    Private Function OpenServerScreen() As frmServer
        ' frmConnect1 is the form the program starts with; WaitFor pumps the message loop until a
        ' visible frmServer exists or 30 seconds pass, and the second argument names the wait in a
        ' failure.
        Dim connect As New frmConnect1()
        connect.Show()
        Assert.True(WaitFor(Function() Find(Of frmServer)() IsNot Nothing), "server screen")
        Return Find(Of frmServer)()
    End Function

    <Fact>
    Public Sub Connect_FillsTheServerAndRouteListsFromThePatchServer()
        OnUiThread(Sub()
            ' PatchServer points at the local HTTP server on port 18765, which answers from the
            ' test's data folder.
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()

            Assert.Equal({"Server One", "Server Two"}, FControl.servername.Cast(Of String)())
            Assert.Equal("127.0.0.23", FControl.multiServerHost(1)(2))
            Assert.Equal(2, screen.lstServer.Items.Count)
            ' lstHost already holds three entries though no server is picked yet.
            Assert.Equal(3, screen.lstHost.Items.Count)
            ' AreaID=2 selects the traditional Chinese label; the preselect test shows AreaID=0
            ' giving English.
            Assert.Equal("目前選擇的是 [正體中文] 介面", screen.lblCurrentLang.Text)
            ' dragon.ini has no name key, so no server is preselected.
            Assert.Equal(-1, screen.lstServer.SelectedIndex)
        End Sub)
    End Sub

    <Fact>
    Public Sub Connect_WithNothingBehindPatchServer_Ends1004WithoutAnotherAddress()
        OnUiThread(Sub()
            ' Nothing listens on port 18799, so the connection fails.
            Reset("AreaID=2", "PatchServer=" & NoServer)
            Using boxes As New MessageBoxes()
                Dim connect As New frmConnect1()
                connect.Show()
                Assert.True(WaitFor(Function() boxes.Saw("(1004)")))
            End Using
            ' HomePage_URL is left at the failed address: no other address is tried before the
            ' (1004) message.
            Assert.Equal(NoServer, FControl.HomePage_URL)
            Assert.Null(Find(Of frmServer)())
        End Sub)
    End Sub

    <Fact>
    Public Sub ServerScreen_PreselectsTheSavedServerAndTheAdminLevelOpensTheAdminTool()
        OnUiThread(Sub()
            ' name=Server Two is the value frmAgree writes back after a start, and level=admin
            ' opens the admin tool beside the server screen.
            Reset("AreaID=0", "name=Server Two", "level=admin", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()
            ' Server Two is index 1 in the list, so that index is preselected.
            Assert.Equal(1, screen.lstServer.SelectedIndex)
            Assert.Equal("The current choice is the English interface", screen.lblCurrentLang.Text)
            Assert.True(WaitFor(Function() Find(Of frmMain)() IsNot Nothing), "admin tool")
        End Sub)
    End Sub

    <Fact>
    Public Sub ServerScreen_EnterWithNoServerPicked_AsksForOne()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()
            Using boxes As New MessageBoxes()
                ' With SelectedIndex still -1, the click only shows the request to pick a server.
                Raise(screen.btnEnter, "OnClick")
                Assert.True(boxes.Saw("請於伺服器列表中選擇要連結之伺服器"))
            End Using
            Assert.False(screen.PanelHost.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub ServerScreen_RouteNumberOutside1To3IsRefused_AndARouteNumberShowsTheRoutes()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()
            screen.lstServer.SelectedIndex = 1
            ' "7" is a number outside 1 to 3 and "abc" is not a number; each is expected to be
            ' refused the same way.
            For Each wrong As String In {"7", "abc"}
                PressEnter(screen.lstServer)
                ' Enter on the server list shows the password panel where the route number is
                ' typed.
                Assert.True(screen.PanelPW.Visible)
                screen.txtPasswd.Text = wrong
                Using boxes As New MessageBoxes()
                    PressEnter(screen.txtPasswd)
                    Assert.True(boxes.Saw("線路編號必須為數字 (1-3)"), wrong)
                End Using
                Assert.False(screen.PanelHost.Visible)
                PressEnter(screen.lstServer) ' the refusal leaves the next Enter to clear its mark
            Next

            PressEnter(screen.lstServer)
            screen.txtPasswd.Text = "2"
            ' The (1007) box is answered Yes; after it the routes of the selected Server Two are
            ' listed.
            Using boxes As New MessageBoxes(DialogResult.Yes)
                PressEnter(screen.txtPasswd)
                Assert.True(boxes.Saw("(1007)"))
            End Using
            Assert.True(screen.PanelHost.Visible)
            Assert.Equal({"Route - Two-A", "Route - Two-B", "Route - Two-C"}, screen.lstHost.Items.Cast(Of String)())
        End Sub)
    End Sub

    <Fact>
    Public Sub ServerScreen_PasswordCodeFromThePatchServerLoadsTheVipList()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()
            PressEnter(screen.lstServer)
            ' The code is read from data/index.showPassword, the file the server sends for the
            ' root path with TYPE or type set to showPassword, since it maps those requests to
            ' index.<type>.
            screen.txtPasswd.Text = IO.File.ReadAllText(IO.Path.Combine(TestDir, "data", "index.showPassword"))
            Using boxes As New MessageBoxes()
                PressEnter(screen.txtPasswd)
            End Using
            ' A valid code adds the VIP server after the two from the patch server.
            Assert.Equal({"Server One", "Server Two", "VIP Server"}, screen.lstServer.Items.Cast(Of String)())

            ' The VIP server leads on like the others: its routes, the update check, its notice.
            screen.lstServer.SelectedIndex = 2
            PressEnter(screen.lstServer)
            Assert.Equal({"Route - VIP-A", "Route - VIP-B", "Route - VIP-C"}, screen.lstHost.Items.Cast(Of String)())
            screen.lstHost.SelectedIndex = 0
            Assert.True(WaitFor(Function() Find(Of frmDownload2)() IsNot Nothing), "download window")
            ' Patch_Path is DRPatch2/ followed by the server index plus 1: index 2 gives
            ' DRPatch2/3, as index 0 gives DRPatch2/1 and index 1 gives DRPatch2/2 in the other
            ' tests.
            Assert.Equal("DRPatch2/3", FControl.Patch_Path)
            ' The notice shown is the chosen server's, in the Chinese of AreaID=2.
            Assert.Equal("伺服器 3 公告", Find(Of frmDownload2)().lstNotice.Items(0))
        End Sub)
    End Sub

    <Fact>
    Public Sub ServerScreen_PickedRouteSetsTheServerAndOpensTheUpdateCheck()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()
            screen.lstServer.SelectedIndex = 0
            ' Setting the route index alone, with no Enter, is enough to choose the route.
            screen.lstHost.SelectedIndex = 1

            Assert.Equal("127.0.0.12", FControl.AgentIP)
            Assert.Equal(2, FControl.SelLine)
            Assert.Equal("DRPatch2/1", FControl.Patch_Path)
            ' The update check form opens and the server screen hides.
            Assert.NotNull(Find(Of frmConnect2)())
            Assert.False(screen.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub ServerScreen_LanguageChoiceIsWrittenToDragonIni()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()
            ' Clicking the label opens the language panel; choosing index 1 writes AreaID=1 at
            ' once and closes the panel.
            Raise(screen.lblCurrentLang, "OnClick")
            screen.cobSelectLang.SelectedIndex = 1
            Assert.Equal("1", FControl.ReadINI("network", "AreaID", "", IniPath))
            Assert.Equal("目前选择的是 [简体中文] 介面", screen.lblCurrentLang.Text)
            Assert.False(screen.PanelLangSelect.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub ServerScreen_GearStartsTheSettingsEditorFromTheGameFolder()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()
            ' A copy of the game stand-in plays TeldaVik.exe: it records that it was started.
            Dim game As String = NewFolder()
            ' The copied program writes GameStarted.txt in its own folder when run, so the file
            ' shows that TeldaVik.exe was started from the current folder.
            IO.File.Copy(IO.Path.Combine(TestDir, "DragonZalnorio.bin"), IO.Path.Combine(game, "TeldaVik.exe"))
            ChDir(game)
            Raise(screen.PictureBox1, "OnClick")
            Assert.True(WaitFor(Function() IO.File.Exists(IO.Path.Combine(game, "GameStarted.txt"))))
        End Sub)
    End Sub

    <Fact>
    Public Sub ServerScreen_RouteOfAServerWithNothingToUpdate_LeadsToTheStartWithThatRouteName()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim screen As frmServer = OpenServerScreen()
            Dim game As String = NewFolder()
            For Each name As String In {"Data/item.dat", "Map/town.map", "Sound/bell.wav"}
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.Combine(game, name)))
                ' The three files are copies of the served ones, so every hash matches the list.
                IO.File.Copy(IO.Path.Combine(TestDir, "data", "_DRPatch", name), IO.Path.Combine(game, name))
            Next
            ChDir(game)
            screen.lstServer.SelectedIndex = 1
            screen.lstHost.SelectedIndex = 0

            Assert.True(WaitFor(Function() Find(Of frmDownload2)() IsNot Nothing), "download window")
            ' Nothing is queued, yet the download window still opens and names the chosen route.
            Assert.Equal(0, FControl.counts)
            Assert.Equal("DRPatch2/2", FControl.Patch_Path)
            Assert.Equal("目前選擇線路: Two-A", Find(Of frmDownload2)().lblStatus1.Text)
        End Sub)
    End Sub

    ' A game folder with one file up to date, one changed and one missing, and LogFail.txt lines.
    ' Queues the served town.map and bell.wav with their list hashes, as the update check does, and shows the download window.
    Private Function ShowDownloadOfTwoServedFiles() As frmDownload2
        ' The files are fetched from server index 0's patch folder.
        FControl.Patch_Path = "DRPatch2/1"
        For Each name As String In {"\Map\town.map", "\Sound\bell.wav"}
            ' errFilename and errMD5code are parallel: entry i of one names the file whose hash is
            ' entry i of the other.
            FControl.errFilename.Add(name)
            FControl.errMD5code.Add(ListHash(IO.Path.Combine(TestDir, "data", "_DRPatch" & name.Replace("\", IO.Path.DirectorySeparatorChar))))
        Next
        ' counts must equal the number of queued entries, 2 here.
        FControl.counts = 2
        Dim download As New frmDownload2()
        download.Show()
        Return download
    End Function

    Private Function GameFolder() As String
        Dim game As String = NewFolder()
        Dim source As String = IO.Path.Combine(TestDir, "data", "_DRPatch")
        IO.Directory.CreateDirectory(IO.Path.Combine(game, "Data"))
        IO.Directory.CreateDirectory(IO.Path.Combine(game, "Map"))
        IO.File.Copy(IO.Path.Combine(source, "Data", "item.dat"), IO.Path.Combine(game, "Data", "item.dat"))
        ' town.map differs from the served copy, and Sound/bell.wav is not created at all.
        IO.File.WriteAllText(IO.Path.Combine(game, "Map", "town.map"), "an older map")
        ' LogFail.txt names the up-to-date item.dat and a path that climbs out of the game folder
        ' with "..".
        IO.File.WriteAllText(IO.Path.Combine(game, "LogFail.txt"), "\Data\item.dat" & vbNewLine & "\..\outside.dat" & vbNewLine)
        ChDir(game)
        Return game
    End Function

    <Fact>
    Public Sub UpdateCheck_QueuesTheMissingAndChangedFilesAndPostsItsReport()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            GameFolder()
            FControl.Patch_Path = "DRPatch2/1"
            ' What an attempt that failed on a later bad line leaves: the list's first line, parsed.
            FControl.cfilename.Add("\Data\item.dat")
            FControl.cMD5code.Add("FE82457914FE95E8227064236DDC1B")
            Dim check As New frmConnect2()
            check.Show()
            Assert.True(WaitFor(Function() Find(Of frmDownload2)() IsNot Nothing), "download window")

            ' The queue holds the changed town.map and the missing bell.wav, then item.dat, which
            ' matches but is named in LogFail.txt; the ".." line is not queued, and the leftover
            ' line of the earlier attempt adds no duplicate.
            Assert.Equal({"\Map\town.map", "\Sound\bell.wav", "\Data\item.dat"}, FControl.errFilename.Cast(Of String)())
            Assert.Equal(3, FControl.counts)
            ' report.log collects every posted report across tests, so the check looks for this
            ' report's text anywhere in it; the queued names come one per line, followed by
            ' &MySID=.
            Dim report As String = IO.File.ReadAllText(IO.Path.Combine(TestDir, "data", "report.log"))
            Assert.Contains("\Map\town.map" & vbNewLine & "\Sound\bell.wav" & vbNewLine & "\Data\item.dat" & vbNewLine & "&MySID=", report)
        End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheck_TooManyMissingFilesEndsWithAMessage()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            GameFolder()
            FControl.Patch_Path = "DRPatch2/1"
            ' With DownloadMax 1, the three files this folder would queue are too many, and the
            ' check ends with a message instead of a download window.
            FControl.DownloadMax = 1
            Using boxes As New MessageBoxes()
                Dim check As New frmConnect2()
                check.Show()
                Assert.True(WaitFor(Function() boxes.Saw("遺失的檔案太多")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub DownloadThenStart_FetchesTheQueuedFilesWritesTheScreenKeysAndShowsTheAgreement()
        OnUiThread(Sub()
            Reset("AreaID=0", "PatchServer=" & Server)
            FControl.AreaID = 0 ' as the server screen reads it from dragon.ini
            Dim game As String = GameFolder()
            Dim download As frmDownload2 = ShowDownloadOfTwoServedFiles()
            ' AreaID 0 selects server 1's English notice.
            Assert.Equal("Server 1 notice", download.lstNotice.Items(0))

            ' The first click downloads the queued files; counts falls to 0 once both are fetched.
            Raise(download.btnDownload, "OnClick")
            Assert.True(WaitFor(Function() FControl.counts = 0), "download")
            For Each name As String In {"Map/town.map", "Sound/bell.wav"}
                Assert.Equal(ListHash(IO.Path.Combine(TestDir, "data", "_DRPatch", name)), ListHash(IO.Path.Combine(game, name)))
            Next

            download.cobScreenSize.SelectedIndex = 3
            download.chkWindows.Checked = True
            ' With nothing left to fetch, the second click starts the game: it writes the screen
            ' keys and opens the agreement.
            Raise(download.btnDownload, "OnClick")
            ' Screen size index 3 and the checked window-mode box are stored as 3 and 1; Border=1
            ' and UseMouseLock=0 are the values expected with window mode here.
            Assert.Equal("3", FControl.ReadINI("network", "ScreenSize", "", IniPath))
            Assert.Equal("1", FControl.ReadINI("network", "UseWindowMode", "", IniPath))
            Assert.Equal("1", FControl.ReadINI("network", "Border", "", IniPath))
            Assert.Equal("0", FControl.ReadINI("network", "UseMouseLock", "", IniPath))
            Assert.NotNull(Find(Of frmAgree)())
        End Sub)
    End Sub

    <Fact>
    Public Sub Download_OfANewerLauncher_KeepsTheOldAsBak_AndRestartsTheNewOneFromTheGameFolder()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim game As String = NewFolder()
            IO.File.WriteAllText(IO.Path.Combine(game, "DragonZalnorio.exe"), "older launcher")
            ChDir(game)
            FControl.Patch_Path = "DRPatch2/1"
            ' The newer launcher: a copy of the game stand-in, which records in its own folder that it was started.
            Dim served As String = IO.Path.Combine(TestDir, "data", "_DRPatch", "DragonZalnorio.exe")
            ' The newer launcher is placed among the served files for this test only and deleted
            ' once it is fetched, so the shared data folder is left as it was.
            IO.File.Copy(IO.Path.Combine(TestDir, "DragonZalnorio.bin"), served, True)
            FControl.errFilename.Add("\DragonZalnorio.exe")
            FControl.errMD5code.Add(ListHash(served))
            FControl.counts = 1
            Dim download As New frmDownload2()
            download.Show()
            Raise(download.btnDownload, "OnClick")
            Assert.True(WaitFor(Function() FControl.counts = 0), "download")
            Assert.Equal(ListHash(served), ListHash(IO.Path.Combine(game, "DragonZalnorio.exe")))
            IO.File.Delete(served)
            ' The launcher that was replaced is kept beside the new one as DragonZalnorio.exe.bak.
            Assert.Equal("older launcher", IO.File.ReadAllText(IO.Path.Combine(game, "DragonZalnorio.exe.bak")))

            Using boxes As New MessageBoxes()
                ' After the launcher itself was updated, the start click asks for a restart and
                ' runs the new launcher from the game folder, where its record then appears.
                Raise(download.btnDownload, "OnClick")
                Assert.True(boxes.Saw("請重新執行遊戲"))
            End Using
            Assert.True(WaitFor(Function() IO.File.Exists(IO.Path.Combine(game, "GameStarted.txt"))), "new launcher started")
        End Sub)
    End Sub

    <Fact>
    Public Sub Start_WithADownloadedFileThatDiffersFromTheList_IsRefused()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim game As String = GameFolder()
            Dim download As frmDownload2 = ShowDownloadOfTwoServedFiles()
            Raise(download.btnDownload, "OnClick")
            Assert.True(WaitFor(Function() FControl.counts = 0), "download")
            Dim town As String = IO.Path.Combine(game, "Map", "town.map")
            IO.File.WriteAllText(town, "broken") ' the first file no longer matches the list
            Using boxes As New MessageBoxes()
                ' The start click checks the downloaded files against their list hashes again.
                Raise(download.btnDownload, "OnClick")
                Assert.True(boxes.Saw("檔案更新無法完成"))
            End Using
            ' The refusal counts both queued files again, not only the broken one, and writes no
            ' screen keys.
            Assert.Equal(2, FControl.counts)
            Assert.Null(Find(Of frmAgree)())
            Assert.Equal("", FControl.ReadINI("network", "ScreenSize", "", IniPath))

            ' The retry fetches every queued file again, the broken first one included.
            Raise(download.btnDownload, "OnClick")
            Assert.True(WaitFor(Function() FControl.counts = 0), "retry")
            Assert.Equal(ListHash(IO.Path.Combine(TestDir, "data", "_DRPatch", "Map", "town.map")), ListHash(town))
        End Sub)
    End Sub

    <Fact>
    Public Sub Agree_SavesTheChosenServerAndStartsTheGame()
        OnUiThread(Sub()
            Reset("AreaID=2", "PatchServer=" & Server)
            Dim started As String = IO.Path.Combine(TestDir, "GameStarted.txt")
            ' frmAgree runs DragonZalnorio.bin from the current folder, which Reset sets to the
            ' test folder, so an earlier run's record is removed first.
            IO.File.Delete(started)
            Dim screen As frmServer = OpenServerScreen()
            FControl.SlimEXEC = 1 ' the game already runs: the route leads straight to the agreement
            screen.lstServer.SelectedIndex = 1
            screen.lstHost.SelectedIndex = 0
            Dim agree As frmAgree = Find(Of frmAgree)()
            ' Agree writes the chosen server's name and its route address to dragon.ini before it
            ' starts the game.
            agree.btnAgree.PerformClick()

            Assert.Equal("Server Two", FControl.ReadINI("network", "name", "", IniPath))
            Assert.Equal("127.0.0.21", FControl.ReadINI("network", "ip", "", IniPath))
            Assert.True(WaitFor(Function() IO.File.Exists(started)), "game started")
        End Sub)
    End Sub

End Class
