''' <summary>
''' FControl, CSysXML and Crc32 as callers use them: INI, logs, files, hashes, checks against the
''' patch server, XML, CRC-32.
''' </summary>
Public Class LibraryTests

    ''' <summary>
    ''' Reading before any write returns the default, and WriteINI returns a Long that must be
    ''' nonzero on success. Writing a key that already exists replaces its value where it stands.
    ''' Section and key names are matched without regard to case.
    ''' </summary>
    <Fact>
    Public Sub ReadINIAndWriteINI_ReadDefaultsWriteAndAddKeysSectionsAndTheFile()
        Dim folder As String = NewFolder()
        Dim ini As String = folder & "\game.ini" ' built as the programs build their paths
        Assert.Equal("none", FControl.ReadINI("network", "AreaID", "none", ini))
        Assert.NotEqual(0L, FControl.WriteINI("network", "AreaID", "2", ini))
        FControl.WriteINI("network", "ScreenSize", "3", ini)
        FControl.WriteINI("network", "AreaID", "1", ini)
        FControl.WriteINI("other", "AreaID", "9", ini)
        Assert.Equal("1", FControl.ReadINI("network", "AreaID", "", ini))
        Assert.Equal("3", FControl.ReadINI("NETWORK", "screensize", "", ini))
        Assert.Equal("9", FControl.ReadINI("other", "AreaID", "", ini))
        Assert.Equal("none", FControl.ReadINI("network", "name", "none", ini))
        ' The exact line list pins the layout. AreaID=1 replaced AreaID=2 in place, the new
        ' ScreenSize went after the section's last key, the new [other] section went at the end,
        ' and its AreaID stayed apart from the one in [network].
        Assert.Equal({"[network]", "AreaID=1", "ScreenSize=3", "[other]", "AreaID=9"}, IO.File.ReadAllLines(IO.Path.Combine(folder, "game.ini")))
    End Sub

    ''' <summary>
    ''' MD5 and aMD5 give the same digest and differ only in letter case. Both return the string
    ''' "-1" instead of throwing when the file does not exist.
    ''' </summary>
    <Fact>
    Public Sub MD5AndAMD5_HashAFileInUpperAndLowerCase()
        Dim file As String = IO.Path.Combine(NewFolder(), "item.dat")
        ' The trailing vbLf is part of the hashed bytes, so changing the text or its line ending
        ' changes both expected digests.
        IO.File.WriteAllText(file, "item table 1" & vbLf)
        Assert.Equal("FE82457914FE95E8227064236DDC1B", FControl.MD5(file))
        Assert.Equal("fe82457914fe95e8227064236ddc1b", FControl.aMD5(file))
        Assert.Equal("-1", FControl.MD5(file & ".missing"))
        Assert.Equal("-1", FControl.aMD5(file & ".missing"))
    End Sub

    ''' <summary>
    ''' WriteLog returns the message when it writes it and an empty string when the level is
    ''' filtered. Level 98 goes to SpeedTestLog.txt. With SysLevel empty, level 0 is written and
    ''' level 90 is dropped; with DEBUG, level 95 is written to LogSystemfile.txt.
    ''' </summary>
    <Fact>
    Public Sub WriteLog_WritesByLevel_AndWriteFailAndWriteDoneAppend()
        Dim log As Func(Of String, String) = Function(name) IO.Path.Combine(Application.StartupPath, name)
        ' The logs are deleted first because the writers append, and the Single and exact-array
        ' checks below must see only this run's lines.
        For Each name As String In {"SpeedTestLog.txt", "LogSystemfile.txt", "LogFail.txt", "LogDone.txt"}
            IO.File.Delete(log(name))
        Next
        FControl.SysLevel = ""
        Assert.Equal("speed", FControl.WriteLog(98, "speed"))
        Assert.Equal("", FControl.WriteLog(90, "hidden"))
        Assert.Equal("shown", FControl.WriteLog(0, "shown"))
        FControl.SysLevel = "DEBUG"
        FControl.WriteLog(95, "debug")
        ' SysLevel goes back to empty, so the following writes run at the default level.
        FControl.SysLevel = ""
        FControl.WriteFail("\Data\a.dat")
        FControl.WriteDone("done")

        ' Only the text after " : " is compared, because each line carries a prefix before it.
        Assert.EndsWith(" : speed", IO.File.ReadAllLines(log("SpeedTestLog.txt")).Single())
        Assert.Equal({"shown", "debug"}, IO.File.ReadAllLines(log("LogSystemfile.txt")).Select(Function(l) l.Substring(l.IndexOf(" : ") + 3)))
        ' LogFail.txt holds the bare path with no prefix, unlike the other logs.
        Assert.Equal({"\Data\a.dat"}, IO.File.ReadAllLines(log("LogFail.txt")))
        Assert.EndsWith(" : done", IO.File.ReadAllLines(log("LogDone.txt")).Single())
        IO.File.Delete(log("LogFail.txt"))
    End Sub

    <Fact>
    Public Sub SaveTextToFileGetFileSizeAndGetFileContents()
        Dim folder As String = NewFolder()
        Dim file As String = IO.Path.Combine(folder, "a.txt")
        Dim errInfo As String = ""
        ' A missing file gives size 0 rather than an error.
        Assert.Equal(0L, FControl.GetFileSize(file))
        ' On a missing file GetFileContents returns the text "True" and reports the failure
        ' through errInfo, so a caller has to check errInfo, not the return value.
        Assert.Equal("True", FControl.GetFileContents(file, errInfo))
        Assert.NotEqual("", errInfo)
        Assert.True(FControl.SaveTextToFile("龍族 text", file))
        Assert.Equal("龍族 text", FControl.GetFileContents(file))
        ' The size equals the UTF-8 byte count with no byte-order mark: two CJK characters at 3
        ' bytes each plus " text" at 5 gives 11.
        Assert.Equal(CLng(Text.Encoding.UTF8.GetByteCount("龍族 text")), FControl.GetFileSize(file))
        ' SaveTextToFile returns False when the folder does not exist; it does not create the
        ' folder.
        Assert.False(FControl.SaveTextToFile("x", IO.Path.Combine(folder, "no", "a.txt")))
    End Sub

    <Fact>
    Public Sub PatchServerChecks_PassOnNum1_AndAdSiteSetsTheAd()
        StartPatchServer()
        FControl.HomePage_URL = Server
        FControl.Patch_Path = "DRPatch2"
        ' Each check returns 1 when the server answers under Patch_Path. chkAdURL also sets AdURL
        ' and PosX/PosY, and those match the posx 120 and posy 300 that CSysXML reads from the
        ' adSite answer below.
        Assert.Equal(1, FControl.chkBlockIP())
        Assert.Equal(1, FControl.chkClickAD())
        Assert.Equal(1, FControl.chkAdSkip())
        Assert.Equal(1, FControl.chkAdURL())
        Assert.Equal("http://127.0.0.1:8765/ad", FControl.AdURL)
        Assert.Equal({120, 300}, {FControl.PosX, FControl.PosY})
        FControl.HomePage_URL = NoServer
        Assert.Equal(False, FControl.chkClickAD())
        ' localhost resolves to the IPv4 loopback text.
        Assert.Equal("127.0.0.1", FControl.JLGetIP("localhost"))
    End Sub

    <Fact>
    Public Sub UpdDragonINI_WithNoAnswer_LeavesTheServerListsAsTheyWere()
        StartPatchServer()
        FControl.HomePage_URL = Server
        FControl.Patch_Path = "DRPatch2"
        ' updDragonINI returns True when the server answers and False when none does. After the
        ' failed call, servername and ServerCount still hold the two entries.
        Assert.Equal(True, FControl.updDragonINI(False))
        FControl.HomePage_URL = NoServer
        Assert.Equal(False, FControl.updDragonINI(False))
        Assert.Equal({"Server One", "Server Two"}, FControl.servername.Cast(Of String)())
        Assert.Equal(2, FControl.ServerCount)
    End Sub

    <Fact>
    Public Sub GetHostIDAndGetPatcherServerIP_AskPatchServer_RefuseAWrongAnswer_AndGive0WithNoServer()
        OnUiThread(Sub()
            Reset("PatchServer=" & Server)
            Dim connect As New frmConnect1()
            Assert.Equal(3, connect.getHostID())
            Assert.Equal("127.0.0.1", connect.getPatcherServerIP())

            ' A second server on Port + 1 serves text that is not a number and not a full address.
            ' getHostID then gives 2, and getPatcherServerIP gives an empty string.
            Dim wrong As String = NewFolder()
            IO.File.WriteAllText(IO.Path.Combine(wrong, "index.show"), "many")
            IO.File.WriteAllText(IO.Path.Combine(wrong, "index.patcher_server"), "1.2.3")
            ' IsBackground keeps the serving thread from holding the test process open, and the
            ' 300 ms sleep gives the listener time to start before the first request.
            Dim serve As New Threading.Thread(Sub() PatchServer.Program.Serve(Port + 1, wrong)) With {.IsBackground = True}
            serve.Start()
            Threading.Thread.Sleep(300)
            Reset("PatchServer=http://127.0.0.1:" & (Port + 1) & "/")
            Assert.Equal(2, connect.getHostID())
            Assert.Equal("", connect.getPatcherServerIP())

            Reset("PatchServer=" & NoServer)
            Assert.Equal(0, connect.getHostID())
            ' With no server both calls give 0. Here getPatcherServerIP's result is compared with
            ' the number 0, not with an empty string.
            Assert.Equal(0, connect.getPatcherServerIP())
        End Sub)
    End Sub

    <Fact>
    Public Sub CSysXML_ReadsElements_AndSavesAChangedOneToXmlFile()
        StartPatchServer()
        Dim xml As New CSysXML(Server & "DRPatch2/check.php?TYPE=adSite")
        ' GetElement(parent, child) returns the child's text, or "$" when the element is absent or
        ' the URL could not be fetched.
        Assert.Equal("120", xml.GetElement("STATUS", "posx"))
        Assert.Equal("$", xml.GetElement("STATUS", "missing"))
        For i As Integer = 1 To 5 ' each read gives its connection back
            Assert.Equal("300", New CSysXML(Server & "DRPatch2/check.php?TYPE=adSite").GetElement("STATUS", "posy"))
        Next
        Assert.Equal("$", New CSysXML(NoServer & "DRPatch2/check.php?TYPE=adSite").GetElement("STATUS", "posx"))
        ' Before XmlFile is given a path, SaveElement returns False. Once XmlFile is set, it
        ' writes the document with the changed value to that file.
        Assert.False(xml.SaveElement("STATUS", "posx", "130"))
        xml.XmlFile = IO.Path.Combine(NewFolder(), "ad.xml")
        Assert.True(xml.SaveElement("STATUS", "posx", "130"))
        Assert.Contains("<posx>130</posx>", IO.File.ReadAllText(xml.XmlFile))
    End Sub

    <Fact>
    Public Sub Crc32_GivesTheCheckValue_GoesOnFromTheCallBefore_AndPads()
        ' CBF43926 is the standard CRC-32 check value for the ASCII digits 123456789.
        Assert.Equal("CBF43926", Crc32.GetHash("123456789"))
        ' cs carries its running value from one call to the next. Feeding "12345" and then "6789"
        ' with False yields the same CRC as the nine digits at once.
        Crc32.cs(Crc32.Str2BA("12345"))
        Assert.Equal(&HCBF43926UI, Crc32.cs(Crc32.Str2BA("6789"), False))
        ' HexF pads with leading zeros in upper case: 255 at width 8 becomes 000000FF.
        Assert.Equal("000000FF", Crc32.HexF(255, 8))
    End Sub

    <Fact>
    Public Sub Crc32A_BothFunctionsAgree_AndNoBytesGiveZero()
        ' Both Crc32A functions match Crc32 on the check value. An empty array gives 0, as
        ' standard CRC-32 does, because the initial inversion is undone by the final one.
        Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes("123456789")
        Assert.Equal(&HCBF43926UI, Crc32A.ComputeChecksum(bytes))
        Assert.Equal(&HCBF43926UI, Crc32A.CRC32(bytes))
        Assert.Equal(0UI, Crc32A.CRC32(New Byte() {}))
    End Sub

End Class
