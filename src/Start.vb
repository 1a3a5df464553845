Module Start
    Sub Main()
        ' 多重起動をチェックする
        Dim currentProcess As Process = Process.GetCurrentProcess
        ' Includes this process, so a count above one means another copy is running.
        Dim processes() As Process = Process.GetProcessesByName(currentProcess.ProcessName)
        ' Under Mono only this process goes by the program's name; other copies run as the runtime
        ' (mono-sgen) with the program in their command line.
        If IO.Directory.Exists("/proc") Then processes = processes.Concat(Process.GetProcessesByName("mono-sgen").Where( _
            Function(p) IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(currentProcess.ProcessName & ".exe"))).ToArray
        If 1 < processes.Length Then
            Application.Exit()
            Exit Sub
        End If

        ' スタイルの設定
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Dim form As New SettingForm

        ' 初期化
        form.Initialize()

        ' With no form passed, this keeps running until Application.Exit is called.
        Application.Run()

        form.Dispose()

    End Sub
End Module
