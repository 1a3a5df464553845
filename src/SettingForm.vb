' Runs a tray-resident controller that maps global hotkeys and menu items to numbered commands and
' forwards each one to a separate zoom process through a registered window message. Initialize
' loads the command table from two embedded XML resources, overlays the user's hotkeys, mode and
' stretch option from an XML file in the user's app-data folder, and then registers the hotkeys
' against this form's handle. A hotkey press arrives in WndProc as WM_HOTKEY and passes through
' TranslateCommand to SendCommand, which finds the zoom window by class name and, if it is not
' running, starts it and sends again. Command holds the active assignments and TemporaryCommand is
' the copy edited in the form. OK copies the edits back and saves them, Cancel discards them, and
' both re-register the hotkeys that ShowSettingForm unregistered.
Imports System.Xml
Imports System.IO
Imports Cyvelio.Windows.Forms
Imports System.Resources


Partial Public Class SettingForm

#Region "Window API"
    Private Declare Auto Function RegisterHotKey _
        Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
    Private Declare Auto Function UnregisterHotKey _
        Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer) As Integer
    Private Declare Auto Function RegisterWindowMessage _
        Lib "user32" (ByVal lpString As String) As Integer
    Private Declare Auto Function SendMessage _
        Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr

    ' The window name is passed as Nothing, which Mono cannot marshal as Declare's by-reference
    ' string, so it goes by value.
    Private Declare Auto Function FindWindow _
        Lib "user32" (ByVal lpClassName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> ByVal lpWindowName As String) As IntPtr

    ''' <summary>
    ''' Win32 modifier flags; RegisterHotKeys builds them from the Alt, Control and Shift bits of a
    ''' Keys value.
    ''' </summary>
    Private Const WM_HOTKEY = &H312
    Private Const MOD_ALT = &H1
    Private Const MOD_CONTROL = &H2
    Private Const MOD_SHIFT = &H4
#End Region

