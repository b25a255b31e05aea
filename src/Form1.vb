''' <summary>
''' Keeps several game profiles by renaming folders under the user's local app data game folder, so
''' the plain Saves and Data folders always hold the active profile and the others sit parked as
''' Saves_N and Data_N. On load the form reads the .cfg settings file and then the .dat profile
''' list. The language menu handlers relabel the UI and rewrite the settings. The Play handler swaps
''' folders, saves the list and launches the game through a Steam URL or a chosen executable before
''' ending the process. Shared fields carry the folder path, the active profile index and the
''' settings, and path must be set before any file routine runs.
''' </summary>
Class Form1
  Dim defaultString As String
  Dim versionString As String
  Dim authorString As String
  Dim newProfileInfoString As String
  Dim implicitString As String
  Dim profileString As String
  Dim notFoundString As String
  Dim notFoundTitleString As String
  Dim openFileString As String
  Dim executableString As String
  ''' <summary>
  ''' Index of the profile whose content now sits in the unsuffixed Saves and Data folders, where 0
  ''' is the default entry. It is stored as the first line of the .dat file.
  ''' </summary>
  Dim lastProfileId As Integer
  Dim configLang As String
  Dim configRunString As String
  Dim configRunStringDefault As String
  Dim useSteam As Boolean
  Dim path As String

  ''' <summary>
  ''' Compared with the current culture's LCID to pick Czech for the first-run language and for the
  ''' fatal error messages.
  ''' </summary>
  Const LANG_CZECH As Integer = 1029

  Private Sub QuitButton_Click(sender As System.Object, e As System.EventArgs) Handles QuitButton.Click
    End
  End Sub

  Private Sub ConfigButton_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ConfigButton.MouseUp
    ' Opens the options menu at the screen cursor position, so any mouse button release shows it.
    mnuConfig.Show(Cursor.Position)
  End Sub

  Private Sub mnuCzechFnc_Click(sender As System.Object, e As System.EventArgs) Handles mnuCzechFnc.Click
    configLang = "cz"

    defaultString = "Výchozí"
    versionString = "Verze"
    authorString = "Autor"
    newProfileInfoString = "Zadejte název profilu"
    implicitString = "Nový profil"
    profileString = "Profil"
    openFileString = "Otevřít"
    executableString = "Spustitelný soubor"
    notFoundString = "Vámi zvolený program nebyl nalezen."
    notFoundTitleString = "Chyba!"

    ' Index 0 is the default profile, which ProfilesList_Save never writes, so relabelling it here
    ' changes only the display.
    ProfilesList.Items.Item(0) = defaultString

    ProfileLabel.Text = profileString & ":"
    QuitButton.Text = "Konec"
    LoadButton.Text = "Hrát"
    ConfigButton.Text = "Nastavení"
    NewButton.Text = "Nový profil"
    mnuSteamRun.Text = "Spustit pomocí Steam"
    mnuMyRun.Text = "Spustit přímo"
    mnuAboutFnc.Text = "O programu"

    mnuCzechFnc.Checked = True
    mnuEnglishFnc.Checked = False

    ' Also runs while configLoad is in progress, through PerformClick, so every start rewrites the
    ' .cfg file with the values just loaded.
    configSave()
  End Sub

  Private Sub mnuEnglishFnc_Click(sender As System.Object, e As System.EventArgs) Handles mnuEnglishFnc.Click
    configLang = "en"

    defaultString = "Default"
    versionString = "Version"
    authorString = "Author"
    newProfileInfoString = "Enter profile name"
    implicitString = "New profile"
    profileString = "Profile"
    openFileString = "Open"
    executableString = "Executable"
    notFoundString = "Program not found!"
    notFoundTitleString = "Error!"

    ProfilesList.Items.Item(0) = defaultString

    ProfileLabel.Text = profileString & ":"
    QuitButton.Text = "Quit"
    LoadButton.Text = "Play"
    ConfigButton.Text = "Options"
    NewButton.Text = "New profile"
    mnuSteamRun.Text = "Run through Steam"
    mnuMyRun.Text = "Run directly"
    mnuAboutFnc.Text = "About"

    mnuCzechFnc.Checked = False
    mnuEnglishFnc.Checked = True

    configSave()
  End Sub

  Private Sub mnuAboutFnc_Click(sender As System.Object, e As System.EventArgs) Handles mnuAboutFnc.Click
    MsgBox("Mafia2 Profiles" & vbNewLine & versionString & ": 1.0.1 (2013-11-23)" & vbNewLine & authorString & ": Petr Novak © 2010-2013" & vbNewLine & vbNewLine & "http://profiles.example/mafia2profiles/", MsgBoxStyle.OkOnly, mnuAboutFnc.Text)
  End Sub

  Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Gives the list an item 0 for the language handlers, triggered from configLoad, to assign
    ' before ProfilesList_Load clears the list.
    ProfilesList.Items.Add("a")

    ' Returns Nothing when the value is missing, which shows an error and ends the program.
    path = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\User Shell Folders", "Local AppData", Nothing))

    If (path Is Nothing) Then
      ErrorMessageLocalAppDirNotFound()
    Else
      path = path & "\2K Games\Mafia II"
    End If

    configRunStringDefault = "steam://rungameid/50130"

    ' Must come before ProfilesList_Load, because that routine inserts defaultString, which is set
    ' only by the language handlers.
    configLoad()

    ProfilesList.SelectedIndex = 0
    ' On first run this writes a list holding only the active index 0, so the load below finds a
    ' file.
    If Not My.Computer.FileSystem.FileExists(path & "\mafia2profiles.dat") Then
      ProfilesList_CreateNew()
    End If

    ProfilesList_Load()
  End Sub

  Private Sub LoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadButton.Click
    Dim newSaves, newData As String
    Dim index As String
    Dim saves, data As String

    saves = path & "\Saves"
    data = path & "\Data"

    ' Creating missing active folders first keeps the parking renames below from failing.
    If Not My.Computer.FileSystem.DirectoryExists(saves) Then
      MkDir(path & "\Saves\")
    End If
    If Not My.Computer.FileSystem.DirectoryExists(data) Then
      MkDir(path & "\Data\")
    End If

    index = Trim(Str(lastProfileId))

    ' Parks the outgoing profile's folders under its own index. Example: with lastProfileId 2 and
    ' row 3 selected, Saves becomes Saves_2 and Saves_3 then becomes Saves.
    My.Computer.FileSystem.RenameDirectory(saves, "Saves_" & index)
    My.Computer.FileSystem.RenameDirectory(data, "Data_" & index)

    lastProfileId = ProfilesList.SelectedIndex

    index = Trim(Str(lastProfileId))

    newSaves = saves & "_" & index
    newData = data & "_" & index

    ' A profile with no parked folder, such as the default on first use, gets a fresh empty
    ' folder. Reselecting the same profile simply renames back the folder parked a moment ago.
    If My.Computer.FileSystem.DirectoryExists(newSaves) Then
      My.Computer.FileSystem.RenameDirectory(newSaves, "Saves")
    Else
      MkDir(saves)
    End If
    If My.Computer.FileSystem.DirectoryExists(newData) Then
      My.Computer.FileSystem.RenameDirectory(newData, "Data")
    Else
      MkDir(data)
    End If

    ' Saving before launch records the new active index. The End below terminates the form whether
    ' or not a launch happened.
    ProfilesList_Save()

    ' The Steam URL is used only when the Steam item alone is checked. Otherwise the stored
    ' executable path must exist, or a localized error is shown.
    If (mnuSteamRun.Checked = True And mnuMyRun.Checked = False) Then
      Process.Start(configRunStringDefault)
    Else
      If My.Computer.FileSystem.FileExists(configRunString) Then
        Process.Start(configRunString)
      Else
        MsgBox(notFoundString, MsgBoxStyle.Critical, notFoundTitleString)
      End If
    End If

    End
  End Sub

  Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
    Dim name As String
    ' InputBox returns an empty string on Cancel, so cancelling and blank names both exit here.
    name = Trim(InputBox(newProfileInfoString, NewButton.Text, implicitString))
    If name = "" Then
      Exit Sub
    End If
    ProfilesList.Items.Add(name)
    ' A profile's index is its list position and names its folders. Example: default plus two
    ' profiles gives a count of 4 after adding, so Saves_3 and Data_3 are created.
    ProfilesList.SelectedIndex = ProfilesList.Items.Count - 1

    MkDir(path & "\Saves_" & Trim(Str(ProfilesList.Items.Count - 1)))
    MkDir(path & "\Data_" & Trim(Str(ProfilesList.Items.Count - 1)))

    ProfilesList_Save()
  End Sub

  Private Sub ProfilesList_Save()
    Dim i As Integer

    FileOpen(1, path & "\mafia2profiles.dat", OpenMode.Output)
    PrintLine(1, Trim(Str(lastProfileId)))
    For i = 1 To ProfilesList.Items.Count - 1 Step 1
      PrintLine(1, ProfilesList.Items.Item(i).ToString())
    Next

    FileClose(1)
  End Sub

  Private Sub ProfilesList_Load()
    Dim i As Integer = 1
    Dim name As String = ""

    ProfilesList.Items.Clear()
    ProfilesList.Items.Insert(0, defaultString)

    FileOpen(1, path & "\mafia2profiles.dat", OpenMode.Input)
    ' Val and Int turn a non-numeric first line into 0, the default profile.
    Input(1, name)
    lastProfileId = CInt(Int(Val(Trim(name))))

    While Not EOF(1)
      name = LineInput(1)
      ' Blank lines are skipped without advancing i, so indices stay contiguous with the folder
      ' numbering.
      If Trim(name) = "" Then
        Continue While
      End If
      ProfilesList.Items.Insert(i, name)
      i = i + 1
    End While

    ' i - 1 is the highest index loaded, and an id beyond it falls back to the default. Example: a
    ' stored 3 with two names loaded gives i = 3, so 3 > 2 selects 0.
    If (lastProfileId > i - 1) Then
      ProfilesList.SelectedIndex = 0
    Else
      ProfilesList.SelectedIndex = lastProfileId
      ProfilesList.Refresh()
    End If

    FileClose(1)
  End Sub

  Private Sub ProfilesList_CreateNew()
    FileOpen(1, path & "\mafia2profiles.dat", OpenMode.Output)
    PrintLine(1, "0")
    FileClose(1)
  End Sub

  Private Function getCurrentLangId() As Integer
    Return Application.CurrentCulture.LCID
  End Function

  Private Sub configSave()
    ' The .cfg format is the language code, then "s" for Steam or "u" for a direct run, then the
    ' executable path, which may be empty.
    FileOpen(1, path & "\mafia2profiles.cfg", OpenMode.Output)
    PrintLine(1, configLang)
    If (useSteam = True) Then
      PrintLine(1, "s")
    Else
      PrintLine(1, "u")
    End If
    PrintLine(1, configRunString)
    FileClose(1)
  End Sub

  Private Sub configLoad()

    Try
      Dim line As String

      line = ""
      ' A missing file takes the FileNotFoundException branch. A missing game folder raises
      ' DirectoryNotFoundException, which ends the program.
      FileOpen(1, path & "\mafia2profiles.cfg", OpenMode.Input)
      If Not EOF(1) Then
        Input(1, line)
        line = Trim(line)
        If line = "cz" Or line = "en" Then
          configLang = line
        Else
          configLang = "cz"
        End If
      Else
        ' An empty file means Czech. A missing mode line below means Steam.
        configLang = "cz"
      End If
      If Not EOF(1) Then
        Input(1, line)
        line = Trim(line)
        If line = "s" Then
          useSteam = True
        Else
          useSteam = False
        End If
      Else
        useSteam = True
      End If
      If Not EOF(1) Then
        ' LineInput keeps the whole line, so a path containing commas is not split the way Input
        ' would split it. configRunString stays unchanged if the line is absent.
        configRunString = Trim(LineInput(1))
      End If
      FileClose(1)
    Catch ex As System.IO.FileNotFoundException
      ' On first run the language follows the system culture, and a default file is written in
      ' Steam mode with an empty run path.
      If getCurrentLangId() = LANG_CZECH Then
        configLang = "cz"
      Else
        configLang = "en"
      End If

      useSteam = True

      FileOpen(1, path & "\mafia2profiles.cfg", OpenMode.Output)
      PrintLine(1, configLang)
      PrintLine(1, "s")
      PrintLine(1, "")
      FileClose(1)
    Catch ex As System.IO.DirectoryNotFoundException
      ErrorMessageDirectoryNotFound()
    End Try

    If useSteam Then
      mnuSteamRun.Checked = True
      mnuMyRun.Checked = False
    Else
      mnuSteamRun.Checked = False
      mnuMyRun.Checked = True
    End If

    mnuCzechFnc.Checked = False
    mnuEnglishFnc.Checked = False

    ' PerformClick runs the matching language handler, which relabels the UI and saves the
    ' settings.
    If configLang = "cz" Then
      mnuCzechFnc.Checked = True
      mnuCzechFnc.PerformClick()
    End If

    If configLang = "en" Then
      mnuEnglishFnc.Checked = True
      mnuEnglishFnc.PerformClick()
    End If
  End Sub

  Private Sub ErrorMessageDirectoryNotFound()
    If getCurrentLangId() = LANG_CZECH Then
      MessageBox.Show("Adresář hry nebyl nalezen, hra pravděpodobně není nainstalována. Není možné pokračovat, program bude ukončen.", "Adresář hry nebyl nalezen (Mafia2 Profiles)", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    Else
      MessageBox.Show("Game directory not found, may not be installed. Unable to continue, the program will be terminated.", "Game directory not found (Mafia2 Profiles)", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End If
    End
  End Sub

  Private Sub ErrorMessageLocalAppDirNotFound()
    If getCurrentLangId() = LANG_CZECH Then
      MessageBox.Show("Cesta k adresáři pro datové soubory nebyla nalezena. Není možné pokračovat, program bude ukončen.", "Cesta k adresáři nenalezena (Mafia2 Profiles)", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    Else
      MessageBox.Show("Path to app data directory not found. Unable to continue, the program will be terminated.", "Directory path not found (Mafia2 Profiles)", MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End If
    End
  End Sub

  Private Sub mnuSteamRun_Click(sender As System.Object, e As System.EventArgs) Handles mnuSteamRun.Click
    mnuMyRun.Checked = False
    mnuSteamRun.Checked = True
    useSteam = True
    configSave()
  End Sub

  Private Sub mnuMyRun_Click(sender As System.Object, e As System.EventArgs) Handles mnuMyRun.Click
    OpenFileDialog1.Title = openFileString
    OpenFileDialog1.Filter = executableString & " (*.exe)|*.exe"
    OpenFileDialog1.ShowDialog()
    ' When the dialog is cancelled, FileName keeps its earlier value. An existing stored path
    ' keeps direct mode. Otherwise the menu reverts to Steam without saving.
    If My.Computer.FileSystem.FileExists(OpenFileDialog1.FileName) Then
      configRunString = OpenFileDialog1.FileName
      mnuMyRun.Checked = True
      mnuSteamRun.Checked = False
      useSteam = False
      configSave()
    ElseIf My.Computer.FileSystem.FileExists(configRunString) Then
      mnuMyRun.Checked = True
      mnuSteamRun.Checked = False
      useSteam = False
      configSave()
    Else
      mnuMyRun.Checked = False
      mnuSteamRun.Checked = True
      useSteam = True
    End If
  End Sub

  Private Sub ProfilesList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ProfilesList.SelectedIndexChanged
    If (ProfilesList.SelectedIndex = 0) Then
      DelButton.Visible = False
    Else
      DelButton.Visible = False
    End If
  End Sub
End Class
