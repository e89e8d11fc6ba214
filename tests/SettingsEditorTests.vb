Imports Microsoft.Win32

''' <summary>
''' The settings editor: dragon.ini into the form, each control back into dragon.ini, and the
''' acceleration values in the registry.
''' </summary>
Public Class SettingsEditorTests

    ''' <summary>
    ''' Boxes lists the nine checkboxes in the same order as Keys, so Boxes(editor)(i) is the
    ''' control that writes Keys(i). Reordering one array without the other breaks both tests that
    ''' index them.
    ''' </summary>
    Private Shared Function Boxes(ByVal editor As TeldaVik.Form1) As CheckBox()
        Return {editor.chkHome2F9, editor.chkLockCursor, editor.chkUsedSysCursor, editor.chkEnableNewLevelColor, editor.chkEnableDeadCapture,
                editor.chkEnableMusic, editor.chkEnableEffect, editor.chkDisableWeather, editor.chkDisableMagicEffect}
    End Function

    Private Shared ReadOnly Keys As String() = {"AC_Home2F9", "UseMouseLock", "showCursor", "LvColor", "AutoCap", "music", "effect", "noWeather", "noMagicEffect"}

    <Fact>
    Public Sub Load_PutsDragonIniIntoTheForm()
        OnUiThread(Sub()
            Reset("AreaID=1", "ScreenSize=5", "isWin8=1", "AC_Home2F9=1", "UseMouseLock=1", "showCursor=0", "LvColor=1", "AutoCap=1",
                  "music=0", "effect=1", "noWeather=1", "noMagicEffect=0")
            Dim editor As New TeldaVik.Form1()
            editor.Show()
            ' AreaID=1 selects index 2 because the two Chinese entries are swapped. ScreenSize
            ' maps straight to the index, and isWin8=1 leaves only the disable button enabled.
            Assert.Equal(2, editor.cobAreaCode.SelectedIndex)
            Assert.Equal("系统设定", editor.Text)
            Assert.Equal(5, editor.cobScreenSize.SelectedIndex)
            Assert.False(editor.btnEnableWin8.Enabled)
            Assert.True(editor.btnDisableWin8.Enabled)
            ' Each key's 1 or 0 becomes its box's checked state as is. noWeather=1 checks
            ' chkDisableWeather, so the Disable boxes are not inverted.
            Assert.Equal({True, True, False, True, True, False, True, True, False}, Boxes(editor).Select(Function(c) c.Checked))
        End Sub)
    End Sub

    <Fact>
    Public Sub Load_WithoutDragonIniOrItsAreaID_SaysSoAndEnds()
        ' The first run has no dragon.ini at all; the second has one without AreaID. Both show the
        ' same message.
        OnUiThread(Sub()
            Reset("ScreenSize=1")
            IO.File.Delete(IniPath)
            ' MessageBoxes records the text of each box shown inside its Using block, so Saw and
            ' Texts can check what the form reported.
            Using messages As New MessageBoxes()
                Dim editor As New TeldaVik.Form1()
                editor.Show()
                Assert.True(messages.Saw("找不到龍族設定檔"))
            End Using
            ' Loading does not create dragon.ini when it is missing.
            Assert.False(IO.File.Exists(IniPath))
        End Sub)
        OnUiThread(Sub()
            Reset("ScreenSize=1")
            Using messages As New MessageBoxes()
                Dim editor As New TeldaVik.Form1()
                editor.Show()
                Assert.True(messages.Saw("找不到龍族設定檔"))
            End Using
            Assert.Equal("", FControl.ReadINI("network", "music", "", IniPath)) ' nothing after AreaID was read
        End Sub)
    End Sub

    <Fact>
    Public Sub LanguageChoice_WritesAreaID()
        OnUiThread(Sub()
            Reset("AreaID=0")
            Dim editor As New TeldaVik.Form1()
            editor.Show()
            ' The two Chinese entries swap: index 1 is AreaID 2 and index 2 is AreaID 1.
            For Each choice As (Index As Integer, AreaID As String) In {(1, "2"), (2, "1"), (4, "4"), (0, "0")}
                ' Each selection is written to dragon.ini as soon as the index changes, so reading
                ' the file right after sees the new AreaID.
                editor.cobAreaCode.SelectedIndex = choice.Index
                Assert.Equal(choice.AreaID, FControl.ReadINI("network", "AreaID", "", IniPath))
            Next
            ' The last choice, index 0, leaves the title in English, so the title follows the
            ' chosen language.
            Assert.Equal("System Setting", editor.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub ScreenSizeCheckboxesAndWin8Buttons_WriteTheirKeys()
        OnUiThread(Sub()
            Reset("AreaID=2")
            Dim editor As New TeldaVik.Form1()
            editor.Show()
            editor.cobScreenSize.SelectedIndex = 3
            ' ScreenSize is stored as the selected index, unchanged.
            Assert.Equal("3", FControl.ReadINI("network", "ScreenSize", "", IniPath))
            For i As Integer = 0 To Keys.Length - 1
                ' Each box is set True then False, so both written values are checked and every
                ' box ends unchecked.
                For Each value As Boolean In {True, False}
                    Boxes(editor)(i).Checked = value
                    Assert.Equal(If(value, "1", "0"), FControl.ReadINI("network", Keys(i), "", IniPath))
                Next
            Next
            Using messages As New MessageBoxes()
                ' The Win8 buttons write isWin8 as 1 and then 0, and each shows its own success
                ' box in that order.
                editor.btnEnableWin8.PerformClick()
                Assert.Equal("1", FControl.ReadINI("network", "isWin8", "", IniPath))
                editor.btnDisableWin8.PerformClick()
                Assert.Equal("0", FControl.ReadINI("network", "isWin8", "", IniPath))
                Assert.Equal({"OK! 啟用成功", "OK! 停用成功"}, messages.Texts)
            End Using
            ' After disabling, the enable button is available again, the reverse of the state
            ' loaded from isWin8=1.
            Assert.True(editor.btnEnableWin8.Enabled)
        End Sub)
    End Sub

    <Fact>
    Public Sub AccelerationButtons_WriteTheRegistryValuesAndReadThemBack()
        OnUiThread(Sub()
            Reset("AreaID=2")
            ' The form's own choice of key; a Windows machine has Direct3D\Drivers and DirectDraw there.
            Dim path As String = If(Environment.Is64BitOperatingSystem And Environment.OSVersion.Version.Major <> 10, "SOFTWARE\Wow6432Node\Microsoft", "SOFTWARE\Microsoft")
            ' Both values start at 1, so the form loads with acceleration off and only the enable
            ' button enabled.
            Registry.LocalMachine.CreateSubKey(path & "\Direct3D\Drivers").SetValue("SoftwareOnly", 1, RegistryValueKind.DWord)
            Registry.LocalMachine.CreateSubKey(path & "\DirectDraw").SetValue("EmulationOnly", 1, RegistryValueKind.DWord)
            Dim editor As New TeldaVik.Form1()
            editor.Show()
            Assert.True(editor.btnEnableAccelerator.Enabled)
            Assert.False(editor.btnDisableAccelerator.Enabled)

            Using messages As New MessageBoxes()
                ' Enabling sets SoftwareOnly and EmulationOnly to 0. After disabling,
                ' chkAccelerator on the same key path reads 1 again.
                editor.btnEnableAccelerator.PerformClick()
                Assert.Equal(0, Registry.LocalMachine.OpenSubKey(path & "\Direct3D\Drivers").GetValue("SoftwareOnly"))
                Assert.Equal(0, Registry.LocalMachine.OpenSubKey(path & "\DirectDraw").GetValue("EmulationOnly"))
                editor.btnDisableAccelerator.PerformClick()
                Assert.Equal(1, editor.chkAccelerator(path))
                Assert.Equal({"OK! 啟用成功", "OK! 停用成功"}, messages.Texts)
            End Using
        End Sub)
    End Sub

End Class
