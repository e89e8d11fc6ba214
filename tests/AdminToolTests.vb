''' <summary>
''' The admin tool: one file's hash, a Gen.txt list of a folder, reading it back and checking the
''' folder against it. (Its lock buttons need NTFS rights and drive D:, which this machine lacks.)
''' </summary>
Public Class AdminToolTests

    <Fact>
    Public Sub AdminTool_HashesAFileWritesGenTxtReadsItBackAndVerifiesTheFolder()
        OnUiThread(Sub()
            Reset("AreaID=2")
            ChDir(NewFolder()) ' a game folder with no subfolders: the tool works on the folder itself
            Dim plain As New frmMain()
            plain.Show()
            Assert.Equal(CurDir(), plain.txtGenPath.Text)
            plain.Dispose()

            Dim root As String = NewFolder()
            Dim client As String = IO.Path.Combine(root, "client")
            For Each file As String In {"Data/a.dat", "Data/b.dat", "Map/m.map"}
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.Combine(client, file)))
                IO.File.WriteAllText(IO.Path.Combine(client, file), "content of " & file)
            Next
            ChDir(root)
            Dim admin As New frmMain()
            admin.Show()

            admin.txtFilePath.Text = IO.Path.Combine(client, "Data", "a.dat")
            admin.btnCheck.PerformClick()
            Assert.Equal(ListHash(admin.txtFilePath.Text), admin.lblCheckResult.Text)

            admin.btnGen.PerformClick()
            Dim lines As String() = IO.File.ReadAllLines(IO.Path.Combine(client, "Gen.txt"))
            Assert.Equal(3, lines.Length)
            For Each line As String In lines
                Dim name As String = line.Split("|"c)(0).Replace("\"c, "/"c).TrimStart("/"c)
                Assert.Equal(ListHash(IO.Path.Combine(client, name)), line.Split("|"c)(1))
            Next
            Assert.Contains(admin.lstGenResult.Items.Cast(Of String)(), Function(item) item.EndsWith("Data.......共 2 個"))
            Assert.Contains(admin.lstGenResult.Items.Cast(Of String)(), Function(item) item.EndsWith("Map.......共 1 個"))

            Using messages As New MessageBoxes()
                admin.Button4.PerformClick()
                Assert.Equal(3, FControl.m)
                IO.File.WriteAllText(IO.Path.Combine(client, "Map", "m.map"), "changed")
                admin.Button1.PerformClick()
            End Using
            Assert.Contains("m.map失敗", admin.TextBox2.Text)
            Assert.DoesNotContain(".dat", admin.TextBox2.Text)
        End Sub)
    End Sub

End Class
