Imports System.IO
Imports System.Xml.Linq
Imports Cyvelio.NPear

Public Class EngineTests
    Private Const CtrlAlt As Keys = Keys.Control Or Keys.Alt

    ' The tray menu's zoom items send their command's param1 and param2 to the engine.
    <Fact>
    Public Sub MenuZoomItemsReachTheRunningEngine()
        Run(Setting(0, False), Sub(form)
            For Each item As String In {"ZoomIn", "ZoomOut", "X10", "X8", "X6", "X5", "X4", "X3", "X2", "X15", "X1"}
                Click(form, "mnuItem" & item)
            Next
            Assert.Equal({"1 100", "2 100", "3 1000", "3 800", "3 600", "3 500", "3 400", "3 300", "3 200", "3 150", "3 100"}, Received())
        End Sub, withEngine:=True)
    End Sub

    ' Presentation is enabled by a SwitchZoom hotkey; the selected mode carries the icon and
    ' a running engine is told it.
    <Fact>
    Public Sub ModeItemsSelectTheModeAndTellTheEngine()
        Run(Setting(0, False, 403, Keys.F8), Sub(form)
            Dim presentation As ToolStripMenuItem = Member(Of ToolStripMenuItem)(form, "mnuItemPresentationMode")
            Assert.True(presentation.Enabled)
            Click(form, "mnuItemPresentationMode")
            Assert.NotNull(presentation.Image)
            Assert.Null(Member(Of ToolStripMenuItem)(form, "mnuItemNormalMode").Image)
            Click(form, "mnuItemNormalMode")
            Assert.Null(presentation.Image)
            Assert.Equal({"5 1", "5 0"}, Received())
        End Sub, withEngine:=True)
    End Sub

    ' Without a SwitchZoom hotkey Presentation is disabled; with no engine running the mode starts none.
    <Fact>
    Public Sub NoSwitchZoomHotkeyNoPresentationAndNoEngineStarted()
        Run(Setting(1, False), Sub(form)
            Assert.False(Member(Of ToolStripMenuItem)(form, "mnuItemPresentationMode").Enabled)
            Click(form, "mnuItemNormalMode")
            Assert.NotNull(Member(Of ToolStripMenuItem)(form, "mnuItemNormalMode").Image)
            Assert.False(File.Exists(EngineLog))
        End Sub)
    End Sub

    ' Exit saves the settings, removes the tray icon and ends the running engine.
    <Fact>
    Public Sub ExitSavesRemovesTheIconAndEndsTheEngine()
        Run(Setting(0, False, 203, Keys.F12), Sub(form)
            File.Delete(SettingFile)
            Dim tray As NotifyIcon = Member(Of NotifyIcon)(form, "niSmoozoom")
            Click(form, "mnuItemExit")
            Assert.False(tray.Visible)
            Assert.Equal(CInt(Keys.F12).ToString, SavedHotkey(203))
            Assert.Equal({"9 0"}, Received())
        End Sub, withEngine:=True)
    End Sub

    ' Pressed hotkeys run their commands: a zoom command reaches the engine, Switch mode
    ' toggles the mode, Show settings opens the dialog.
    <Fact>
    Public Sub PressedHotkeysRunTheirCommands()
        Run(Setting(0, False, 203, Keys.D2 Or CtrlAlt, 902, Keys.D3 Or CtrlAlt, 901, Keys.S Or CtrlAlt), Sub(form)
            Press("key", "ctrl+alt+2")
            Press("key", "ctrl+alt+3")
            Assert.Equal({"3 200", "5 1"}, Received())
            Assert.False(form.Visible)
            Press("key", "ctrl+alt+s")
            Assert.True(form.Visible)
        End Sub, withEngine:=True)
    End Sub

    ' In the started program, with no engine running, a hotkey starts it from
    ' the program's folder with xpmode, sends the mode, then the command; a combination the program
    ' holds fails to register elsewhere; the Exit hotkey ends the engine and the program.
    <Fact>
    Public Sub StartedProgramStartsTheEngineAndExitsByHotkey()
        Dim hotkeys() As Object = {203, Keys.D2 Or CtrlAlt, 999, Keys.Q Or CtrlAlt}
        Dim settingFile As String = Path.Combine(Folder, "CyvelioNPear", "CyvelioNPear", "1.0.0", "UserSetting.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(settingFile))
        File.WriteAllText(settingFile, Setting(0, True, hotkeys))
        Using program As Process = Process.Start("mono", """" & Path.Combine(Output, "CyvelioNPear.exe") & """")
            Threading.Thread.Sleep(3000)
            Run(Setting(0, False, hotkeys), Sub(form) Assert.Equal({"The hotkey could not be registered; another program may hold it." & vbCrLf & "Command: Zoom x2"}, Messages))
            Press("key", "ctrl+alt+2")
            Threading.Thread.Sleep(1000)
            Press("key", "ctrl+alt+q")
            Dim ended As Boolean = program.WaitForExit(10000)
            If Not ended Then program.Kill()
            Assert.True(ended)
        End Using
        Assert.Equal("started xpmode", File.ReadAllLines(EngineLog)(0))
        Assert.Equal({"5 0", "3 200", "9 0"}, Received())
    End Sub

    ' Open on the Save path tab opens the user data folder in the file manager.
    <Fact>
    Public Sub OpenShowsTheUserDataFolder()
        Dim opened As String = Path.Combine(Folder, "opened")
        File.WriteAllText(Path.Combine(Folder, "explorer.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & opened & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Folder, "explorer.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
        Run(Setting(0, False), Sub(form)
            Click(form, "mnuItemSetting")
            Member(Of TabControl)(form, "tabSetting").SelectedIndex = 2
            Assert.Equal(Application.UserAppDataPath, Member(Of TextBox)(form, "txtSavePath").Text)
            Click(form, "btnSavePathOpen")
            Threading.Thread.Sleep(500)
            Assert.Equal("/n," & Application.UserAppDataPath, File.ReadAllText(opened).Trim())
        End Sub)
    End Sub
End Class
