''' <summary>The rules and error paths that the launcher's work rests on.</summary>
Public Class RuleTests
  ''' <summary>
  ''' The blank dat line is not listed, and "Joe, Jr." keeps its comma. Index 2 therefore points at
  ''' Joe, Jr.
  ''' </summary>
  <Fact>
  Sub LaterStartListsSavedProfilesAndFallsBackToDefault()
    Dim appData = NewAppData()
    WriteGameFile(appData, "mafia2profiles.dat", "2", "Vito", "", "Joe, Jr.")
    Using form = Open(appData)
      Assert.Equal({"Default", "Vito", "Joe, Jr."}, form.ProfilesList.Items.Cast(Of String)())
      Assert.Equal(2, form.ProfilesList.SelectedIndex)
    End Using
    ' Index 3 lies past the last entry, which is Joe at index 2, so the selection falls back to 0,
    ' which is Default.
    WriteGameFile(appData, "mafia2profiles.dat", "3", "Vito", "Joe")
    Using form = Open(appData)
      Assert.Equal(0, form.ProfilesList.SelectedIndex)
    End Using
  End Sub

  ''' <summary>
  ''' A cfg holding only "xx" has an unknown language and no run-mode line. Opening it yields Czech
  ''' and Steam, and the file is rewritten with all three lines.
  ''' </summary>
  <Fact>
  Sub ConfigWithUnknownLanguageAndMissingLinesFallsBackToCzechAndSteam()
    Dim appData = NewAppData()
    WriteGameFile(appData, "mafia2profiles.cfg", "xx")
    Using form = Open(appData)
      Assert.True(form.mnuCzechFnc.Checked And form.mnuSteamRun.Checked)
      Assert.Equal({"Výchozí", "Hrát"}, {form.ProfilesList.Items(0), form.LoadButton.Text})
    End Using
    Assert.Equal({"cz", "s", ""}, ReadGameFile(appData, "mafia2profiles.cfg"))
  End Sub

  <Fact>
  Sub EmptyProfileNameAddsNothing()
    Dim appData = NewAppData()
    Using form = Open(appData)
      ' BackSpace followed by Return submits the name with the field left empty. No entry is added
      ' and no Saves_1 folder is made.
      Answer("New profile", AddressOf form.NewButton.PerformClick, "key BackSpace", "key Return")
      Assert.Equal(1, form.ProfilesList.Items.Count)
    End Using
    Assert.False(Directory.Exists(GameDir(appData, "Saves_1")))
  End Sub

  <Fact>
  Sub CancelledProgramDialogWithNoEarlierProgramKeepsSteam()
    Dim appData = NewAppData()
    Using form = Open(appData)
      ' Escape cancels the file dialog, and with no earlier program on record the mode stays
      ' Steam.
      Answer("Open", AddressOf form.mnuMyRun.PerformClick, "key Escape")
      Assert.True(form.mnuSteamRun.Checked And Not form.mnuMyRun.Checked)
    End Using
    Assert.Equal("s", ReadGameFile(appData, "mafia2profiles.cfg")(1))
  End Sub

  ''' <summary>
  ''' In the first run the cfg names a program that exists, so Play starts it directly and that
  ''' program writes "game started".
  ''' </summary>
  <Fact>
  Sub PlayRunsThePickedProgramOrSaysItIsGoneAndMakesMissingFolders()
    Dim home = NewAppData()
    WriteGameFile(home, "mafia2profiles.cfg", "en", "u", StubPath("Mafia2.exe"))
    Dim child = Launch(home)
    Click(child.Id, "Play")
    AssertEnds(child)
    WaitFor(Function() File.Exists(Path.Combine(home, "stubs.log")), "the game's stand-in")
    Assert.Equal({"game started"}, File.ReadAllLines(Path.Combine(home, "stubs.log")))

    ' Now the program is gone, and the picked profile has no folders of its own: new active ones are made.
    WriteGameFile(home, "mafia2profiles.cfg", "en", "u", Path.Combine(home, "gone.exe"))
    ' Vito is at index 1 but has no _1 folders, and the program at gone.exe does not exist. Play
    ' shows an error box, yet it still creates the active Saves and Data folders.
    WriteGameFile(home, "mafia2profiles.dat", "0", "Vito")
    child = Launch(home)
    Reply(child.Id, "Mafia2 Profiles", "key Down")
    Click(child.Id, "Play")
    Reply(child.Id, "Error!", "key Return")
    AssertEnds(child)
    Assert.True(Directory.Exists(GameDir(home, "Saves")) And Directory.Exists(GameDir(home, "Data")))
    Assert.False(Directory.Exists(GameDir(home, "Saves_1")))
  End Sub
End Class