#Region "Enum and Members"
    ''' <summary>
    ''' The numeric ids match the ids in the embedded command XML and are also the ids given to
    ''' RegisterHotKey. The ranges are ZoomIn100 101 to ZoomOut050 104, ZoomX1 201 to ZoomX10 211,
    ''' ModeNormal 301 and ModePresentation 302, SwitchZoomX15 402 to SwitchZoomX10 411, and 901,
    ''' 902 and 999. TranslateCommand forwards everything below 900.
    ''' </summary>
    Private Enum CommandId
        ExitRoutine = 899
        ZoomIn100 = 101
        ZoomIn050
        ZoomOut100
        ZoomOut050
        ZoomX1 = 201
        ZoomX15
        ZoomX2
        ZoomX3
        ZoomX4
        ZoomX5
        ZoomX6
        ZoomX7
        ZoomX8
        ZoomX9
        ZoomX10
        ModeNormal = 301
        ModePresentation
        SwitchZoomX15 = 402
        SwitchZoomX2
        SwitchZoomX3
        SwitchZoomX4
        SwitchZoomX5
        SwitchZoomX6
        SwitchZoomX7
        SwitchZoomX8
        SwitchZoomX9
        SwitchZoomX10
        ShowSettingForm = 901
        SwitchMode
        ExitApplication = 999
    End Enum

    ''' <summary>
    ''' One command entry: Id is the key in both lists, Param1 and Param2 are the values passed in
    ''' the window message, and HotKey is a Keys value that combines a key code with modifier flags.
    ''' Because this is a structure, reading it from a list gives a copy, so a change must be
    ''' written back to the list.
    ''' </summary>
    Private Structure CommandInfo
        Dim Id As Integer
        Dim Param1 As Integer
        Dim Param2 As Integer
        Dim Description As String
        Dim HotKey As Keys
        Dim Visible As Boolean
    End Structure

    Private Enum Mode
        Normal
        Presentation
    End Enum

    ''' <summary>
    ''' Message number returned by RegisterWindowMessage for the application id string; the same
    ''' string gives the same number in every process, so the zoom process can recognise it.
    ''' </summary>
    Private MessageId As Integer
    Private SelectedMode As Mode = Mode.Normal

    ''' <summary>
    ''' Active command table: the source for hotkey registration, the list view, parameter lookup
    ''' and the saved file.
    ''' </summary>
    Private Command As New Generic.SortedList(Of Integer, CommandInfo)
    ''' <summary>
    ''' Editing copy of Command used by the settings form; CopyList keeps it in step after loading,
    ''' OK and Cancel.
    ''' </summary>
    Private TemporaryCommand As New Generic.SortedList(Of Integer, CommandInfo)

    ''' <summary>
    ''' When the showallcommand argument is present, ResetCommandListView also lists commands whose
    ''' Visible flag is False.
    ''' </summary>
    Private EnabledAllCommand As Boolean
    ''' <summary>
    ''' Bound to chkUseStretch, saved as earlierVersion, and turned into the xpmode argument when
    ''' the zoom process is started.
    ''' </summary>
    Private UseStretchBlt As Boolean

    ''' <summary>
    ''' True when the OS major version is 5 or lower; it suppresses the xpmode argument.
    ''' </summary>
    Private IsEarlierWindows As Boolean

#End Region

#Region "Public methods"
    ''' <summary>
    ''' Loading order matters: commands must exist before ReadUserSetting can overlay hotkeys on
    ''' them, and both must finish before RegisterHotKeys and SetModeMenu read Command.
    ''' </summary>
    Public Sub Initialize()
        Me.Text = My.Resources.ApplicationTitle
        Me.Icon = My.Resources.ApplicationIcon
        Me.niSmoozoom.Icon = My.Resources.ApplicationIcon
        Me.txtSavePath.Text = Application.UserAppDataPath
        MessageId = RegisterWindowMessage(My.Resources.ApplicationId)
        ReadCommands()
        ReadUserSetting()
        RegisterHotKeys()
        SetModeMenu()
        Me.chkUseStretch.Checked = UseStretchBlt

        ' Major version 6 and above is Vista or later; older systems get the system menu renderer
        ' and a disabled ForVistaGroup.
        If Environment.OSVersion.Version.Major > 5 Then
            Me.ForVistaGroup.Enabled = True
            IsEarlierWindows = False
        Else
            Me.menuSmoozoom.RenderMode = ToolStripRenderMode.System
            Me.ForVistaGroup.Enabled = False
            IsEarlierWindows = True
        End If
        ' Must be set before ShowSettingForm below, because ResetCommandListView uses it to hide
        ' commands marked invisible.
        EnabledAllCommand = My.Application.CommandLineArgs.Contains("showallcommand")
        ' On a first run, with no saved settings file, the settings form opens straight away.
        If Not File.Exists(Path.Combine(Application.UserAppDataPath, My.Resources.UserSettingFile)) Then ShowSettingForm()
    End Sub

#End Region

#Region "Window Procedures"
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        ' For WM_HOTKEY, wParam carries the id that was passed to RegisterHotKey, which is the
        ' command's Id.
        If m.Msg = WM_HOTKEY Then TranslateCommand(m.WParam.ToInt32())
    End Sub
#End Region

#Region "Form and commandListView Event Handlers"
    ''' <summary>
    ''' The close box only hides the window through the Cancel path, so the process keeps running in
    ''' the tray; other close reasons, such as shutdown, hide the tray icon instead.
    ''' </summary>
    Private Sub SettingForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.btnCancel_Click(Nothing, Nothing)
        Else
            niSmoozoom.Visible = False
        End If
    End Sub

    Private Sub commandListView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles commandListView.KeyDown
        ' Sends keystrokes typed in the list to the hotkey editor, so a key combination can be
        ' captured without clicking it first.
        Me.hotKeyInput.Select()
    End Sub

    ''' <summary>
    ''' Shows the selected command's description and its pending hotkey from TemporaryCommand, using
    ''' the command id stored in the item's Tag.
    ''' </summary>
    Private Sub commandListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles commandListView.SelectedIndexChanged
        Dim indices As ListView.SelectedIndexCollection = commandListView.SelectedIndices

        If indices.Count = 0 Then Return

        groupHotKey.Enabled = True
        lblCommandDescription.Text = commandListView.Items(indices.Item(0)).Text
        Try
            hotKeyInput.Hotkey = TemporaryCommand.Item(commandListView.Items(indices.Item(0)).Tag).HotKey
        Catch ex As Exception
            ' Any failed lookup shows no hotkey instead of raising an error.
            hotKeyInput.Hotkey = Keys.None
        End Try
    End Sub
#End Region

#Region "Control Events"
    ''' <summary>
    ''' Assigns the edited key to the selected command in TemporaryCommand only; nothing is
    ''' registered until OK.
    ''' </summary>
    Private Sub btnSetHotKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetHotKey.Click
        Dim indices As ListView.SelectedIndexCollection = commandListView.SelectedIndices
        If indices.Count = 0 Then Return

        ' Keys.None skips the duplicate check, so any number of commands can be cleared. Any other
        ' key that already belongs to a different command is rejected, while giving a command its
        ' own key again is allowed.
        If hotKeyInput.Hotkey <> Keys.None Then
            For index As Integer = 0 To TemporaryCommand.Count - 1
                If (TemporaryCommand.Values.Item(index).HotKey = hotKeyInput.Hotkey) AndAlso TemporaryCommand.Keys.Item(index) <> commandListView.Items(indices.Item(0)).Tag Then
                    MessageBox.Show(My.Resources.MessageDuplicateHotKey, My.Resources.ApplicationTitle, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return
                End If
            Next
        End If

        Dim hotKeyText As String = GetHotKeyText(hotKeyInput.Hotkey)
        commandListView.Items(indices.Item(0)).SubItems(1).Text = hotKeyText

        ' Tag holds the command id set in ResetCommandListView; Remove then Add writes the changed
        ' copy back.
        Dim info As CommandInfo = TemporaryCommand.Item(commandListView.Items(indices.Item(0)).Tag)
        info.HotKey = hotKeyInput.Hotkey
        TemporaryCommand.Remove(info.Id)
        TemporaryCommand.Add(info.Id, info)
    End Sub

    ''' <summary>
    ''' Commits the edits, re-registers the hotkeys that were unregistered when the form opened,
    ''' applies the mode rule and saves to disk.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CopyList(TemporaryCommand, Command)
        RegisterHotKeys()
        ' If no presentation-mode command has a hotkey left, the mode falls back to Normal. The
        ' zoom process is told only if its window already exists, so this never launches it.
        If Not PresentationModeEnabled() Then
            SelectedMode = Mode.Normal
            Dim hWnd As IntPtr = FindWindow(My.Resources.ZoomRoutineClassName, Nothing)
            If hWnd <> IntPtr.Zero Then SendCommand(CommandId.ModeNormal)
        End If
        SetModeMenu()
        UseStretchBlt = Me.chkUseStretch.Checked
        WriteUserSetting(Path.Combine(Application.UserAppDataPath, My.Resources.UserSettingFile))
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Throws away the edits by copying the active table over the editing copy, then restores the
    ''' hotkeys unregistered by ShowSettingForm.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CopyList(Command, TemporaryCommand)
        RegisterHotKeys()
        Me.Hide()
    End Sub
#End Region

#Region "niSmoozoom(NotifyIcon) Event Handlers"
    Private Sub niSmoozoom_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles niSmoozoom.MouseDoubleClick
        ShowSettingForm()
    End Sub
#End Region

#Region "ContextMenuStrip(menuSmoozoom) Event Handlers"
    Private Sub btnSavePathOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePathOpen.Click
        Try
            ' Opens the settings folder in a new Explorer window. Any failure to start Explorer is
            ' ignored.
            Process.Start("explorer.exe", "/n,""" & Application.UserAppDataPath & """")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuItemSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemSetting.Click
        ShowSettingForm()
    End Sub

    Private Sub mnuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemExit.Click
        ExitApplication()
    End Sub

    Private Sub mnuItemZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemZoomIn.Click
        SendCommand(CommandId.ZoomIn100)
    End Sub

    Private Sub mnuItemZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemZoomOut.Click
        SendCommand(CommandId.ZoomOut100)
    End Sub

    Private Sub mnuItemX10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX10.Click
        SendCommand(CommandId.ZoomX10)
    End Sub

    Private Sub mnuItemX8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX8.Click
        SendCommand(CommandId.ZoomX8)
    End Sub

    Private Sub mnuItemX6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX6.Click
        SendCommand(CommandId.ZoomX6)
    End Sub

    Private Sub mnuItemX5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX5.Click
        SendCommand(CommandId.ZoomX5)
    End Sub

    Private Sub mnuItemX4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX4.Click
        SendCommand(CommandId.ZoomX4)
    End Sub

    Private Sub mnuItemX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX3.Click
        SendCommand(CommandId.ZoomX3)
    End Sub

    Private Sub mnuItemX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX2.Click
        SendCommand(CommandId.ZoomX2)
    End Sub

    Private Sub mnuItemX15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX15.Click
        SendCommand(CommandId.ZoomX15)
    End Sub

    Private Sub mnuItemX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemX1.Click
        SendCommand(CommandId.ZoomX1)
    End Sub

    Private Sub mnuItemNormalMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemNormalMode.Click
        SwitchMode(Mode.Normal)
    End Sub

    Private Sub mnuItemPresentationMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemPresentationMode.Click
        SwitchMode(Mode.Presentation)
    End Sub
#End Region

#Region "Private methods"
    ''' <summary>
    ''' Dispatches a hotkey id. Ids not in Command are ignored, which covers any WM_HOTKEY whose id
    ''' has no table entry.
    ''' </summary>
    Private Sub TranslateCommand(ByVal id As Integer)
        If Not Command.ContainsKey(id) Then Return
        ' Ids below 900 are forwarded to the zoom process; ExitRoutine (899) falls on this
        ' side. ShowSettingForm (901), SwitchMode (902) and ExitApplication (999) are handled
        ' here.
        If id < 900 Then
            SendCommand(id)
            Return
        End If

        Select Case id
            Case CommandId.ShowSettingForm
                ShowSettingForm()
            Case CommandId.SwitchMode
                ' The SwitchMode hotkey toggles the mode. SwitchMode may still force Normal if
                ' presentation mode is not enabled.
                If SelectedMode = Mode.Normal Then
                    SelectedMode = Mode.Presentation
                Else
                    SelectedMode = Mode.Normal
                End If
                SwitchMode(SelectedMode)
            Case CommandId.ExitApplication
                ExitApplication()
        End Select
    End Sub

    ''' <summary>
    ''' Saves settings before exiting. ExitRoutine is sent only when the zoom window exists, because
    ''' SendCommand would otherwise start the zoom process just to close it.
    ''' </summary>
    Private Sub ExitApplication()
        WriteUserSetting(Path.Combine(Application.UserAppDataPath, My.Resources.UserSettingFile))
        niSmoozoom.Visible = False
        Dim hWnd As IntPtr = FindWindow(My.Resources.ZoomRoutineClassName, Nothing)
        If hWnd <> IntPtr.Zero Then SendCommand(CommandId.ExitRoutine)
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Returns True when at least one of the listed commands has a nonzero hotkey in the committed
    ''' table Command, not in the editing copy. For example, if only ZoomX1 has a hotkey the result
    ''' is True, and if none of the fifteen has one it is False.
    ''' </summary>
    Private Function PresentationModeEnabled() As Boolean
        Dim commandsAtPresentationMode() As CommandId = New CommandId() _
            {CommandId.SwitchMode, _
             CommandId.ZoomOut050, CommandId.ZoomOut100, CommandId.ZoomX1, _
             CommandId.ExitApplication, _
             CommandId.SwitchZoomX15, CommandId.SwitchZoomX2, CommandId.SwitchZoomX3, _
             CommandId.SwitchZoomX4, CommandId.SwitchZoomX5, CommandId.SwitchZoomX6, _
             CommandId.SwitchZoomX7, CommandId.SwitchZoomX8, CommandId.SwitchZoomX9, _
             CommandId.SwitchZoomX10}

        For Each id As CommandId In commandsAtPresentationMode
            If Command.Item(id).HotKey > 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The Presentation menu item is enabled only when PresentationModeEnabled is True; the
    ''' application icon marks the current mode.
    ''' </summary>
    Private Sub SetModeMenu()
        Me.mnuItemPresentationMode.Enabled = PresentationModeEnabled()
        Select Case SelectedMode
            Case Mode.Normal
                mnuItemNormalMode.Image = My.Resources.ApplicationIcon.ToBitmap
                mnuItemPresentationMode.Image = Nothing
            Case Mode.Presentation
                mnuItemNormalMode.Image = Nothing
                mnuItemPresentationMode.Image = My.Resources.ApplicationIcon.ToBitmap
        End Select
    End Sub

    ''' <summary>
    ''' A request for Presentation becomes Normal when no presentation-mode command has a hotkey.
    ''' The zoom process is notified only if its window is found, so a mode change alone never
    ''' starts it.
    ''' </summary>
    Private Sub SwitchMode(ByVal newMode As Mode)
        If newMode = Mode.Presentation AndAlso PresentationModeEnabled() Then
            SelectedMode = Mode.Presentation
        Else
            SelectedMode = Mode.Normal
        End If

        Dim hWnd As IntPtr = FindWindow(My.Resources.ZoomRoutineClassName, Nothing)
        If hWnd <> IntPtr.Zero Then
            Select Case SelectedMode
                Case Mode.Normal
                    SendCommand(CommandId.ModeNormal)
                Case Mode.Presentation
                    SendCommand(CommandId.ModePresentation)
            End Select
        End If
        SetModeMenu()
    End Sub

    ''' <summary>
    ''' Looks up the zoom window by class name on every call and sends the registered message with
    ''' the two parameters. It returns False only when that window is not found.
    ''' </summary>
    Private Function SendMessage(ByVal param1 As Integer, ByVal param2 As Integer) As Boolean
        Dim hWnd As IntPtr = FindWindow(My.Resources.ZoomRoutineClassName, Nothing)
        If hWnd = IntPtr.Zero Then Return False
        SendMessage(hWnd, Me.MessageId, param1, param2) : Return True
    End Function

    ''' <summary>
    ''' Starts the zoom executable from the application folder when the first send found no window;
    ''' it does nothing if the file is missing. The xpmode argument is added only on Vista or later
    ''' with UseStretchBlt set.
    ''' </summary>
    Private Sub RetrySendMessage(ByVal param1 As Integer, ByVal param2 As Integer)
        Dim routinePath As String = Path.Combine(Application.StartupPath, My.Resources.ZoomRoutineAssembly)
        If Not File.Exists(routinePath) Then Return

        Dim arguments As String = ""
        If Not IsEarlierWindows AndAlso UseStretchBlt Then arguments = "xpmode"

        Dim p As Process = Process.Start(routinePath, arguments)

        If p IsNot Nothing Then
            ' Gives the new process 200 ms to create its window. Then the current mode is pushed
            ' before the command is resent. Both steps look up the window again and do nothing if
            ' it is not found yet.
            System.Threading.Thread.Sleep(200)
            SwitchMode(Me.SelectedMode)
            SendMessage(param1, param2)
        End If
    End Sub

    ''' <summary>
    ''' Maps a command id to its Param1 and Param2 through Command and falls back to starting the
    ''' zoom process when no window is found. The id must be a key in Command, otherwise Item
    ''' throws.
    ''' </summary>
    Private Sub SendCommand(ByVal id As Integer)
        If Not SendMessage(Command.Item(id).Param1, Command.Item(id).Param2) Then _
            RetrySendMessage(Command.Item(id).Param1, Command.Item(id).Param2)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from Command, skipping hidden entries unless EnabledAllCommand is set, and
    ''' tags each row with its command id. It selects the first row and calls the selection handler
    ''' directly, so the description and hotkey fields are filled in before the form appears.
    ''' </summary>
    Private Sub ResetCommandListView()
        commandListView.Items.Clear()
        For Each c As CommandInfo In Command.Values
            If Not EnabledAllCommand AndAlso c.Visible = False Then Continue For
            Dim listItem As New System.Windows.Forms.ListViewItem( _
                New String() {c.Description, GetHotKeyText(c.HotKey)})
            listItem.Tag = c.Id
            commandListView.Items.Add(listItem)
        Next
        If commandListView.Items.Count > 0 Then
            groupHotKey.Enabled = True
            commandListView.Items(0).Selected = True
            commandListView_SelectedIndexChanged(Nothing, Nothing)
        Else
            groupHotKey.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Expects setting/mode, then commands/command(id, hotkey), then advanced/earlierVersion, which
    ''' is the layout that WriteUserSetting produces. A bad mode or earlierVersion value is skipped,
    ''' while any other error shows a message and skips the final CopyList.
    ''' </summary>
    Private Sub ReadUserSetting()
        If Not File.Exists(Path.Combine(Application.UserAppDataPath, My.Resources.UserSettingFile)) Then Return
        Try
            Using reader As XmlReader = XmlReader.Create(Path.Combine(Application.UserAppDataPath, My.Resources.UserSettingFile))
                If reader.ReadToDescendant("mode") Then
                    reader.ReadStartElement("mode")
                    Try
                        ' The saved number converts implicitly to the Mode enum, where 0 is Normal
                        ' and 1 is Presentation.
                        SelectedMode = CInt(reader.ReadString)
                    Catch ex As Exception
                    End Try
                    reader.ReadEndElement()
                End If

                Dim id As Integer
                Dim hotKey As Keys

                If reader.ReadToDescendant("command") Then
                    Do
                        reader.ReadStartElement("command")
                        reader.ReadStartElement("id")
                        id = CInt(reader.ReadString)
                        reader.ReadEndElement()
                        reader.ReadStartElement("hotkey")
                        hotKey = CInt(reader.ReadString)
                        reader.ReadEndElement()
                        reader.ReadEndElement()
                        ' Entries for ids that are not in Command are read but dropped. Item gives
                        ' a copy of the structure, so the changed copy is stored back through the
                        ' indexer.
                        If Command.ContainsKey(id) Then
                            Dim cmd As CommandInfo = Command.Item(id)
                            cmd.HotKey = hotKey
                            Command.Item(id) = cmd
                        End If
                        ' After the last command the reader is on the closing commands tag;
                        ' ReadEndElement consumes it, so the search for earlierVersion starts
                        ' inside advanced.
                        If Not reader.IsStartElement("command") Then
                            reader.ReadEndElement() : Exit Do
                        End If
                    Loop
                End If

                If reader.ReadToDescendant("earlierVersion") Then
                    reader.ReadStartElement("earlierVersion")
                    Try
                        Me.UseStretchBlt = CBool(reader.ReadString)
                    Catch ex As Exception
                    End Try
                    reader.ReadEndElement()
                End If
            End Using
            CopyList(Command, TemporaryCommand)
        Catch ex As Exception
            MessageBox.Show(My.Resources.MessageFailedUserSettingLoading & ControlChars.NewLine & ex.ToString, _
                            My.Resources.ApplicationTitle, MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Unregisters every command id so the global hotkeys do not fire while new keys are typed into
    ''' the editor. OK or Cancel registers them again.
    ''' </summary>
    Private Sub ShowSettingForm()
        For Each id As Integer In Command.Keys
            UnregisterHotKey(Me.Handle, id)
        Next
        ResetCommandListView()
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Registers each command that has a hotkey, using its Id as the hotkey id. The first failure
    ''' shows a message naming that command and stops, so later commands stay unregistered.
    ''' </summary>
    Private Function RegisterHotKeys() As Boolean
        For Each c As CommandInfo In Command.Values
            If c.HotKey <> Keys.None Then
                Dim modifiers As Integer = 0
                If (c.HotKey And Keys.Alt) <> 0 Then
                    modifiers = modifiers Or MOD_ALT
                End If
                If (c.HotKey And Keys.Control) <> 0 Then
                    modifiers = modifiers Or MOD_CONTROL
                End If
                If (c.HotKey And Keys.Shift) <> 0 Then
                    modifiers = modifiers Or MOD_SHIFT
                End If
                ' The low byte of a Keys value is the virtual-key code. For Control+Alt+Z (Keys.Z
                ' is &H5A) the modifiers are MOD_ALT Or MOD_CONTROL, which is 3, and vk is &H5A.
                Dim ret As Integer = RegisterHotKey(Me.Handle, c.Id, modifiers, CInt(c.HotKey) And &HFF)
                If ret = 0 Then
                    MessageBox.Show(My.Resources.MessageFailedHotKeyRegistration & ControlChars.NewLine & _
                                    lblCommand.Text & " " & c.Description, My.Resources.ApplicationTitle, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Writes every command, including those without a hotkey (hotkey 0), under a setting root, and
    ''' returns False after reporting any error.
    ''' </summary>
    Private Function WriteUserSetting(ByVal settingFile As String) As Boolean
        Try
            Using writer As XmlWriter = XmlWriter.Create(settingFile)
                writer.WriteStartElement("setting")
                writer.WriteElementString("mode", CInt(SelectedMode).ToString)
                writer.WriteStartElement("commands")
                For Each c As CommandInfo In Command.Values
                    writer.WriteStartElement("command")
                    writer.WriteElementString("id", c.Id.ToString)
                    writer.WriteElementString("hotkey", CInt(c.HotKey).ToString)
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement()
                writer.WriteStartElement("advanced")
                ' Boolean.ToString writes True or False, which CBool in ReadUserSetting reads
                ' back.
                writer.WriteElementString("earlierVersion", UseStretchBlt.ToString)
                writer.WriteEndElement()
                writer.WriteEndElement()
            End Using
        Catch ex As Exception
            MessageBox.Show(My.Resources.MessageFailedUserSettingSaving & ControlChars.NewLine & _
                            ex.ToString, My.Resources.ApplicationTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Keys.ToString lists combined flags separated by commas; this joins them with " + " instead,
    ''' and Keys.None shows as None.
    ''' </summary>
    Private Shared Function GetHotKeyText(ByVal hotKey As Keys) As String
        Return hotKey.ToString.Replace(", ", " + ")
    End Function

    ''' <summary>
    ''' Builds Command from two embedded resources whose names are the form's namespace plus a
    ''' resource string. The first gives ids, parameters and visibility and the second adds
    ''' descriptions, and each read reports its own errors separately.
    ''' </summary>
    Private Sub ReadCommands()
        Command.Clear()

        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Try
            Dim resourceStream As IO.Stream = assembly.GetManifestResourceStream(Me.GetType.Namespace & "." & My.Resources.commandParamXml)
            Using reader As XmlReader = XmlReader.Create(resourceStream)
                Dim c As CommandInfo
                If reader.ReadToDescendant("command") Then
                    Do
                        c.Visible = True
                        ' The visible attribute must be read before ReadStartElement moves past
                        ' the start tag; if it is absent, the command is visible.
                        Dim visibleStr As String = reader.GetAttribute("visible")
                        If visibleStr IsNot Nothing Then
                            c.Visible = CBool(visibleStr)
                        End If

                        reader.ReadStartElement("command")
                        reader.ReadStartElement("id") : c.Id = CInt(reader.ReadString) : reader.ReadEndElement()
                        reader.ReadStartElement("param1") : c.Param1 = CInt(reader.ReadString) : reader.ReadEndElement()
                        reader.ReadStartElement("param2") : c.Param2 = CInt(reader.ReadString) : reader.ReadEndElement()
                        reader.ReadEndElement()
                        ' Cleared so each entry starts without a description; descriptions come
                        ' only from the second resource.
                        c.Description = ""
                        ' Add throws on a repeated id; the catch then reports an error and the
                        ' rest of that resource is not read.
                        Command.Add(c.Id, c)
                        If Not reader.IsStartElement("command") Then Exit Do
                    Loop
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(My.Resources.MessageInternalError & ControlChars.NewLine & _
                             ex.ToString, My.Resources.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            Dim resourceStream As IO.Stream = assembly.GetManifestResourceStream(Me.GetType.Namespace & "." & My.Resources.commandDescriptionXml)
            Using reader As XmlReader = XmlReader.Create(resourceStream)
                If reader.ReadToDescendant("command") Then
                    Dim id As Integer, description As String
                    Do
                        reader.ReadStartElement("command")
                        reader.ReadStartElement("id") : id = CInt(reader.ReadString) : reader.ReadEndElement()
                        reader.ReadStartElement("description") : description = reader.ReadString : reader.ReadEndElement()
                        reader.ReadEndElement()
                        ' Descriptions for ids not in the first resource are ignored.
                        If Command.ContainsKey(id) Then
                            Dim cmd As CommandInfo = Command.Item(id)
                            cmd.Description = description
                            Command.Remove(id)
                            Command.Add(id, cmd)
                        End If
                        If Not reader.IsStartElement("command") Then Exit Do
                    Loop
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(My.Resources.MessageInternalError & ControlChars.NewLine & ex.ToString, My.Resources.ApplicationTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Leaves the editing copy equal to the freshly loaded table, with descriptions and without
        ' user hotkeys, which ReadUserSetting applies next.
        CopyList(Command, TemporaryCommand)
    End Sub

    ''' <summary>
    ''' Replaces the contents of dst with copies of the entries in src, keyed by each entry's Id.
    ''' Because CommandInfo is a structure, later edits to one list do not change the other.
    ''' </summary>
    Private Shared Sub CopyList(ByVal src As Generic.SortedList(Of Integer, CommandInfo), _
                                ByVal dst As Generic.SortedList(Of Integer, CommandInfo))
        dst.Clear()
        For Each cmd As CommandInfo In src.Values
            dst.Add(cmd.Id, cmd)
        Next
    End Sub

#End Region

   
End Class
