' Loads game options from an INI file into a settings window, writes each option back as soon as
' its control changes, and switches the DirectDraw and Direct3D software-emulation values in the
' local-machine registry. On load, the form first checks that the INI file exists. It then reads
' each key in the "network" section through FControl.ReadINI and sets the combo boxes, check boxes
' and button states. Those assignments raise the change handlers, so values read at load can also
' be written straight back through FControl.WriteINI. For the registry, each accelerator button
' writes both values with Write_Registry and then rereads them with chkAccelerator before
' reporting success, using a registry root chosen in the same way in three places.
Imports Microsoft.Win32

Public Class Form1

    ''' <summary>
    ''' Resolved once, when the form is created, by appending FControl.DragonINI_Path to the startup
    ''' folder; every ReadINI and WriteINI call in this form uses this same path.
    ''' </summary>
    Private ConfigPath As String = Application.StartupPath + FControl.DragonINI_Path

    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。

    End Sub

    ''' <summary>
    ''' Sets a DWORD value under HKEY_LOCAL_MACHINE\inPath\sSegment, or directly under inPath when
    ''' sSegment is empty. If either key is missing, OpenSubKey gives Nothing and the next call
    ''' throws. Writing under LocalMachine needs administrator rights. Every failure ends in the
    ''' single "Error Write Registry" box, and the caller gets no result to check, which is why the
    ''' accelerator buttons reread the values afterwards.
    ''' </summary>
    Public Sub Write_Registry(ByVal inPath As String, ByVal sSegment As String, ByVal sRegName As String, ByVal sRegValue As Integer)

        'inPath = path to registry location
        'sSegment = the name of the registry you want to write to
        'sRegName = the name of the string within the registry
        'sRegValue = what you want to write to the registry

        Try
            Dim LMKey As RegistryKey
            Dim SubKey As RegistryKey

            ' Opened with write access; the path under HKEY_LOCAL_MACHINE must already exist, or
            ' LMKey is Nothing and the next line throws into the catch.
            LMKey = Registry.LocalMachine.OpenSubKey(inPath, True)
            ' IIf is an ordinary function, so both choices are evaluated before one is picked, and
            ' its Object result is converted back to RegistryKey on assignment.
            SubKey = IIf(sSegment = "", LMKey, LMKey.OpenSubKey(sSegment, True))

            ' Stored as REG_DWORD; for example, sRegValue 1 is stored as DWORD 1, which
            ' chkAccelerator later reads back as an Integer and compares with 0 or 1.
            SubKey.SetValue(sRegName, sRegValue, RegistryValueKind.DWord)
            SubKey.Close()
            LMKey.Close()
        Catch ex As Exception
            'If an error occurs display it here
            MsgBox("Error Write Registry")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the Direct3D\Drivers and DirectDraw subkeys under inPath, so that later reads and
    ''' writes of SoftwareOnly and EmulationOnly have a key to use. CreateSubKey opens a key that
    ''' already exists, so calling this again gives the same keys. inPath itself must already exist,
    ''' or the first call throws into the catch.
    ''' </summary>
    Private Sub CreateRegistry(ByVal inPath As String)
        Try
            Dim LMKey As RegistryKey
            Dim TmpKey As RegistryKey
            LMKey = Registry.LocalMachine.OpenSubKey(inPath, True)
            LMKey.CreateSubKey("Direct3D")
            ' The key just created is opened again with write access so that Drivers can be
            ' created beneath it.
            TmpKey = LMKey.OpenSubKey("Direct3D", True)
            TmpKey.CreateSubKey("Drivers")

            LMKey.CreateSubKey("DirectDraw")

            LMKey.Close()
        Catch ex As Exception
            MsgBox("Error CreateRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the path, then the SoftwareOnly and EmulationOnly values, with -1 standing for a value
    ''' that is absent. There is no Try here, so an exception from a missing key goes to the caller.
    ''' </summary>
    Private Sub showAccelerator(ByVal inPath As String)
        Dim LMKey As RegistryKey
        Dim SubKey As RegistryKey
        MsgBox(inPath)

        LMKey = Registry.LocalMachine.OpenSubKey(inPath, False)

        SubKey = LMKey.OpenSubKey("Direct3D\Drivers")
        MsgBox(SubKey.GetValue("SoftwareOnly", -1))
        SubKey = LMKey.OpenSubKey("DirectDraw")
        MsgBox(SubKey.GetValue("EmulationOnly", -1))

    End Sub

    ''' <summary>
    ''' Returns the current emulation state: 0 when both values are 0; 1 when both are 1 or when
    ''' they differ; and -1 when both are absent or a key cannot be read. For example, SoftwareOnly
    ''' 0 with EmulationOnly 1 gives 1, so a mixed setting looks the same as software-only to the
    ''' form. No return type is declared, so the result is Object and callers compare it with
    ''' integers.
    ''' </summary>
    Public Function chkAccelerator(ByVal inPath As String)

        Try
            Dim LMKey As RegistryKey
            Dim SubKey As RegistryKey
            Dim eSoftware As Integer
            Dim eDirect As Integer

            ' Only the Wow6432Node path is kept as passed; any other argument, including an empty
            ' string, is replaced by SOFTWARE\Microsoft, so this reads from one of those two roots
            ' only.
            If inPath <> "SOFTWARE\Wow6432Node\Microsoft" Then
                inPath = "SOFTWARE\Microsoft"
            End If

            LMKey = Registry.LocalMachine.OpenSubKey(inPath, False)
            SubKey = LMKey.OpenSubKey("Direct3D\Drivers")
            ' The GetValue default of -1 marks a missing value. A missing Drivers key instead
            ' leaves SubKey as Nothing, and the call throws into the catch, which also gives -1.
            eSoftware = SubKey.GetValue("SoftwareOnly", -1)
            SubKey.Close()

            SubKey = LMKey.OpenSubKey("DirectDraw")
            eDirect = SubKey.GetValue("EmulationOnly", -1)
            SubKey.Close()
            LMKey.Close()

            ' When both values are missing, the comparison is -1 = -1 and the result is -1. When
            ' one is missing and the other is set, for example -1 and 0, the Else branch returns
            ' 1.
            If eSoftware = eDirect Then
                Return eSoftware
            Else
                Return 1
            End If
        Catch ex As Exception
            '|| Cannot Get Setting
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Runs before the form is shown. It checks that the INI file exists, fills each control from
    ''' the file, and then reads the registry state that decides which accelerator button is usable.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '檢查設定檔是否存在..
        '把所有設定離入介面當中

        If Not System.IO.File.Exists(ConfigPath) Then

            MessageBox.Show("找不到龍族設定檔", "遊戲設定", MessageBoxButtons.OK)
            ' Application.Exit only asks the application to shut down and then returns, so Exit
            ' Sub is what stops the rest of Load from reading a file that is not there.
            Application.Exit()
            Exit Sub

        End If

        '開始讀入所有設定
        Dim areaCode As String
        ' The default of -1 is returned when the AreaID key is missing, and that case is treated
        ' the same as a missing file.
        areaCode = FControl.ReadINI("network", "AreaID", "-1", ConfigPath)
        ' INI values 1 and 2 are swapped when turned into list positions: "2" selects index 1 and
        ' "1" selects index 2. This matches cobAreaCode_SelectedIndexChanged, which writes 2 for
        ' index 1 and 1 for index 2. Setting SelectedIndex raises that handler, so the labels are
        ' translated here and AreaID is written back. An unknown value such as "9" becomes index
        ' 0, and AreaID is then rewritten as 0.
        Select Case areaCode
            Case "-1"
                MessageBox.Show("找不到龍族設定檔", "遊戲設定", MessageBoxButtons.OK)
                Application.Exit()
                Exit Sub
            Case "5"
                cobAreaCode.SelectedIndex = 5
            Case "4"
                cobAreaCode.SelectedIndex = 4
            Case "3"
                cobAreaCode.SelectedIndex = 3
            Case "2"
                cobAreaCode.SelectedIndex = 1
            Case "1"
                cobAreaCode.SelectedIndex = 2
            Case "0"
                cobAreaCode.SelectedIndex = 0
            Case Else
                cobAreaCode.SelectedIndex = 0

        End Select

        '解析度設定
        Dim scrSize As String
        Dim tmpSetting As String

        ' ScreenSize values "0" to "5" become the same list index. Anything else, including a
        ' missing key through the "0" default, becomes index 0, and the change handler then writes
        ' that index back to the file.
        scrSize = FControl.ReadINI("network", "ScreenSize", "0", ConfigPath)

        Select Case scrSize
            Case "0"
                cobScreenSize.SelectedIndex = 0
            Case "1"
                cobScreenSize.SelectedIndex = 1
            Case "2"
                cobScreenSize.SelectedIndex = 2
            Case "3"
                cobScreenSize.SelectedIndex = 3
            Case "4"
                cobScreenSize.SelectedIndex = 4
            Case "5"
                cobScreenSize.SelectedIndex = 5
            Case Else
                cobScreenSize.SelectedIndex = 0

        End Select

        'Win8 轉換相容列表
        tmpSetting = FControl.ReadINI("network", "isWin8", "0", ConfigPath)
        ' The two buttons show the current state by which one is greyed out: with isWin8 equal to
        ' "1", the enable button is disabled and only the disable button can be clicked.
        If tmpSetting = "1" Then
            btnEnableWin8.Enabled = False
            btnDisableWin8.Enabled = True
        Else
            btnEnableWin8.Enabled = True
            btnDisableWin8.Enabled = False
        End If

        'Home轉F9設定
        tmpSetting = FControl.ReadINI("network", "AC_Home2F9", "0", ConfigPath)

        ' Each check box is set from its key, with "1" meaning checked and any other text meaning
        ' unchecked. CheckedChanged fires only when this actually changes the box, and its handler
        ' then writes the same value back.
        If tmpSetting = "1" Then
            chkHome2F9.Checked = True
        Else
            chkHome2F9.Checked = False
        End If

        tmpSetting = FControl.ReadINI("network", "UseMouseLock", "0", ConfigPath)
        If tmpSetting = "1" Then
            chkLockCursor.Checked = True
        Else
            chkLockCursor.Checked = False
        End If

        tmpSetting = FControl.ReadINI("network", "showCursor", "0", ConfigPath)
        If tmpSetting = "1" Then
            chkUsedSysCursor.Checked = True
        Else
            chkUsedSysCursor.Checked = False
        End If

        tmpSetting = FControl.ReadINI("network", "LvColor", "0", ConfigPath)
        If tmpSetting = "1" Then
            chkEnableNewLevelColor.Checked = True
        Else
            chkEnableNewLevelColor.Checked = False
        End If

        tmpSetting = FControl.ReadINI("network", "AutoCap", "0", ConfigPath)
        If tmpSetting = "1" Then
            chkEnableDeadCapture.Checked = True
        Else
            chkEnableDeadCapture.Checked = False
        End If

        ' music and effect default to "1", unlike the other keys, so a missing key shows these
        ' boxes checked; if that changes the box, the handler writes "1" into the file.
        tmpSetting = FControl.ReadINI("network", "music", "1", ConfigPath)
        If tmpSetting = "1" Then
            chkEnableMusic.Checked = True
        Else
            chkEnableMusic.Checked = False
        End If

        tmpSetting = FControl.ReadINI("network", "effect", "1", ConfigPath)
        If tmpSetting = "1" Then
            chkEnableEffect.Checked = True
        Else
            chkEnableEffect.Checked = False
        End If

        tmpSetting = FControl.ReadINI("network", "noWeather", "0", ConfigPath)
        If tmpSetting = "1" Then
            chkDisableWeather.Checked = True
        Else
            chkDisableWeather.Checked = False
        End If

        tmpSetting = FControl.ReadINI("network", "noMagicEffect", "0", ConfigPath)
        If tmpSetting = "1" Then
            chkDisableMagicEffect.Checked = True
        Else
            chkDisableMagicEffect.Checked = False
        End If

        '顯卡加速 ?
        Dim nowAcclt As Integer = -1
        ' Same root selection as the two accelerator buttons: 64-bit Windows with a major version
        ' other than 10 uses the Wow6432Node view. 32-bit Windows, or major version 10, uses
        ' SOFTWARE\Microsoft.
        Dim inPath As String = ""
        If System.Environment.Is64BitOperatingSystem And System.Environment.OSVersion.Version.Major <> 10 Then
            '64bit D3D Accelerator, except Windows 10.....
            inPath = "SOFTWARE\Wow6432Node\Microsoft"
        Else
            inPath = "SOFTWARE\Microsoft"
        End If
        nowAcclt = chkAccelerator(inPath)

        ' -1 (unreadable) disables both buttons; 0 leaves only Disable usable, and 1 leaves only
        ' Enable usable. Any other value, for example 2 stored in both registry values, matches no
        ' branch and leaves the buttons as the designer set them.
        If nowAcclt = -1 Then
            btnEnableAccelerator.Enabled = False
            btnDisableAccelerator.Enabled = False
        ElseIf nowAcclt = 0 Then
            btnEnableAccelerator.Enabled = False
            btnDisableAccelerator.Enabled = True
        ElseIf nowAcclt = 1 Then
            btnEnableAccelerator.Enabled = True
            btnDisableAccelerator.Enabled = False
        End If

        If System.Environment.OSVersion.Version.Major = 10 Then

        Else

        End If

    End Sub

    ''' <summary>
    ''' Translates every label and button caption into the chosen language and saves the matching
    ''' AreaID. SelectedIndex is -1 when nothing is selected; that case exits early so no AreaID is
    ''' written.
    ''' </summary>
    Private Sub cobAreaCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobAreaCode.SelectedIndexChanged

        If cobAreaCode.SelectedIndex = -1 Then
            Exit Sub
        End If

        Select Case cobAreaCode.SelectedIndex
            Case 0
                '英文
                Me.Text = "System Setting"
                Label10.Text = "Basic Setting"
                Label7.Text = "Game Language :"
                Label1.Text = "Resolution : "
                Label16.Text = "Disable UAC for Double Running"
                Label20.Text = "For Fixed 'Createsurface(primary)Failed!' (Alternative)"
                Label21.Text = "Used newtype of Level Color (Lv100+ is Yellow) : "
                Label11.Text = "Windows 7 fullscreen patch"
                Label3.Text = "1. Used Fullscreen Mode by Win 8 codes : "
                Label2.Text = "2. Hardware Acceleration Control:"
                Label17.Text = "(Suggest Restore setting for after gamming.)"
                Label12.Text = "Game Setting"
                Label4.Text = "Switch AutoClick Func. Key(Enable [F9]/Disable [F10]) : "
                Label15.Text = "(Default Function Key [Home] and [End] )"
                Label8.Text = "Lock Cursor in Game:"
                Label14.Text = "(in Windows Mode Cursor cannot out of screen)"
                Label9.Text = "Used System Cursor :"
                Label13.Text = "(Enable System cursor icon.)"
                Label5.Text = "Enable Background Music : "
                Label6.Text = "Enable Effect Sound : "
                Label18.Text = "Disable Weather System (/noweather) : "
                Label19.Text = "Disable Magic Effect (/effectoff) : "
                Label22.Text = "When dead in the game will auto capture images (F12) : "
                btnEnableWin8.Text = "Enable"
                btnDisableWin8.Text = "Disable"
                btnEnableAccelerator.Text = "Enable"
                btnDisableAccelerator.Text = "Disable"

                ' Index 0 is stored as AreaID 0, and Form1_Load maps "0" back to index 0.
                FControl.WriteINI("network", "AreaID", 0, ConfigPath)
                Exit Select
            Case 1
                '台灣
                Me.Text = "系統設定"
                Label10.Text = "基本設置"
                Label7.Text = "遊戲語言選擇 :"
                Label1.Text = "解析度 : "
                Label16.Text = "如需要雙開請停用 UAC 功能"
                Label20.Text = "修復 Createsurface(primary)Failed! 專用 (二選一)"
                Label21.Text = "使用新式的等級色彩 (100級為 黃字) : "
                Label11.Text = "Windows 7 全屏修復"
                Label3.Text = "1. 使用 Windows 8 的全屏相容模式 : "
                Label2.Text = "2. 顯示卡的硬體加速控制:"
                Label17.Text = "(在遊戲以外時建議復原硬件加速功能)"
                Label12.Text = "遊戲相關設定"
                Label4.Text = "滑鼠連點快捷鍵 (啟用 F9 / F10 方式) : "
                Label15.Text = "(勾選後滑鼠連點快捷鍵將停用 Home / End 鍵)"
                Label8.Text = "開啟滑鼠游標鎖定:"
                Label14.Text = "(勾選後滑鼠游標無法直接移離遊戲介面)"
                Label9.Text = "顯示系統滑鼠游標 :"
                Label13.Text = "(勾選後遊戲將同時顯示作業系統的滑鼠游標)"
                Label5.Text = "開啟背景音效 : "
                Label6.Text = "開啟效果音效 : "
                Label18.Text = "關閉天氣變化 (/noweather) : "
                Label19.Text = "關閉魔法特效 (/effectoff) : "
                Label22.Text = "在角色死亡時自動截圖保存 (F12) : "
                btnEnableWin8.Text = "啟用"
                btnDisableWin8.Text = "停用"
                btnEnableAccelerator.Text = "啟用"
                btnDisableAccelerator.Text = "停用"

                ' Index 1 is stored as AreaID 2, the reverse of the "2" to index 1 mapping in
                ' Form1_Load; both places must change together if the list order changes.
                FControl.WriteINI("network", "AreaID", 2, ConfigPath)
                Exit Select
            Case 2
                '中國
                Me.Text = "系统设定"
                Label10.Text = "基本设置"
                Label7.Text = "游戏语言选择 :"
                Label1.Text = "解析度 : "
                Label16.Text = "如需要双开请停用 UAC 功能"
                Label20.Text = "修复 Createsurface(primary)Failed! 专用 (二选一)"
                Label21.Text = "使用新式的等级色彩 (100级为 黄字) : "
                Label11.Text = "Windows 7 全屏修复"
                Label3.Text = "1. 使用 Windows 8 的全屏相容模式 : "
                Label2.Text = "2. 显示卡的硬体加速控制:"
                Label17.Text = "(在游戏以外时建议复原硬件加速功能)"
                Label12.Text = "游戏相关设定"
                Label4.Text = "滑鼠连点快捷键 (启用 F9 / F10 方式) : "
                Label15.Text = "(勾选后滑鼠连点快捷键将停用 Home / End 键)"
                Label8.Text = "开启滑鼠游标锁定:"
                Label14.Text = "(勾选后滑鼠游标无法直接移离游戏介面)"
                Label9.Text = "显示系统滑鼠游标 :"
                Label13.Text = "(勾选后游戏将同时显示作业系统的滑鼠游标)"
                Label5.Text = "开启背景音效 : "
                Label6.Text = "开启效果音效 : "
                Label18.Text = "关闭天气变化 (/noweather) : "
                Label19.Text = "关闭魔法特效 (/effectoff) : "
                Label22.Text = "在角色死亡时自动截图保存 (F12) : "
                btnEnableWin8.Text = "启用"
                btnDisableWin8.Text = "停用"
                btnEnableAccelerator.Text = "启用"
                btnDisableAccelerator.Text = "停用"
                ' Index 2 is stored as AreaID 1, pairing with the "1" to index 2 mapping in
                ' Form1_Load.
                FControl.WriteINI("network", "AreaID", 1, ConfigPath)
                Exit Select
            Case 3
                '泰
                Me.Text = "System Setting"
                Label10.Text = "Basic Setting"
                Label7.Text = "Game Language :"
                Label1.Text = "Resolution : "
                Label16.Text = "Disable UAC for Double Running"
                Label20.Text = "For Fixed 'Createsurface(primary)Failed!' (Alternative)"
                Label21.Text = "Used newtype of Level Color (Lv100+ is Yellow) : "
                Label11.Text = "Windows 7 fullscreen patch"
                Label3.Text = "1. Used Fullscreen Mode by Win 8 codes : "
                Label2.Text = "2. Hardware Acceleration Control:"
                Label17.Text = "(Suggest Restore setting for after gamming.)"
                Label12.Text = "Game Setting"
                Label4.Text = "Switch AutoClick Func. Key(Enable [F9]/Disable [F10]) : "
                Label15.Text = "(Default Function Key [Home] and [End] )"
                Label8.Text = "Lock Cursor in Game:"
                Label14.Text = "(in Windows Mode Cursor cannot out of screen)"
                Label9.Text = "Used System Cursor :"
                Label13.Text = "(Enable System cursor icon.)"
                Label5.Text = "Enable Background Music : "
                Label6.Text = "Enable Effect Sound : "
                Label18.Text = "Disable Weather System (/noweather) : "
                Label19.Text = "Disable Magic Effect (/effectoff) : "
                Label22.Text = "When dead in the game will auto capture images (F12) : "
                btnEnableWin8.Text = "Enable"
                btnDisableWin8.Text = "Disable"
                btnEnableAccelerator.Text = "Enable"
                btnDisableAccelerator.Text = "Disable"
                FControl.WriteINI("network", "AreaID", 3, ConfigPath)
                Exit Select
            Case 4
                '日文
                Me.Text = "システム設定"
                Label10.Text = "基本設定"
                Label7.Text = "ゲームの言語 :"
                Label1.Text = "解像度 : "
                Label16.Text = "UACを無効にします"
                Label20.Text = "を修正し用 'Createsurface(primary)Failed!' (の代替)"
                Label21.Text = "レベルの色の使用される新しいタイプの (Lv100+ is Yellow) : "
                Label11.Text = "Windows 7のフルスクリーンパッチ"
                Label3.Text = "1. Used Fullscreen Mode by Win 8 codes : "
                Label2.Text = "2. ハードウェアアクセラレーションコントロール:"
                Label17.Text = "(Suggest Restore setting for after gamming.)"
                Label12.Text = "ゲームの設定"
                Label4.Text = "自動クリック機能キースイッチ(有効 [F9]/無効 [F10]) : "
                Label15.Text = "(デフォルト [Home] と [End] )"
                Label8.Text = "ゲーム内のロックマウス:"
                Label14.Text = "(in Windows Mode Cursor cannot out of screen)"
                Label9.Text = "使用されるシステムのマウスアイコン :"
                Label13.Text = "(Enable System cursor icon.)"
                Label5.Text = "バックグラウンドミュージックを有効にします : "
                Label6.Text = "効果音を有効にします : "
                Label18.Text = "天気システムを無効にします (/noweather) : "
                Label19.Text = "魔法の効果を無効にします (/effectoff) : "
                Label22.Text = "ときに死んだゲームでが自動キャプチャ画像 (F12) : "
                btnEnableWin8.Text = "有効"
                btnDisableWin8.Text = "無効"
                btnEnableAccelerator.Text = "有効"
                btnDisableAccelerator.Text = "無効"
                FControl.WriteINI("network", "AreaID", 4, ConfigPath)
                Exit Select
            Case 5
                '韓
                Me.Text = "시스템 설정"
                Label10.Text = "기본 설정"
                Label7.Text = "게임 언어 선택 :"
                Label1.Text = "해결 : "
                Label16.Text = "UAC 기능을 해제"
                Label20.Text = "수리 Createsurface(primary)Failed! 특별한"
                Label21.Text = "색상의 새로운 수준을 사용하여 : "
                Label11.Text = "Windows 7 전체 화면 수리"
                Label3.Text = "1. 용도 Windows 8 전체 화면 호환성 모드 : "
                Label2.Text = "2. 하드웨어 가속 제어 카드"
                Label17.Text = "(Suggest Restore setting for after gamming.)"
                Label12.Text = "게임 관련 설정"
                Label4.Text = "심지어 자동 시작 버튼 마우스  (F9 / F10) : "
                Label15.Text = "(Default Function Key [Home] and [End] )"
                Label8.Text = "Lock Cursor in Game:"
                Label14.Text = "(in Windows Mode Cursor cannot out of screen)"
                Label9.Text = "Used System Cursor :"
                Label13.Text = "(Enable System cursor icon.)"
                Label5.Text = "Enable Background Music : "
                Label6.Text = "Enable Effect Sound : "
                Label18.Text = "Disable Weather System (/noweather) : "
                Label19.Text = "Disable Magic Effect (/effectoff) : "
                Label22.Text = "When dead in the game will auto capture images (F12) : "
                btnEnableWin8.Text = "사용"
                btnDisableWin8.Text = "해제"
                btnEnableAccelerator.Text = "사용"
                btnDisableAccelerator.Text = "해제"
                FControl.WriteINI("network", "AreaID", 5, ConfigPath)
                Exit Select
            Case Else
                ' Reached only for an index above 5, since -1 exits earlier and 0 to 5 have their
                ' own cases; it stores AreaID 0 without changing any caption.
                FControl.WriteINI("network", "AreaID", 0, ConfigPath)
        End Select
    End Sub

    Private Sub cobScreenSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobScreenSize.SelectedIndexChanged
        If cobScreenSize.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' The list position itself is the stored value, so the items must stay in the order
        ' Form1_Load expects for "0" to "5".
        FControl.WriteINI("network", "ScreenSize", cobScreenSize.SelectedIndex.ToString(), ConfigPath)
    End Sub

    ''' <summary>
    ''' Writes "1" or "0" immediately on each change, including changes made while Form1_Load fills
    ''' the form. The other check box handlers below follow the same pattern with their own keys.
    ''' </summary>
    Private Sub chkHome2F9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHome2F9.CheckedChanged
        If chkHome2F9.Checked = True Then
            FControl.WriteINI("network", "AC_Home2F9", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "AC_Home2F9", "0", ConfigPath)
        End If
    End Sub

    Private Sub chkLockCursor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLockCursor.CheckedChanged
        If chkLockCursor.Checked = True Then
            FControl.WriteINI("network", "UseMouseLock", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "UseMouseLock", "0", ConfigPath)
        End If
    End Sub

    Private Sub chkUsedSysCursor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUsedSysCursor.CheckedChanged
        If chkUsedSysCursor.Checked = True Then
            FControl.WriteINI("network", "showCursor", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "showCursor", "0", ConfigPath)
        End If
    End Sub

    Private Sub chkEnableMusic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableMusic.CheckedChanged
        If chkEnableMusic.Checked = True Then
            FControl.WriteINI("network", "music", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "music", "0", ConfigPath)
        End If
    End Sub

    Private Sub chkEnableEffect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableEffect.CheckedChanged
        If chkEnableEffect.Checked = True Then
            FControl.WriteINI("network", "effect", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "effect", "0", ConfigPath)
        End If
    End Sub

    Private Sub chkDisableWeather_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisableWeather.CheckedChanged
        If chkDisableWeather.Checked = True Then
            FControl.WriteINI("network", "noWeather", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "noWeather", "0", ConfigPath)
        End If
    End Sub

    Private Sub chkDisableMagicEffect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisableMagicEffect.CheckedChanged
        If chkDisableMagicEffect.Checked = True Then
            FControl.WriteINI("network", "noMagicEffect", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "noMagicEffect", "0", ConfigPath)
        End If
    End Sub

    Private Sub chkEnableNewLevelColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableNewLevelColor.CheckedChanged
        If chkEnableNewLevelColor.Checked = True Then
            FControl.WriteINI("network", "LvColor", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "LvColor", "0", ConfigPath)
        End If
    End Sub

    ''' <summary>
    ''' The two Win8 buttons work as a pair: each one greys itself out, enables the other and writes
    ''' isWin8, which Form1_Load reads to restore the same button states.
    ''' </summary>
    Private Sub btnEnableWin8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnableWin8.Click
        btnEnableWin8.Enabled = False
        btnDisableWin8.Enabled = True
        FControl.WriteINI("network", "isWin8", "1", ConfigPath)
        MessageBox.Show("OK! 啟用成功", "遊戲設定", MessageBoxButtons.OK)
    End Sub

    Private Sub btnDisableWin8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisableWin8.Click
        btnEnableWin8.Enabled = True
        btnDisableWin8.Enabled = False
        FControl.WriteINI("network", "isWin8", "0", ConfigPath)
        MessageBox.Show("OK! 停用成功", "遊戲設定", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Sets SoftwareOnly and EmulationOnly to 0, then reports success only if chkAccelerator reads
    ''' back 0. If either write fails, Write_Registry shows its own error box and the readback does
    ''' not give 0, so no success message appears.
    ''' </summary>
    Private Sub btnEnableAccelerator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnableAccelerator.Click
        btnEnableAccelerator.Enabled = False
        btnDisableAccelerator.Enabled = True

        Dim inPath As String = ""
        If System.Environment.Is64BitOperatingSystem And System.Environment.OSVersion.Version.Major <> 10 Then
            '64bit D3D Accelerator, except Windows 10.....
            inPath = "SOFTWARE\Wow6432Node\Microsoft"
        Else
            inPath = "SOFTWARE\Microsoft"
        End If

        ' The string "0" is converted to the Integer parameter. Both values must be written,
        ' because chkAccelerator returns 0 only when both read 0.
        Write_Registry(inPath, "Direct3D\Drivers", "SoftwareOnly", "0")
        Write_Registry(inPath, "DirectDraw", "EmulationOnly", "0")

        If chkAccelerator(inPath) = 0 Then
            MessageBox.Show("OK! 啟用成功", "遊戲設定", MessageBoxButtons.OK)
        End If

    End Sub

    ''' <summary>
    ''' Works like btnEnableAccelerator_Click, but writes 1 to both values and confirms by reading
    ''' back 1. chkAccelerator also returns 1 for mixed values, for example 1 and 0, so this
    ''' readback accepts that case too.
    ''' </summary>
    Private Sub btnDisableAccelerator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisableAccelerator.Click
        btnEnableAccelerator.Enabled = True
        btnDisableAccelerator.Enabled = False

        Dim inPath As String = ""
        If System.Environment.Is64BitOperatingSystem And System.Environment.OSVersion.Version.Major <> 10 Then
            '64bit D3D Accelerator, except Windows 10.....
            inPath = "SOFTWARE\Wow6432Node\Microsoft"
        Else
            inPath = "SOFTWARE\Microsoft"
        End If

        Write_Registry(inPath, "Direct3D\Drivers", "SoftwareOnly", "1")
        Write_Registry(inPath, "DirectDraw", "EmulationOnly", "1")

        ' When chkAccelerator gives -1 or 0 here, no message of any kind is shown, beyond any
        ' error box from Write_Registry.
        If chkAccelerator(inPath) = 1 Then
            MessageBox.Show("OK! 停用成功", "遊戲設定", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' On Windows major version 6 or later, opens the system's User Account Control settings
    ''' program from the System folder. Shell starts it minimized with focus and returns without
    ''' waiting for it to close. Earlier versions only get a message.
    ''' </summary>
    Private Sub btnUAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUAC.Click
        If System.Environment.OSVersion.Version.Major >= 6 Then
            Try
                Shell(Environment.GetFolderPath(Environment.SpecialFolder.System) + "\UserAccountControlSettings.exe", AppWinStyle.MinimizedFocus, False, -1)
            Catch ex As Exception
                MessageBox.Show("ERROR", "SETUP", MessageBoxButtons.OK)
            End Try
        Else
            MessageBox.Show("Donot support to setup in Windows XP or below", "SETUP", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Turns the platform and version numbers into a display name. A major version of 5 or 6 with a
    ''' minor number that is not listed, for example 6.4, matches no inner case and falls out of the
    ''' function, returning Nothing. Platforms that are not listed return Nothing in the same way.
    ''' </summary>
    Function GetOSVersion() As String

        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S
                Return "Win 3.1"
            Case PlatformID.Win32Windows
                Select Case Environment.OSVersion.Version.Minor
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
                Select Case Environment.OSVersion.Version.Major
                    Case 3
                        Return "NT 3.51"
                    Case 4
                        Return "NT 4.0"
                    Case 5
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                Return "Win2000"
                            Case 1
                                Return "WinXP"
                            Case 2
                                Return "Win2003"
                        End Select
                    Case 6
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                Return "Vista/Win2008Server"
                            Case 1
                                Return "Win7/Win2008Server R2"
                            Case 2
                                Return "Win8/Win2012Server"
                            Case 3
                                Return "Win8.1/Win2012Server R2"
                        End Select
                    Case 10
                        Return "Windows 10"
                    Case Else
                        Return "Unknown"
                End Select
            Case PlatformID.WinCE
                Return "Win CE"
        End Select

    End Function

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Same pattern as the other check boxes, for the AutoCap key that Form1_Load reads.
    ''' </summary>
    Private Sub chkEnableDeadCapture_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableDeadCapture.CheckedChanged
        If chkEnableDeadCapture.Checked = True Then
            FControl.WriteINI("network", "AutoCap", "1", ConfigPath)
        Else
            FControl.WriteINI("network", "AutoCap", "0", ConfigPath)
        End If
    End Sub
End Class
