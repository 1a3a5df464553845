Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Cyvelio.NPear

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs SettingForm in this process as Start.Main does, each test on a UI thread of its own, with
''' the user data folder (XDG_CONFIG_HOME) and the zoom engine stand-in's output (NPEAR_ZOOM_LOG)
''' in a temporary folder. Message boxes are closed by a timer and their texts kept in Messages.
''' </summary>
Module Program
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "npear-tests")
    Public ReadOnly EngineLog As String = Path.Combine(Folder, "engine.log")
    Public Messages As New List(Of String)
    ''' <summary>The build output, where the program and the engine stand-in lie (the tests' own assembly is a shadow copy).</summary>
    Public ReadOnly Output As String = AppDomain.CurrentDomain.BaseDirectory

    Private Declare Function RegisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer, ByVal modifiers As Integer, ByVal vk As Integer) As Integer
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer) As Integer

    Sub New()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder)
        Environment.SetEnvironmentVariable("NPEAR_ZOOM_LOG", EngineLog)
    End Sub

    Public Function SettingFile() As String
        Return Path.Combine(Application.UserAppDataPath, "UserSetting.xml")
    End Function

    Public Function SavedHotkey(ByVal id As Integer) As String
        Return Xml.Linq.XDocument.Load(SettingFile).Descendants("command").First(Function(c) c.Element("id").Value = id.ToString).Element("hotkey").Value
    End Function

    ''' <summary>The settings file as WriteUserSetting lays it out; hotkeys are (id, Keys) pairs.</summary>
    Public Function Setting(ByVal mode As Integer, ByVal stretch As Boolean, ByVal ParamArray hotkeys() As Object) As String
        Dim commands As String = ""
        For i As Integer = 0 To hotkeys.Length - 1 Step 2
            commands &= "<command><id>" & hotkeys(i) & "</id><hotkey>" & CInt(hotkeys(i + 1)) & "</hotkey></command>"
        Next
        Return "<setting><mode>" & mode & "</mode><commands>" & commands & "</commands><advanced><earlierVersion>" & _
               stretch & "</earlierVersion></advanced></setting>"
    End Function

    ''' <summary>
    ''' Writes the settings file (none when Nothing), starts the zoom engine stand-in if asked,
    ''' starts a SettingForm with Initialize on a UI thread of its own and hands it to the test;
    ''' afterwards unregisters its hotkeys, as the dialog does, disposes it and ends the engine.
    ''' </summary>
    Public Sub Run(ByVal settings As String, ByVal test As Action(Of SettingForm), Optional ByVal withEngine As Boolean = False)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
            Dim closer As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
            AddHandler closer.Tick, AddressOf CloseMessageBoxes
            Messages.Clear()
            File.Delete(EngineLog)
            If settings Is Nothing Then File.Delete(SettingFile) Else File.WriteAllText(SettingFile, settings)
            Dim engine As Process = If(withEngine, Process.Start(Path.Combine(Output, "CyvelioNPearZoom.exe")), Nothing)
            Dim form As New SettingForm
            Try
                If withEngine Then Thread.Sleep(300)
                form.Initialize()
                test(form)
            Catch ex As Exception
                failure = ex
            Finally
                If Not form.IsDisposed Then Click(form, "mnuItemSetting") : form.Dispose()
                If engine IsNot Nothing AndAlso Not engine.HasExited Then engine.Kill()
                closer.Dispose()
            End Try
        End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Throw New TargetInvocationException(failure.Message, failure)
    End Sub

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim text As FieldInfo = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text Is Nothing Then Continue For
            Messages.Add(CStr(text.GetValue(box)))
            box.Close()
        Next
    End Sub

    ''' <summary>A control or component of the form, by its WithEvents name.</summary>
    Public Function Member(Of T)(ByVal form As SettingForm, ByVal name As String) As T
        Return CType(GetType(SettingForm).GetField("_" & name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), T)
    End Function

    Public Sub Click(ByVal form As SettingForm, ByVal name As String)
        Dim item As Object = Member(Of Object)(form, name)
        item.PerformClick()
        Pump(100)
    End Sub

    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub

    ''' <summary>Selects a command in the dialog's list by its description.</summary>
    Public Function SelectCommand(ByVal form As SettingForm, ByVal description As String) As ListViewItem
        Dim item As ListViewItem = Member(Of ListView)(form, "commandListView").Items.Cast(Of ListViewItem).First(Function(i) i.Text = description)
        item.Selected = True
        Pump(50)
        Return item
    End Function

    ''' <summary>Sets the combination in the Hotkey box and clicks Set.</summary>
    Public Function SetHotkey(ByVal form As SettingForm, ByVal description As String, ByVal hotkey As Keys) As ListViewItem
        Dim item As ListViewItem = SelectCommand(form, description)
        Member(Of Cyvelio.Windows.Forms.Hotkey)(form, "hotKeyInput").Hotkey = hotkey
        Click(form, "btnSetHotKey")
        Return item
    End Function

    ''' <summary>Presses keys on the X display, as a user would, and lets the form handle them.</summary>
    Public Sub Press(ByVal ParamArray arguments() As String)
        Dim xdotool As Process = Process.Start("xdotool", String.Join(" ", arguments))
        xdotool.WaitForExit()
        Pump(400)
    End Sub

    ''' <summary>Clicks into the control and presses the keys there.</summary>
    Public Sub PressIn(ByVal control As Control, ByVal keys As String)
        Dim centre As Drawing.Point = control.PointToScreen(New Drawing.Point(control.Width \ 2, control.Height \ 2))
        ' Pressing the modifiers alone first clears any that Mono took as held from an earlier press.
        Press("mousemove", centre.X, centre.Y, "click", "1", "key", "alt", "ctrl", "shift", keys)
    End Sub

    ''' <summary>True when some window holds the combination (MOD_* flags and virtual-key code).</summary>
    Public Function Held(ByVal modifiers As Integer, ByVal vk As Keys) As Boolean
        If RegisterHotKey(New IntPtr(1), -1, modifiers, vk) = 0 Then Return True
        UnregisterHotKey(New IntPtr(1), -1)
        Return False
    End Function

    ''' <summary>What the engine stand-in received: "param1 param2" for each message.</summary>
    Public Function Received() As List(Of String)
        Thread.Sleep(300)
        If Not File.Exists(EngineLog) Then Return New List(Of String)
        Return File.ReadAllLines(EngineLog).Where(Function(l) l.StartsWith("message")).Select(Function(l) String.Join(" ", l.Split(" "c).Skip(2))).ToList()
    End Function
End Module
