''' <summary>
''' The admin tool: one file's hash, a Gen.txt list of a folder, reading it back and checking the
''' folder against it. (Its lock buttons need NTFS rights and drive D:, which this machine lacks.)
''' </summary>
Public Class AdminToolTests

    ''' <summary>
    ''' Runs through OnUiThread, which queues the test on the one STA thread and rethrows its
    ''' failure; Reset writes dragon.ini and clears FControl's lists.
    ''' </summary>
    <Fact>
    Public Sub AdminTool_HashesAFileWritesGenTxtReadsItBackAndVerifiesTheFolder()
        OnUiThread(Sub()
            Reset("AreaID=2")
            ChDir(NewFolder()) ' a game folder with no subfolders: the tool works on the folder itself
            Dim plain As New frmMain()
            plain.Show()
            ' With no subfolder in the current folder, the generation path shown is that folder
            ' itself.
            Assert.Equal(CurDir(), plain.txtGenPath.Text)
            plain.Dispose()

            Dim root As String = NewFolder()
            Dim client As String = IO.Path.Combine(root, "client")
            For Each file As String In {"Data/a.dat", "Data/b.dat", "Map/m.map"}
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.Combine(client, file)))
                IO.File.WriteAllText(IO.Path.Combine(client, file), "content of " & file)
            Next
            ' The new root holds only the client folder, and the test expects Gen.txt to be
            ' written inside client.
            ChDir(root)
            Dim admin As New frmMain()
            admin.Show()

            admin.txtFilePath.Text = IO.Path.Combine(client, "Data", "a.dat")
            admin.btnCheck.PerformClick()
            ' The label holds the hash in ListHash's form, where each byte is written without a
            ' leading zero, so 0x0A gives "A" rather than "0A".
            Assert.Equal(ListHash(admin.txtFilePath.Text), admin.lblCheckResult.Text)

            admin.btnGen.PerformClick()
            Dim lines As String() = IO.File.ReadAllLines(IO.Path.Combine(client, "Gen.txt"))
            Assert.Equal(3, lines.Length)
            For Each line As String In lines
                ' Each Gen.txt line is name|hash; a name such as "\Data\a.dat" becomes
                ' "Data/a.dat" so that it can be combined with client.
                Dim name As String = line.Split("|"c)(0).Replace("\"c, "/"c).TrimStart("/"c)
                Assert.Equal(ListHash(IO.Path.Combine(client, name)), line.Split("|"c)(1))
            Next
            ' Each subfolder is listed with its file count: Data holds a.dat and b.dat, so 2.
            Assert.Contains(admin.lstGenResult.Items.Cast(Of String)(), Function(item) item.EndsWith("Data.......共 2 個"))
            Assert.Contains(admin.lstGenResult.Items.Cast(Of String)(), Function(item) item.EndsWith("Map.......共 1 個"))

            Using messages As New MessageBoxes()
                admin.Button4.PerformClick()
                ' Reading Gen.txt back is expected to leave FControl.m at 3, one per listed line.
                Assert.Equal(3, FControl.m)
                IO.File.WriteAllText(IO.Path.Combine(client, "Map", "m.map"), "changed")
                ' m.map changed after Gen.txt was made, so the check is expected to report only
                ' that file as failed.
                admin.Button1.PerformClick()
            End Using
            Assert.Contains("m.map失敗", admin.TextBox2.Text)
            Assert.DoesNotContain(".dat", admin.TextBox2.Text)

            ' A list made and read again holds the changed file, and the check reads that list alone.
            admin.TextBox2.Text = ""
            admin.btnGen.PerformClick()
            Using New MessageBoxes()
                admin.Button4.PerformClick()
                admin.Button1.PerformClick()
            End Using
            Assert.Equal("", admin.TextBox2.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub Gen_SkipsCustomerService_ReadsObjects0And2To7_AndHashesTheRootForCharacterAndLog()
        OnUiThread(Sub()
            Reset("AreaID=2")
            Dim root As String = NewFolder()
            Dim client As String = IO.Path.Combine(root, "client")
            Dim files As New List(Of String) From {"CustomerService/c.txt", "Log/l.txt", "Data/d.dat", "Object/top.dat", "root.txt"}
            ' Object gets numbered subfolders 0 and 2 to 7, with no 1, and also a file directly in
            ' Object that the list must leave out.
            files.AddRange({0, 2, 3, 4, 5, 6, 7}.Select(Function(n) "Object/" & n & "/o" & n & ".spr"))
            For Each file As String In files
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.Combine(client, file)))
                IO.File.WriteAllText(IO.Path.Combine(client, file), "content of " & file)
            Next
            ' Character exists but is empty; the expected list still holds root.txt twice, once
            ' for each of the Character and Log cases the test name gives.
            IO.Directory.CreateDirectory(IO.Path.Combine(client, "Character"))
            ChDir(root)
            Dim admin As New frmMain()
            admin.Show()
            admin.btnGen.PerformClick()

            ' Names are put in backslash form and sorted ordinally, so the comparison does not
            ' depend on the order of lines in Gen.txt.
            Dim listed As String() = IO.File.ReadAllLines(IO.Path.Combine(client, "Gen.txt")).Select(Function(line) line.Split("|"c)(0).Replace("/"c, "\"c)).OrderBy(Function(name) name, StringComparer.Ordinal).ToArray()
            Assert.Equal({"\Data\d.dat", "\Object\0\o0.spr", "\Object\2\o2.spr", "\Object\3\o3.spr", "\Object\4\o4.spr", "\Object\5\o5.spr",
                          "\Object\6\o6.spr", "\Object\7\o7.spr", "\root.txt", "\root.txt"}, listed)
            ' The root folder itself is summed up with one file, root.txt.
            Assert.Contains("\.......共 1 個", admin.lstGenResult.Items.Cast(Of String)())
        End Sub)
    End Sub

End Class
