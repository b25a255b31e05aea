<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Me.LogoImage = New System.Windows.Forms.PictureBox()
    Me.ProfileLabel = New System.Windows.Forms.Label()
    Me.ProfilesList = New System.Windows.Forms.ComboBox()
    Me.LoadButton = New System.Windows.Forms.Button()
    Me.NewButton = New System.Windows.Forms.Button()
    Me.ConfigButton = New System.Windows.Forms.Button()
    Me.QuitButton = New System.Windows.Forms.Button()
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuConfig = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuCzechFnc = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuEnglishFnc = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuSteamRun = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuMyRun = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuAboutFnc = New System.Windows.Forms.ToolStripMenuItem()
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
    Me.DelButton = New System.Windows.Forms.Button()
    CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.mnuConfig.SuspendLayout()
    Me.SuspendLayout()
    '
    'LogoImage
    '
    Me.LogoImage.Image = CType(resources.GetObject("LogoImage.Image"), System.Drawing.Image)
    Me.LogoImage.Location = New System.Drawing.Point(0, -2)
    Me.LogoImage.Name = "LogoImage"
    Me.LogoImage.Size = New System.Drawing.Size(360, 88)
    Me.LogoImage.TabIndex = 0
    Me.LogoImage.TabStop = False
    '
    'ProfileLabel
    '
    Me.ProfileLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.ProfileLabel.Location = New System.Drawing.Point(12, 100)
    Me.ProfileLabel.Name = "ProfileLabel"
    Me.ProfileLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ProfileLabel.Size = New System.Drawing.Size(57, 20)
    Me.ProfileLabel.TabIndex = 1
    Me.ProfileLabel.Text = "Profil:"
    Me.ProfileLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'ProfilesList
    '
    Me.ProfilesList.AllowDrop = True
    Me.ProfilesList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ProfilesList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.ProfilesList.Location = New System.Drawing.Point(75, 100)
    Me.ProfilesList.Name = "ProfilesList"
    Me.ProfilesList.Size = New System.Drawing.Size(222, 24)
    Me.ProfilesList.TabIndex = 2
    '
    'LoadButton
    '
    Me.LoadButton.Location = New System.Drawing.Point(12, 134)
    Me.LoadButton.Name = "LoadButton"
    Me.LoadButton.Size = New System.Drawing.Size(78, 31)
    Me.LoadButton.TabIndex = 6
    Me.LoadButton.Text = "Hrát"
    Me.LoadButton.UseVisualStyleBackColor = True
    '
    'NewButton
    '
    Me.NewButton.Location = New System.Drawing.Point(96, 134)
    Me.NewButton.Name = "NewButton"
    Me.NewButton.Size = New System.Drawing.Size(78, 31)
    Me.NewButton.TabIndex = 7
    Me.NewButton.Text = "Nový profil"
    Me.NewButton.UseVisualStyleBackColor = True
    '
    'ConfigButton
    '
    Me.ConfigButton.Location = New System.Drawing.Point(180, 134)
    Me.ConfigButton.Name = "ConfigButton"
    Me.ConfigButton.Size = New System.Drawing.Size(78, 31)
    Me.ConfigButton.TabIndex = 8
    Me.ConfigButton.Text = "Nastavení"
    Me.ConfigButton.UseVisualStyleBackColor = True
    '
    'QuitButton
    '
    Me.QuitButton.Location = New System.Drawing.Point(264, 134)
    Me.QuitButton.Name = "QuitButton"
    Me.QuitButton.Size = New System.Drawing.Size(78, 31)
    Me.QuitButton.TabIndex = 9
    Me.QuitButton.Text = "Konec"
    Me.QuitButton.UseVisualStyleBackColor = True
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
    '
    'mnuConfig
    '
    Me.mnuConfig.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCzechFnc, Me.mnuEnglishFnc, Me.ToolStripSeparator1, Me.mnuSteamRun, Me.mnuMyRun, Me.ToolStripSeparator2, Me.mnuAboutFnc})
    Me.mnuConfig.Name = "ContextMenuStrip3"
    Me.mnuConfig.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.mnuConfig.Size = New System.Drawing.Size(188, 126)
    Me.mnuConfig.Text = "Config"
    '
    'mnuCzechFnc
    '
    Me.mnuCzechFnc.Name = "mnuCzechFnc"
    Me.mnuCzechFnc.Size = New System.Drawing.Size(187, 22)
    Me.mnuCzechFnc.Text = "Česky"
    '
    'mnuEnglishFnc
    '
    Me.mnuEnglishFnc.Name = "mnuEnglishFnc"
    Me.mnuEnglishFnc.Size = New System.Drawing.Size(187, 22)
    Me.mnuEnglishFnc.Text = "English"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(184, 6)
    '
    'mnuSteamRun
    '
    Me.mnuSteamRun.Name = "mnuSteamRun"
    Me.mnuSteamRun.Size = New System.Drawing.Size(187, 22)
    Me.mnuSteamRun.Text = "Spustit pomocí Steam"
    '
    'mnuMyRun
    '
    Me.mnuMyRun.Name = "mnuMyRun"
    Me.mnuMyRun.Size = New System.Drawing.Size(187, 22)
    Me.mnuMyRun.Text = "Spustit přímo"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(184, 6)
    '
    'mnuAboutFnc
    '
    Me.mnuAboutFnc.Name = "mnuAboutFnc"
    Me.mnuAboutFnc.Size = New System.Drawing.Size(187, 22)
    Me.mnuAboutFnc.Text = "O programu"
    '
    'DelButton
    '
    Me.DelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.DelButton.Location = New System.Drawing.Point(305, 100)
    Me.DelButton.Name = "DelButton"
    Me.DelButton.Size = New System.Drawing.Size(37, 23)
    Me.DelButton.TabIndex = 10
    Me.DelButton.Text = "DEL"
    Me.DelButton.UseVisualStyleBackColor = True
    Me.DelButton.Visible = False
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(354, 179)
    Me.Controls.Add(Me.DelButton)
    Me.Controls.Add(Me.QuitButton)
    Me.Controls.Add(Me.ConfigButton)
    Me.Controls.Add(Me.NewButton)
    Me.Controls.Add(Me.LoadButton)
    Me.Controls.Add(Me.LogoImage)
    Me.Controls.Add(Me.ProfileLabel)
    Me.Controls.Add(Me.ProfilesList)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.Name = "Form1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Mafia2 Profiles"
    CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).EndInit()
    Me.mnuConfig.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents LogoImage As System.Windows.Forms.PictureBox
  Friend WithEvents ProfileLabel As System.Windows.Forms.Label
  Friend WithEvents ProfilesList As System.Windows.Forms.ComboBox
  Friend WithEvents LoadButton As System.Windows.Forms.Button
  Friend WithEvents NewButton As System.Windows.Forms.Button
  Friend WithEvents ConfigButton As System.Windows.Forms.Button
  Friend WithEvents QuitButton As System.Windows.Forms.Button
  Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuConfig As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents mnuCzechFnc As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuEnglishFnc As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnuSteamRun As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuMyRun As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnuAboutFnc As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents DelButton As System.Windows.Forms.Button
End Class
