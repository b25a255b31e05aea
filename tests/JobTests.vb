<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test for each thing the launcher does, through Form1 as the program runs it.</summary>
Public Class JobTests
  ''' <summary>
  ''' Launch runs start.sh under a Czech locale in a HOME that has only an empty game folder.
  ''' Waiting for each Czech title is also what lets the files be read safely afterwards, since they
  ''' are written while the window comes up. The expected cfg is language "cz", run mode "s" and an
  ''' empty program line. The expected dat is only the selected index 0, with no names.
  ''' </summary>
  <Fact>
  Sub FirstStartWritesFilesInTheSystemLanguage()
    Dim home = NewAppData()
    Dim child = Launch(home, "cs_CZ.UTF-8")
    For Each title In {"Profil:", "Hrát", "Nový profil", "Nastavení"}
      FindWindow(child.Id, title, False)
    Next
    Assert.Equal({"cz", "s", ""}, ReadGameFile(home, "mafia2profiles.cfg"))
    Assert.Equal({"0"}, ReadGameFile(home, "mafia2profiles.dat"))
    ' Click finds the button by the window name xdotool reports, so the Czech caption "Konec" has
    ' to be used here.
    Click(child.Id, "Konec")
    AssertEnds(child)
  End Sub

  <Fact>
  Sub LanguageRetitlesEverythingAndIsSaved()
    Dim appData = NewAppData()
    WriteGameFile(appData, "mafia2profiles.cfg", "en", "s", "")
    ' Open starts Form1 in this process with the registry pointed at appData, and English is
    ' expected because the cfg says "en". Disposing the form at End Using pumps messages once
    ' more.
    Using form = Open(appData)
      form.mnuCzechFnc.PerformClick()
      Assert.Equal({"Výchozí", "Profil:", "Hrát", "Nový profil", "Nastavení", "Konec", "Spustit pomocí Steam", "Spustit přímo", "O programu"},
                   {form.ProfilesList.Items(0), form.ProfileLabel.Text, form.LoadButton.Text, form.NewButton.Text, form.ConfigButton.Text, form.QuitButton.Text, form.mnuSteamRun.Text, form.mnuMyRun.Text, form.mnuAboutFnc.Text})
      Assert.True(form.mnuCzechFnc.Checked And Not form.mnuEnglishFnc.Checked)
      ' Each pick is written to the cfg at once, on its first line.
      Assert.Equal("cz", ReadGameFile(appData, "mafia2profiles.cfg")(0))

      form.mnuEnglishFnc.PerformClick()
      Assert.Equal({"Default", "Play", "About"}, {form.ProfilesList.Items(0), form.LoadButton.Text, form.mnuAboutFnc.Text})
      Assert.True(form.mnuEnglishFnc.Checked And Not form.mnuCzechFnc.Checked)
      Assert.Equal("en", ReadGameFile(appData, "mafia2profiles.cfg")(0))
    End Using
  End Sub

  <Fact>
  Sub RunModeIsPickedAndSaved()
    Dim appData = NewAppData()
    Dim game = StubPath("Mafia2.exe")
    Using form = Open(appData)
      ' The file dialog is modal, so Answer types the path from a background thread while
      ' PerformClick blocks. The cfg then reads "u" followed by the chosen path.
      Answer("Open", AddressOf form.mnuMyRun.PerformClick, "type """ & game & """", "key Return")
      Assert.True(form.mnuMyRun.Checked And Not form.mnuSteamRun.Checked)
      Assert.Equal({"en", "u", game}, ReadGameFile(appData, "mafia2profiles.cfg"))

      form.mnuSteamRun.PerformClick()
      Assert.True(form.mnuSteamRun.Checked And Not form.mnuMyRun.Checked)
      Assert.Equal("s", ReadGameFile(appData, "mafia2profiles.cfg")(1))
    End Using
  End Sub

  ''' <summary>
  ''' The new profile gets index 1 in the list, so its folders end in _1.
  ''' </summary>
  <Fact>
  Sub NewProfileIsAddedWithItsFolders()
    Dim appData = NewAppData()
    Using form = Open(appData)
      Answer("New profile", AddressOf form.NewButton.PerformClick, "type Vito", "key Return")
      Assert.Equal({"Default", "Vito"}, form.ProfilesList.Items.Cast(Of String)())
      Assert.Equal(1, form.ProfilesList.SelectedIndex)
    End Using
    ' These are checked after End Using, once the form is gone. The dat's first line stays "0",
    ' even though Vito is selected in the list.
    Assert.True(Directory.Exists(GameDir(appData, "Saves_1")) And Directory.Exists(GameDir(appData, "Data_1")))
    Assert.Equal({"0", "Vito"}, ReadGameFile(appData, "mafia2profiles.dat"))
  End Sub

  ''' <summary>
  ''' Default's folders are active as Saves and Data, and Vito's are stored under _1.
  ''' </summary>
  <Fact>
  Sub PlaySwapsTheFoldersAndStartsThroughSteam()
    Dim home = NewAppData()
    WriteGameFile(home, "mafia2profiles.cfg", "en", "s", "")
    WriteGameFile(home, "mafia2profiles.dat", "0", "Vito")
    Directory.CreateDirectory(GameDir(home, "Saves", "default"))
    Directory.CreateDirectory(GameDir(home, "Data"))
    Directory.CreateDirectory(GameDir(home, "Saves_1", "vito"))
    Directory.CreateDirectory(GameDir(home, "Data_1"))
    Dim child = Launch(home)
    ' "key Down" on the main window moves the selection from Default to Vito before Play is
    ' clicked.
    Reply(child.Id, "Mafia2 Profiles", "key Down")
    Click(child.Id, "Play")
    AssertEnds(child)
    ' Play stores the active folders under Default's index 0 and makes Vito's _1 folders the
    ' active ones. It also records 1 as the selected index.
    Assert.True(Directory.Exists(GameDir(home, "Saves_0", "default")) And Directory.Exists(GameDir(home, "Data_0")))
    Assert.True(Directory.Exists(GameDir(home, "Saves", "vito")) And Directory.Exists(GameDir(home, "Data")))
    Assert.Equal({"1", "Vito"}, ReadGameFile(home, "mafia2profiles.dat"))
    ' The log is written by a separate process, so it is awaited rather than read at once.
    WaitFor(Function() File.Exists(Path.Combine(home, "stubs.log")), "Steam's stand-in")
    Assert.Equal({"steam opened steam://rungameid/50130"}, File.ReadAllLines(Path.Combine(home, "stubs.log")))
  End Sub

  <Fact>
  Sub AboutShowsItsBox()
    Using form = Open(NewAppData())
      ' Nothing is asserted here. The test fails only if FindWindow times out because no window
      ' titled "About" appeared.
      Answer("About", AddressOf form.mnuAboutFnc.PerformClick, "key Return")
    End Using
  End Sub

  <Fact>
  Sub QuitEndsTheProgram()
    Dim child = Launch(NewAppData())
    Click(child.Id, "Quit")
    AssertEnds(child)
  End Sub

  <Fact>
  Sub StartUpErrorsAreShownAndEndTheProgram()
    ' Without start.sh the registry value is not set, so the launcher reports the path as missing
    ' and ends after the box is confirmed.
    Dim child = Launch(NewAppData(), throughStart:=False)
    Reply(child.Id, "Directory path not found (Mafia2 Profiles)", "key Return")
    AssertEnds(child)

    ' This run does go through start.sh, but the game folder does not exist, and the message comes
    ' in Czech.
    child = Launch(NewAppData(installed:=False), "cs_CZ.UTF-8")
    Reply(child.Id, "Adresář hry nebyl nalezen (Mafia2 Profiles)", "key Return")
    AssertEnds(child)
  End Sub
End Class
