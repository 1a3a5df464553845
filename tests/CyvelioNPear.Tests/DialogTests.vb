Imports System.IO
Imports System.Xml.Linq
Imports Cyvelio.NPear
Imports Cyvelio.Windows.Forms

Public Class DialogTests
    Private Const MOD_ALT As Integer = 1
    Private Const Duplicate As String = "This hotkey is already set on another command."

    ' A combination pressed in the Hotkey box and Set puts it on the selected command.
    <Fact>
    Public Sub PressedCombinationIsSetOnTheSelectedCommand()
        Run(Nothing, Sub(form)
            Dim item As ListViewItem = SelectCommand(form, "Zoom x2")
            Dim box As Hotkey = Member(Of Hotkey)(form, "hotKeyInput")
            PressIn(box, "ctrl+shift+z")
            Assert.Equal(Keys.Z Or Keys.Shift Or Keys.Control, box.Hotkey)
            Click(form, "btnSetHotKey")
            Assert.Equal("Z + Shift + Control", item.SubItems(1).Text)
            Press("key", "BackSpace")
            Assert.Equal(Keys.None, box.Hotkey)
        End Sub)
    End Sub

    ' A combination on a second command warns and changes nothing; None may stand on many.
    <Fact>
    Public Sub DuplicateIsRefusedButNoneIsNot()
        Run(Nothing, Sub(form)
            Dim first As ListViewItem = SetHotkey(form, "Zoom x2", Keys.F5 Or Keys.Control)
            Dim second As ListViewItem = SetHotkey(form, "Zoom x3", Keys.F5 Or Keys.Control)
            Assert.Equal({Duplicate}, Messages)
            Assert.Equal("None", second.SubItems(1).Text)
            SetHotkey(form, "Zoom x2", Keys.None)
            SetHotkey(form, "Zoom x3", Keys.None)
            Assert.Single(Messages)
            Assert.Equal("None", first.SubItems(1).Text)
        End Sub)
    End Sub

    ' A command listed after the hidden ones shows its own hotkey and may set it again.
    <Fact>
    Public Sub CommandAfterHiddenOnesKeepsItsOwnHotkey()
        Run(Nothing, Sub(form)
            SetHotkey(form, "Switch between x1 and x2", Keys.F6)
            SelectCommand(form, "Exit")
            SelectCommand(form, "Switch between x1 and x2")
            Assert.Equal(Keys.F6, Member(Of Hotkey)(form, "hotKeyInput").Hotkey)
            Click(form, "btnSetHotKey")
            Assert.Empty(Messages)
        End Sub)
    End Sub

    ' OK registers the hotkeys, writes every command and the stretch option, hides.
    <Fact>
    Public Sub OkRegistersWritesAndHides()
        Run(Nothing, Sub(form)
            Assert.True(Member(Of GroupBox)(form, "ForVistaGroup").Enabled)
            SetHotkey(form, "Zoom x2", Keys.F7 Or Keys.Alt)
            Member(Of CheckBox)(form, "chkUseStretch").Checked = True
            Assert.False(Held(MOD_ALT, Keys.F7))
            Click(form, "btnOK")
            Assert.False(form.Visible)
            Assert.True(Held(MOD_ALT, Keys.F7))
            Assert.Equal(CInt(Keys.F7 Or Keys.Alt).ToString, SavedHotkey(203))
            Assert.Equal(31, XDocument.Load(SettingFile).Descendants("command").Count)
            Assert.Equal("True", XDocument.Load(SettingFile).Descendants("earlierVersion").Single.Value)
        End Sub)
    End Sub

    ' Presentation falls back to Normal on OK once no SwitchZoom command has a hotkey, and a
    ' running engine is told so.
    <Fact>
    Public Sub OkFallsBackToNormalWithoutASwitchZoomHotkey()
        Run(Setting(1, False, 403, Keys.F8), Sub(form)
            Click(form, "mnuItemSetting")
            SetHotkey(form, "Switch between x1 and x2", Keys.None)
            Click(form, "btnOK")
            Assert.Equal("0", XDocument.Load(SettingFile).Descendants("mode").Single.Value)
            Assert.False(Member(Of ToolStripMenuItem)(form, "mnuItemPresentationMode").Enabled)
            Assert.Equal({"5 0"}, Received())
        End Sub, withEngine:=True)
    End Sub

    ' Cancel (which Esc clicks) and closing the window drop the edits and register the active hotkeys;
    ' while the dialog is open, from the menu or the tray, no hotkey is registered.
    <Fact>
    Public Sub CancelAndCloseDropTheEdits()
        Run(Setting(0, False, 203, Keys.F9), Sub(form)
            Dim tray As NotifyIcon = Member(Of NotifyIcon)(form, "niSmoozoom")
            Dim doubleClick As Reflection.MethodInfo = GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim cancels() As Action = {Sub() Click(form, "btnCancel"), Sub() form.Close()}
            For Each cancel As Action In cancels
                doubleClick.Invoke(tray, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
                Assert.True(form.Visible)
                Assert.False(Held(0, Keys.F9))
                SetHotkey(form, "Zoom x2", Keys.None)
                cancel()
                Pump(100)
                Assert.False(form.Visible)
                Assert.True(Held(0, Keys.F9))
                Click(form, "mnuItemSetting")
                Assert.False(Held(0, Keys.F9))
                Assert.Equal("F9", SelectCommand(form, "Zoom x2").SubItems(1).Text)
                Click(form, "btnCancel")
            Next
        End Sub)
    End Sub

    ' What OK and the mode wrote is restored by the next start, with the dialog closed.
    <Fact>
    Public Sub NextStartRestoresHotkeysModeAndStretch()
        Run(Nothing, Sub(form)
            SetHotkey(form, "Switch between x1 and x2", Keys.F10)
            Member(Of CheckBox)(form, "chkUseStretch").Checked = True
            Click(form, "btnOK")
            Click(form, "mnuItemPresentationMode")
            Click(form, "mnuItemSetting")
            Click(form, "btnOK")
        End Sub)
        Run(File.ReadAllText(SettingFile), Sub(form)
            Assert.False(form.Visible)
            Assert.True(Held(0, Keys.F10))
            Assert.True(Member(Of CheckBox)(form, "chkUseStretch").Checked)
            Assert.NotNull(Member(Of ToolStripMenuItem)(form, "mnuItemPresentationMode").Image)
            Assert.Null(Member(Of ToolStripMenuItem)(form, "mnuItemNormalMode").Image)
        End Sub)
    End Sub

    ' An unreadable settings file gives the warning and the embedded commands stay.
    <Fact>
    Public Sub UnreadableSettingsWarnAndTheCommandsStay()
        Run("not a settings file", Sub(form)
            Assert.Single(Messages)
            Assert.StartsWith("The settings file could not be read.", Messages(0))
            Click(form, "mnuItemSetting")
            Assert.Equal(28, Member(Of ListView)(form, "commandListView").Items.Count)
        End Sub)
    End Sub
End Class
