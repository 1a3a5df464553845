Module Start
    Sub Main()
        ' 多重起動をチェックする
        Dim p1 As Process = Process.GetCurrentProcess
        ' Includes this process, so a count above one means another copy is running.
        Dim s1() As Process = Process.GetProcessesByName(p1.ProcessName)
        ' Under Mono only this process goes by the program's name; other copies run as the runtime
        ' (mono-sgen) with the program in their command line.
        If IO.Directory.Exists("/proc") Then s1 = s1.Concat(Process.GetProcessesByName("mono-sgen").Where( _
            Function(p) IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(p1.ProcessName & ".exe"))).ToArray
        If 1 < s1.Length Then
            Application.Exit()
            Exit Sub
        End If

        ' スタイルの設定
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Dim SF As New SettingForm

        ' 初期化
        SF.Initialize()

        ' With no form passed, this keeps running until Application.Exit is called.
        Application.Run()

        SF.Dispose()

    End Sub
End Module
