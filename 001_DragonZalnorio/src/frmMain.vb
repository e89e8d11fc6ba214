' Builds and checks a list of MD5 hashes for the files under a chosen folder, and hashes single
' files on request. On load, the scan root defaults to the newest subfolder of the current
' directory, and the list path defaults to Gen.txt inside it. btnGen_Click walks the root's
' subfolders and writes one "relative path|hash" line per file to Gen.txt. Button4_Click must then
' load such a list into FControl's shared count, name and hash lists before Button1_Click
' re-hashes each file against them. Two further buttons pass a fixed set of folders to FControl's
' lock and unlock routines.
Imports System.IO

Public Class frmMain
    Private Sub txtFilePath_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtFilePath.MouseClick
        Try
            ' Only a chosen file is taken: on cancel, FileName keeps its previous value.
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                txtFilePath.Text = OpenFileDialog1.FileName
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        ' The hash is taken by FControl.md5 on the path text exactly as it stands in the box.
        lblCheckResult.Text = FControl.md5(txtFilePath.Text)
    End Sub
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.DragonZalnorio
        ' getNewFolder yields Nothing when the current directory has no subfolders, so the If
        ' fallback makes the root the current directory itself.
        txtGenPath.Text = IO.Path.Combine(CurDir(), If(getNewFolder(), ""))
        ' The default list is Gen.txt in that same folder, which is where btnGen_Click writes it.
        txtGenDBPath.Text = CurDir() & "\" & getNewFolder() & "\Gen.txt"

    End Sub
    ''' <summary>
    ''' Returns the name of the current directory's subfolder with the latest creation time. The
    ''' strict comparison keeps the first folder met on a tie. With no subfolders, StrName is never
    ''' set, so Nothing is returned.
    ''' </summary>
    Public Function getNewFolder()
        Dim dirs As IO.DirectoryInfo() = New IO.DirectoryInfo(CurDir()).GetDirectories()
        Dim DirInf As IO.DirectoryInfo
        Dim FileDateAttr As Date
        Dim StrName As String

        ' The starting floor is a fixed early date, so any folder created after it replaces it on
        ' the first pass.
        FileDateAttr = DateValue("01/01/1900")
        For Each DirInf In dirs
            If FileDateAttr < DirInf.CreationTime Then
                FileDateAttr = DirInf.CreationTime
                StrName = DirInf.Name
            End If
        Next DirInf
        Return StrName

    End Function
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        ' A close made by Application.Exit itself must not call it again: Mono's Exit would recurse.
        If CType(e, FormClosingEventArgs).CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub


    ''' <summary>
    ''' Rebuilds Gen.txt for the folder in txtGenPath. Every subfolder except CustomerService and
    ''' MyScreenshot adds its files as lines of path relative to the root, a bar, and the file's
    ''' MD5. A per-folder count line goes to lstGenResult.
    ''' </summary>
    Private Sub btnGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGen.Click
        Dim Path As String
        Dim DI As IO.DirectoryInfo
        Dim DI2 As IO.DirectoryInfo
        Dim aryFI() As IO.FileInfo
        Dim aryDI() As IO.DirectoryInfo
        Dim txtToWrite As String
        Dim txtToWrite2 As String
        Dim total As Integer = 0
        Dim tStart As DateTime = DateTime.Now
        Dim myDirectoryInfo As DirectoryInfo = New DirectoryInfo(txtGenPath.Text)
        ' Only an access denial is caught, and it aborts the run; aryFI is later overwritten
        ' folder by folder.
        Try
            aryFI = myDirectoryInfo.GetFiles()
        Catch ex As UnauthorizedAccessException
            MessageBox.Show(ex.Message, "Exception!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Try
            aryDI = myDirectoryInfo.GetDirectories()
        Catch ex2 As UnauthorizedAccessException
            MessageBox.Show(ex2.Message, "Exception!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        total = 0
        txtToWrite = ""
        txtToWrite2 = ""
        ' The old list is removed before any root-level files are hashed through Character or Log,
        ' so that list is not hashed into the new one.
        System.IO.File.Delete(txtGenPath.Text & "\Gen.txt")
        For Each DI In aryDI
            ' Path is the subfolder relative to the root, with backslash separators. For example,
            ' root C:\g and folder C:\g\Map give \Map, which selects the special cases below.
            Path = DI.FullName.Replace(txtGenPath.Text, "").Replace(IO.Path.DirectorySeparatorChar, "\"c)
            If Not (Path = "\CustomerService") And Not (Path = "\MyScreenshot") Then
                Dim Dir As String = DI.FullName
                Dim fi2 As IO.FileInfo
                ' Character is hashed from the root itself rather than from its own folder, and
                ' its lines also go into txtToWrite2.
                If Path = "\Character" Then
                    Dir = txtGenPath.Text
                End If
                If Path = "\Object" Then
                    Dim iCount As Integer = 0
                    ' Walks numbered subfolders 0 and 2 to 7. After 0 the counter reaches 1 and is
                    ' bumped to 2, and the loop ends at 8, giving seven folders; a missing one
                    ' makes GetFiles throw.
                    Do Until iCount = 8

                        If iCount = 1 Then iCount = 2
                        Dir = DI.FullName & "\" & iCount
                        DI2 = New DirectoryInfo(Dir)
                        aryFI = DI2.GetFiles()
                        Dim Count = 0

                        For Each fi2 In aryFI
                            Dim filePath As String = Dir & "\" & fi2.Name
                            txtToWrite = txtToWrite & filePath.Replace(txtGenPath.Text, "") & "|" & FControl.md5(filePath) & vbCrLf
                            total = total + 1
                            Count = Count + 1
                        Next

                        lstGenResult.Items.Add(Dir.Replace(txtGenPath.Text, "") & ".......共 " & Count & " 個")
                        ' SelectedIndex starts at -1, so the first call selects item 0 and each
                        ' later call selects the item just added.
                        lstGenResult.SetSelected(lstGenResult.SelectedIndex + 1, True)
                        iCount = iCount + 1
                    Loop
                Else
                    ' Log stands for the root: its name is cut from the path, so the root's files
                    ' are hashed and reported under \.
                    If Path = "\Log" Then
                        Path = "\"
                        Dir = Dir.Replace(IO.Path.DirectorySeparatorChar & "Log", "")
                    End If
                    DI2 = New DirectoryInfo(Dir)
                    aryFI = DI2.GetFiles()
                    Dim count = 0
                    For Each fi In aryFI
                        Dim filePath As String = Dir & "\" & fi.Name
                        ' A root typed with a trailing backslash would give a doubled separator
                        ' here; collapsing it keeps each relative path starting with one
                        ' backslash.
                        filePath = filePath.Replace("\\", "\")

                        txtToWrite = txtToWrite & filePath.Replace(txtGenPath.Text, "") & "|" & FControl.md5(filePath) & vbCrLf
                        If Path = "\Character" Or Path = "\Magic" Then
                            txtToWrite2 = txtToWrite2 & filePath.Replace(txtGenPath.Text, "") & "|" & FControl.md5(filePath) & vbCrLf
                        End If
                        total = total + 1
                        count = count + 1
                    Next


                    lstGenResult.Items.Add(Path & ".......共 " & count & " 個")
                    lstGenResult.SetSelected(lstGenResult.SelectedIndex + 1, True)
                End If
            End If
        Next DI

        ' The lines end in CRLF, the form Button4_Click reads back with ReadAllLines.
        FControl.SaveTextToFile(txtToWrite, txtGenPath.Text & "\Gen.txt", "")
        Dim tEnd As DateTime = DateTime.Now

        lstGenResult.Items.Add("總共花費:" & tEnd.Subtract(tStart).TotalSeconds & "秒")
        lstGenResult.SetSelected(lstGenResult.SelectedIndex + 1, True)
    End Sub

    ''' <summary>
    ''' Loads a list into FControl's shared state. Each line splits at its first bar into relative
    ''' name and hash, so \Map\a.dat|h gives \Map\a.dat and h. A line with no bar makes IndexOf
    ''' return -1, and Substring then throws.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim sepPos As Integer
        Dim tStart As DateTime = DateTime.Now
        Dim filestr() As String = System.IO.File.ReadAllLines(txtGenDBPath.Text)
        ' The count and the name and hash lists are reset, so the check reads this list alone.
        FControl.m = 0
        FControl.cfilename.Clear()
        FControl.cMD5code.Clear()
        For Each line As String In filestr
            sepPos = line.IndexOf("|")
            Dim file As String = line.Substring(0, sepPos)
            Dim MD5code As String = line.Substring(sepPos + 1, Len(line) - sepPos - 1)
            FControl.cfilename.Add(file)
            FControl.cMD5code.Add(MD5code)
            FControl.m = FControl.m + 1
        Next
        Dim tEnd As DateTime = DateTime.Now

        MessageBox.Show("總共花費:" & tEnd.Subtract(tStart).TotalSeconds & "秒")
    End Sub

    ''' <summary>
    ''' Re-hashes each listed file as root, backslash and stored name. On a mismatch it appends the
    ''' name, stored hash and current hash to TextBox2. With m of 0 the loop is skipped and the
    ''' label reads ( 0 / -1).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i = 0

        Label3.Text = "( " & i & " / " & FControl.m - 1 & ")"
        Dim tStart As DateTime = DateTime.Now
        Do While i <= FControl.m - 1
            If FControl.cMD5code.Item(i) = FControl.md5(txtGenPath.Text & "\" & FControl.cfilename.Item(i)) Then
            Else
                TextBox2.Text = TextBox2.Text + ("檢驗" & FControl.cfilename.Item(i) & "失敗" & vbCrLf & FControl.cMD5code.Item(i) & vbCrLf & FControl.md5(txtGenPath.Text & "\" & FControl.cfilename.Item(i))) + vbCrLf
            End If
            ' The shown index is zero-based, so the last file reads m-1 / m-1.
            Label3.Text = "( " & i & " / " & FControl.m - 1 & ")"
            i = i + 1
        Loop
        Dim tEnd As DateTime = DateTime.Now

        MessageBox.Show("總共花費:" & tEnd.Subtract(tStart).TotalSeconds & "秒")
    End Sub

    ''' <summary>
    ''' Echoes the selected item's text in a message box.
    ''' </summary>
    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged
        MsgBox(ListBox3.Text)
    End Sub

    ''' <summary>
    ''' Passes twelve fixed folders of one install path to FControl.gameLock, one call each;
    ''' Button3_Click passes the same twelve in the same order to gameUnLock.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Char")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Data")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Effect")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Event")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Item")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Itemdata")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Itemtable")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Magic")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Map")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Object")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\SKill")
        FControl.gameLock("D:\Program Files\DragonZalnorio Online\Sound")
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Char")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Data")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Effect")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Event")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Item")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Itemdata")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Itemtable")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Magic")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Map")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Object")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\SKill")
        FControl.gameUnLock("D:\Program Files\DragonZalnorio Online\Sound")
    End Sub

    Private Sub gbGenMD5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gbGenMD5.Enter

    End Sub
End Class
