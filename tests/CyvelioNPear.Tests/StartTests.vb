Imports System.IO
Imports Cyvelio.NPear

''' <summary>
''' Checks the program at start: a single running instance, the tray icon and menu, and which
''' commands the settings dialog lists.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' These three are left out of the list unless EnabledAllCommand is set, which is why the count
    ''' is 28 without them and 31 with them.
    ''' </summary>
    Private Shared ReadOnly HiddenCommands() As String = {"Normal mode", "Presentation mode", "End the zoom engine"}

    ''' <summary>
    ''' Each row becomes "description|hotkey text", so one string checks both columns, as in
    ''' "Exit|None".
    ''' </summary>
    Private Shared Function Listed(ByVal form As SettingForm) As List(Of String)
        Return Member(Of ListView)(form, "commandListView").Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text).ToList()
    End Function

    ' A second start of the program ends at once and the first keeps running.
    <Fact>
    Public Sub SecondStartEndsAtOnceAndTheFirstKeepsRunning()
        Dim program As String = Path.Combine(Output, "CyvelioNPear.exe")
        Using first As Process = Process.Start("mono", """" & program & """")
            ' The program is started under mono, and the first instance gets three seconds to come
            ' up before the second is launched.
            Threading.Thread.Sleep(3000)
            Using second As Process = Process.Start("mono", """" & program & """")
                ' WaitForExit returns False if the second instance is still running after ten
                ' seconds.
                Assert.True(second.WaitForExit(10000))
            End Using
            Assert.False(first.HasExited)
            ' No Exit command reaches the first instance, so it is killed here.
            first.Kill()
        End Using
    End Sub

    ' The tray icon shows with its menu; the zoom engine is not started.
    <Fact>
    Public Sub TrayIconShowsWithItsMenuAndNoEngine()
        Run(Setting(0, False), Sub(form)
            Assert.True(Member(Of NotifyIcon)(form, "niSmoozoom").Visible)
            Dim menu As ContextMenuStrip = Member(Of ContextMenuStrip)(form, "menuSmoozoom")
            ' The empty strings are the separators' texts.
            Assert.Equal({"Settings...", "", "Mode", "", "Zoom in", "Zoom out", "", "x10", "x8", "x6", "x5", "x4", "x3", "x2", "x1.5", "x1", "", "Exit"}, _
                         menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            ' Looks for an engine process anywhere on the machine, not only one started by this
            ' test.
            Assert.Empty(Process.GetProcessesByName("CyvelioNPearZoom"))
            Assert.False(form.Visible)
        End Sub)
    End Sub

    ' With no settings file the dialog opens and lists every visible command with "None".
    <Fact>
    Public Sub FirstRunOpensTheDialogListingTheVisibleCommands()
        Run(Nothing, Sub(form)
            Assert.True(form.Visible)
            Dim items As List(Of String) = Listed(form)
            Assert.Equal(28, items.Count)
            Assert.Contains("Zoom in by 100%|None", items)
            Assert.Contains("Switch between x1 and x10|None", items)
            Assert.Contains("Exit|None", items)
            Assert.DoesNotContain(items, Function(i) HiddenCommands.Contains(i.Split("|"c)(0)))
            Assert.Equal("Zoom in by 100%", Member(Of Label)(form, "lblCommandDescription").Text)
        End Sub)
    End Sub

    ' With showallcommand the hidden commands are listed too.
    <Fact>
    Public Sub ShowAllCommandListsTheHiddenCommands()
        Run(Setting(0, False), Sub(form)
            ' The private field is set before the menu item opens the dialog, and the list then
            ' holds all 31 commands.
            GetType(SettingForm).GetField("EnabledAllCommand", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, True)
            Click(form, "mnuItemSetting")
            Dim items As List(Of String) = Listed(form)
            Assert.Equal(31, items.Count)
            Assert.All(HiddenCommands, Sub(c) Assert.Contains(c & "|None", items))
        End Sub)
    End Sub
End Class
