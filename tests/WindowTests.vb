Imports Microsoft.Win32

''' <summary>
''' The copyright notice, the log window and the options panel.
''' </summary>
Public Class WindowTests
    <Fact>
    Public Sub Notice_switches_language_and_Next_returns_to_the_list()
        Using myProgram As Program = Program.Started("FSX")
            Dim myText As RichTextBox = myProgram.Control(Of RichTextBox)("RichTextBox1")
            myProgram.Run("LabelEula_Click", Nothing, EventArgs.Empty)
            Assert.True(myProgram.Control(Of Panel)("Panel_copyright").Visible)
            Assert.False(myProgram.Control(Of Panel)("Panel_packages").Visible)
            Assert.StartsWith("COPYRIGHT NOTICE", myText.Text)
            ' The flag pictures reload the notice in Dutch, then in English again, so the switch
            ' works both ways.
            myProgram.Run("PictureBoxNL_Click", Nothing, EventArgs.Empty)
            Assert.StartsWith("AUTEURSRECHT", myText.Text)
            myProgram.Run("PictureBoxEN_Click", Nothing, EventArgs.Empty)
            Assert.StartsWith("COPYRIGHT NOTICE", myText.Text)
            myProgram.Control(Of Button)("Button_copyright").PerformClick()
            Assert.Equal("ShowPackages", myProgram.State)
            Assert.False(myProgram.Control(Of Panel)("Panel_copyright").Visible)

            myProgram.Run("LabelEula_Click", Nothing, EventArgs.Empty)
            ' The phrase is typed into the notice one key at a time, and the flag is checked
            ' before each key, so it is still false after 14 of the 15 characters and turns true
            ' only with the last.
            For Each myKey As Char In "no expirimental"
                Assert.False(myProgram.Field("myExperimentalMode"))
                myProgram.Run("RichTextBox1_KeyPress", myText, New KeyPressEventArgs(myKey))
            Next
            Assert.True(myProgram.Field("myExperimentalMode"))
            ' Turning the mode on leaves the state at ShowPackages.
            Assert.Equal("ShowPackages", myProgram.State)
        End Using
    End Sub

    <Fact>
    Public Sub Fifth_double_click_on_the_notice_opens_the_log_which_only_hides_on_close()
        Using myProgram As Program = Program.Started("FSX")
            Dim myLog As Form = CType(myProgram.Field("myLog"), Form)
            ' Four double-clicks leave the log hidden; the fifth shows it.
            For i = 1 To 4
                myProgram.Run("RichTextBox1_DoubleClick", Nothing, EventArgs.Empty)
            Next
            Assert.False(myLog.Visible)
            myProgram.Run("RichTextBox1_DoubleClick", Nothing, EventArgs.Empty)
            Assert.True(myLog.Visible)
            Dim myLines As String = myLog.Controls(0).Text
            ' The log already holds lines written during start, such as the installer version and
            ' the FSX search.
            Assert.Contains("Installer version: Version: 4.0.104", myLines)
            Assert.Contains("Find FSX", myLines)
            ' Closing hides the log instead of disposing it, and afterwards a single double-click
            ' shows it again rather than another five.
            myLog.Close()
            Assert.False(myLog.IsDisposed)
            Assert.False(myLog.Visible)
            myProgram.Run("RichTextBox1_DoubleClick", Nothing, EventArgs.Empty)
            Assert.True(myLog.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Linux file names are case-sensitive, so only the renames whose spellings match are checked
    ''' on the way back.
    ''' </summary>
    <Fact>
    Public Sub Options_are_saved_and_switch_the_winter_and_xmas_files()
        Using myProgram As Program = Program.Started("FSX")
            Dim myLib As String = Path.Combine(Program.DormelinDir, "nl2k_v4_libraries", "scenery")
            Dim myResample As String = Path.Combine(Program.DormelinDir, "nl2k_v4_resample_ut", "scenery")
            Directory.CreateDirectory(myLib)
            Directory.CreateDirectory(myResample)
            ' The extensions mark each file's role: the .bgl or .BGL file is the active one, while
            ' .summer, .snow and .xmas hold a variant that the options swap in.
            For Each myFile As String In {Path.Combine(myLib, "kerstboom.xmas"), Path.Combine(myLib, "dormelin_runway_lampen_lib.BGL"),
                                          Path.Combine(myLib, "dormelin_runway_lampen_lib_k.xmas"), Path.Combine(myLib, "dormelin_landclass_summer.bgl"),
                                          Path.Combine(myLib, "dormelin_landclass_winter.summer"), Path.Combine(myResample, "utrecht_1m.bgl"),
                                          Path.Combine(myResample, "utrecht_1m_snow.snow")}
                File.WriteAllText(myFile, "")
            Next

            myProgram.Control(Of Button)("Button_options").PerformClick()
            Assert.True(myProgram.Control(Of Panel)("Panel_dormelin_options").Visible)
            myProgram.Control(Of CheckBox)("CheckBox_activate_winter_wonderland").Checked = True
            myProgram.Control(Of CheckBox)("CheckBox_activate_xmas").Checked = True
            ' Applying saves both options and renames the files before the assertions below read
            ' them.
            myProgram.Control(Of Button)("Button_apply_options").PerformClick()

            Dim myKey As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\DORMELIN\DORMELIN installer")
            ' Options are stored as the string "1" in the same key that holds the scenery path.
            Assert.Equal("1", myKey.GetValue("Winter wonderland"))
            Assert.Equal("1", myKey.GetValue("Xmas"))
            ' Winter swaps summer.bgl to .snow and winter.summer to .bgl; xmas makes
            ' kerstboom.xmas .bgl, parks lampen_lib.BGL as .xmas and brings lampen_lib_k.xmas in
            ' as .BGL, keeping the upper case. Ordinal sorting fixes the expected order.
            Assert.Equal({"dormelin_landclass_summer.snow", "dormelin_landclass_winter.bgl", "dormelin_runway_lampen_lib.xmas",
                          "dormelin_runway_lampen_lib_k.BGL", "kerstboom.bgl"},
                         Directory.GetFiles(myLib).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
            ' The resample folder follows winter too: the plain file is parked as .summer and the
            ' snow file becomes .bgl.
            Assert.Equal({"utrecht_1m.summer", "utrecht_1m_snow.bgl"},
                         Directory.GetFiles(myResample).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))

            myProgram.Control(Of Button)("Button_options").PerformClick()
            ' Reopening the panel shows the applied choice, so the checkbox is still ticked.
            Assert.True(myProgram.Control(Of CheckBox)("CheckBox_activate_winter_wonderland").Checked)
            myProgram.Control(Of CheckBox)("CheckBox_activate_winter_wonderland").Checked = False
            myProgram.Control(Of CheckBox)("CheckBox_activate_xmas").Checked = False
            myProgram.Control(Of Button)("Button_apply_options").PerformClick()
            Dim myBack As String() = {"dormelin_landclass_summer.bgl", "dormelin_landclass_winter.summer", "dormelin_runway_lampen_lib.bgl", "kerstboom.xmas"}
            ' Filtering by existence and comparing with the full list passes only when all four
            ' restored names are present.
            Assert.Equal(myBack, myBack.Where(Function(f) File.Exists(Path.Combine(myLib, f))))
            Assert.Equal("ShowPackages", myProgram.State)
        End Using
    End Sub
End Class
