''' <summary>
''' Starts the launcher as its users do: Form1 in this process with Local AppData pointed at a new
''' folder, or the built program through start.sh in a HOME of its own, driven with xdotool.
''' </summary>
Module Harness
  Const ShellFolders As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\User Shell Folders"
  ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))

  ''' <summary>A new folder to serve as Local AppData and HOME, with the game's folder in it unless told not.</summary>
  Function NewAppData(Optional installed As Boolean = True) As String
    Dim dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Directory.CreateDirectory(If(installed, GameDir(dir), dir))
    Return dir
  End Function

  Function GameDir(appData As String, ParamArray names() As String) As String
    Return Path.Combine({appData, "2K Games", "Mafia II"}.Concat(names).ToArray())
  End Function

  Function ReadGameFile(appData As String, name As String) As String()
    Return File.ReadAllLines(GameDir(appData, name))
  End Function

  Sub WriteGameFile(appData As String, name As String, ParamArray lines() As String)
    File.WriteAllLines(GameDir(appData, name), lines)
  End Sub

  Function StubPath(name As String) As String
    Return Path.Combine(Root, "stubs", name)
  End Function

  ''' <summary>Shows Form1 on appData as the program's start does; the user's own value is put back.</summary>
  Function Open(appData As String) As Form1
    Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(ShellFolders)
    Dim old = key.GetValue("Local AppData")
    key.SetValue("Local AppData", appData)
    Try
      Dim form As New Form1()
      ' Pumps once more when it closes, so that the X server hears of it; else its windows stay and take the clicks meant for other programs.
      AddHandler form.Disposed, Sub() Application.DoEvents()
      form.Show()
      Return form
    Finally
      If old Is Nothing Then key.DeleteValue("Local AppData") Else key.SetValue("Local AppData", old)
      key.Close()
    End Try
  End Function

  ''' <summary>Runs action, which opens a modal window; meanwhile answers the window titled title with the xdotool commands.</summary>
  Sub Answer(title As String, action As Action, ParamArray commands() As String)
    Dim typing = Task.Run(Sub() Reply(Process.GetCurrentProcess().Id, title, commands))
    action()
    ' Pumps once more, so that the X server hears that the modal window closed.
    Application.DoEvents()
    typing.Wait()
  End Sub

  ''' <summary>Focuses the window of process pid titled title and runs the xdotool commands on it.</summary>
  Sub Reply(pid As Integer, title As String, ParamArray commands() As String)
    Xdo("windowfocus --sync " & FindWindow(pid, title, True))
    For Each keys In commands
      Xdo(keys)
    Next
  End Sub

  ''' <summary>Clicks the control named name of process pid.</summary>
  Sub Click(pid As Integer, name As String)
    Xdo("mousemove --window " & FindWindow(pid, name, False) & " 5 5 click 1")
  End Sub

  ''' <summary>The newest visible window of process pid named name (of its top-level ones, or of all), waiting for it to show.</summary>
  Function FindWindow(pid As Integer, name As String, topLevel As Boolean) As String
    Dim found As String = Nothing
    WaitFor(Function()
              Dim ids = Xdo("search --pid " & pid & " --onlyvisible " & If(topLevel, "--maxdepth 1 ", "") & "--name .").Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
              found = ids.LastOrDefault(Function(id) Xdo("getwindowname " & id).Trim() = name)
              Return found IsNot Nothing
            End Function, "a window named " & name)
    Return found
  End Function

  Function Xdo(arguments As String) As String
    Using xdotool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
      Dim output = xdotool.StandardOutput.ReadToEnd()
      xdotool.WaitForExit()
      Return output
    End Using
  End Function

  Sub WaitFor(check As Func(Of Boolean), what As String)
    Dim limit = DateTime.Now.AddSeconds(60)
    While Not check()
      If DateTime.Now > limit Then Throw New TimeoutException("waited in vain for " & what)
      Thread.Sleep(200)
    End While
  End Sub

  ''' <summary>Starts the built program in HOME home, through start.sh, or without the registry value that start.sh writes.</summary>
  Function Launch(home As String, Optional language As String = "en_US.UTF-8", Optional throughStart As Boolean = True) As Process
    Dim start = If(throughStart,
      New ProcessStartInfo("bash", """" & Path.Combine(Root, "start.sh") & """"),
      New ProcessStartInfo("mono", """" & Path.Combine(Root, "src/bin/Debug/net48/garvevia.exe") & """"))
    start.UseShellExecute = False
    start.EnvironmentVariables("HOME") = home
    start.EnvironmentVariables("LOCAL_APPDATA") = home
    start.EnvironmentVariables("MONO_IOMAP") = "all"
    start.EnvironmentVariables("LANG") = language
    start.EnvironmentVariables("LC_ALL") = language
    Return Process.Start(start)
  End Function

  ''' <summary>Waits for the program to end by itself; one still running is killed and fails the test.</summary>
  Sub AssertEnds(child As Process)
    If child.WaitForExit(60000) Then Return
    child.Kill()
    Assert.Fail("the program did not end")
  End Sub
End Module
