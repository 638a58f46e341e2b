''' <summary>
''' Installing, listing and uninstalling packages through the main window, and the package record.
''' </summary>
Public Class PackageTests
    ''' <summary>
    ''' Folder where installed package records end up; the first test checks that the record lands
    ''' here.
    ''' </summary>
    Private Shared ReadOnly Records As String = Path.Combine(Program.DormelinDir, "nl2k_v4_InstallerData")

    Private Shared Function PackageFile(ByVal name As String) As String
        ' "nl2k_v4_ehdl.nl2" gives Home\packages\nl2k_v4_ehdl\nl2k_v4_ehdl.nl2: each package gets
        ' a folder of its own, so its .001.cab cabinets lie beside it without clashing.
        Return Path.Combine(Program.Home, "packages", Path.GetFileNameWithoutExtension(name), name)
    End Function

    ''' <summary>
    ''' Reads the records again and rebuilds the rows, so Packages and the window show what is on
    ''' disk after an install.
    ''' </summary>
    Private Shared Sub Reload(ByVal program As Program)
        program.Run("readNL2000Packages", Records)
        program.Run("showNL2000Packages")
    End Sub

    <Fact>
    Public Sub Install_unpacks_and_lists_the_package_then_uninstall_leaves_no_file()
        Using myProgram As Program = Program.Started("FSX")
            Program.MakePackage(PackageFile("nl2k_v4_ehdl.nl2"), "DORMELIN v4 EHDL", "DORMELIN v4.02 EHDL Deelen", "nl2k_v4_ehdl",
                                "scenery\ehdl.bgl", "scenery\ehdl_obj.bgl", "texture\ehdl.dds")
            myProgram.Run("installPackage", PackageFile("nl2k_v4_ehdl.nl2"), True)
            Dim myArea As String = Path.Combine(Program.DormelinDir, "nl2k_v4_ehdl")
            ' Ordinal sort: '.' comes before '_', so "ehdl.dds" sorts before "ehdl_obj.bgl"; files
            ' from all subfolders are counted.
            Assert.Equal({"ehdl.bgl", "ehdl.dds", "ehdl_obj.bgl"}, Directory.GetFiles(myArea, "*", SearchOption.AllDirectories).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
            ' The content holds the file's relative path, so this proves the bytes came from the
            ' right place in the cabinet.
            Assert.Equal("content of texture\ehdl.dds", File.ReadAllText(Path.Combine(myArea, "texture", "ehdl.dds")))
            Assert.True(File.Exists(Path.Combine(Records, "nl2k_v4_ehdl.nl2")))

            Reload(myProgram)
            ' One installed package gives exactly one row; Single fails on any other count.
            Dim myRow As PELVETIX_Installer_package_control = CType(myProgram.Field("myUcs"), Collection).Cast(Of PELVETIX_Installer_package_control).Single
            Assert.Equal("DORMELIN v4.02 EHDL Deelen", myRow.Controls.Cast(Of Control).Single(Function(c) c.Name = "Label_Name").Text)
            Assert.NotNull(myRow.Controls.OfType(Of PictureBox).Single(Function(c) c.Name = "PictureBox1").Image)
            Dim myCheckBox As CheckBox = myRow.Controls.OfType(Of PELVETIX_FlightSimulatorControl).Single.Controls.OfType(Of CheckBox).Single
            ' With FSX the row's simulator box comes out checked for the installed package.
            Assert.True(myCheckBox.Checked)

            myProgram.Run("Uninstallrequest", myProgram.Packages.Single)
            ' After uninstalling, the area folder itself is gone, not just its files.
            Assert.False(Directory.Exists(myArea))
            ' The record was deleted along with the files.
            Assert.Empty(Directory.GetFiles(Records))
        End Using
    End Sub

    ''' <summary>
    ''' The install's progress view: its stripes fill by the value's share of the range.
    ''' </summary>
    <Fact>
    Public Sub Progress_stripes_fill_by_the_share_of_the_range()
        Using myProgress As New PELVETIX_Progressbar
            Dim myBar As ProgressBar = myProgress.Controls.OfType(Of VE_progressbar).Single.Controls.OfType(Of ProgressBar).Single
            ' Range 50 to 100 with value 75: (75 - 50) / (100 - 50) = 0.5 of the bar's inner width
            ' (Width - 2).
            myProgress.Minimum = 50
            myProgress.Maximum = 100
            myProgress.Value = 75
            ' Distinct yields a single width, so every stripe label has the same width.
            Assert.Equal({CInt(0.5 * (myBar.Width - 2))}, myBar.Controls.OfType(Of Label).Select(Function(l) l.Width).Distinct)
            myProgress.Maximum = 50
            ' Minimum equals Maximum, so the range is 0; the stripes must come out 0 wide rather
            ' than fail.
            myProgress.Value = 50
            Assert.Equal({0}, myBar.Controls.OfType(Of Label).Select(Function(l) l.Width).Distinct)
        End Using
    End Sub

    <Fact>
    Public Sub Add_all_installs_every_package_in_the_subfolders_except_tree_packages()
        Using myProgram As Program = Program.Started("FSX")
            Program.MakePackage(PackageFile("nl2k_v4_ehle.nl2"), "DORMELIN v4 EHLE", "DORMELIN v4.01 EHLE Lelystad", "nl2k_v4_ehle", "scenery\ehle.bgl")
            Program.MakePackage(PackageFile("nl2k_v4_ehgg.nl2"), "DORMELIN v4 EHGG", "DORMELIN v4.01 EHGG Eelde", "nl2k_v4_ehgg", "scenery\ehgg.bgl")
            ' The tree package should be skipped by AddAllPackages; the assert on nl2k_v4_trees
            ' checks that.
            Program.MakePackage(PackageFile("nl2k_v4_tree_upgrade.nl2"), "DORMELIN v4 trees", "DORMELIN v4.01 trees", "nl2k_v4_trees", "scenery\trees.bgl")
            ' An older EHLE in a folder that comes first is replaced, and its package file stays.
            Dim myOlder As String = Path.Combine(Program.Home, "packages", "z_older", "nl2k_v4_ehle.nl2")
            Program.MakePackage(myOlder, "DORMELIN v4 EHLE", "DORMELIN v4.00 EHLE Lelystad", "nl2k_v4_ehle", "scenery\ehle.bgl")
            myProgram.Run("AddAllPackages", Path.Combine(Program.Home, "packages"))
            ' Replacing the older EHLE and installing the others must raise no messages.
            Assert.Empty(myProgram.Messages)
            Assert.True(File.Exists(myOlder))
            Reload(myProgram)
            Assert.Equal({"DORMELIN v4 EHGG", "DORMELIN v4 EHLE"}, myProgram.Packages.Select(Function(p) p.Name).OrderBy(Function(n) n))
            ' The v4.01 title shows that the newer version is the one that stays installed.
            Assert.Equal("DORMELIN v4.01 EHLE Lelystad", myProgram.Packages.Single(Function(p) p.Name = "DORMELIN v4 EHLE").Title)
            Assert.True(File.Exists(Path.Combine(Program.DormelinDir, "nl2k_v4_ehgg", "scenery", "ehgg.bgl")))
            Assert.False(Directory.Exists(Path.Combine(Program.DormelinDir, "nl2k_v4_trees")))
        End Using
    End Sub

    <Fact>
    Public Sub Installer_version_older_version_and_missing_prerequisite_are_refused_and_install_nothing()
        Using myProgram As Program = Program.Started("FSX")
            Dim myNew As DORMELIN_scenery_package = Program.MakePackage(PackageFile("nl2k_v4_ehkd.nl2"), "DORMELIN v4 EHKD", "DORMELIN v4.05 EHKD De Kooy", "nl2k_v4_ehkd", "scenery\ehkd.bgl")
            myProgram.Run("installPackage", PackageFile("nl2k_v4_ehkd.nl2"), True)
            Reload(myProgram)

            Dim myOld As DORMELIN_scenery_package = Program.MakePackage(PackageFile("nl2k_v4_ehkd_old.nl2"), "DORMELIN v4 EHKD", "DORMELIN v4.02 EHKD De Kooy", "nl2k_v4_ehkd_old", "scenery\old.bgl")
            myProgram.Run("installPackage", PackageFile("nl2k_v4_ehkd_old.nl2"), False)
            ' Installing with the second argument False after v4.05 is in place: the older v4.02
            ' must be refused with this message.
            Assert.StartsWith("Unable to replace ""DORMELIN v4.05 EHKD De Kooy""" & vbCrLf & "by a previous version ""DORMELIN v4.02 EHKD De Kooy"".", myProgram.Messages.Last)

            Dim myFuture As DORMELIN_scenery_package = Program.MakePackage(PackageFile("nl2k_v4_ehvk.nl2"), "DORMELIN v4 EHVK", "DORMELIN v4.01 EHVK Volkel", "nl2k_v4_ehvk", "scenery\ehvk.bgl")
            myFuture.MinInstallerVersion = "V4.0.105"
            ' Rewrites only the record (False); the cabinets MakePackage wrote stay as they are.
            myFuture.savePackage(PackageFile("nl2k_v4_ehvk.nl2"), False, 0)
            ' The package asks for installer version V4.0.105, and the installer must refuse it
            ' with the message below.
            myProgram.Run("installPackage", PackageFile("nl2k_v4_ehvk.nl2"), False)
            Assert.Equal("You need DORMELIN V4.0 installer version V4.0.105 or later, to install this package.", myProgram.Messages.Last)

            Dim myNeeds As DORMELIN_scenery_package = Program.MakePackage(PackageFile("nl2k_v4_ehvb.nl2"), "DORMELIN v4 EHVB", "DORMELIN v4.01 EHVB Valkenburg", "nl2k_v4_ehvb", "scenery\ehvb.bgl")
            ' No installed package is titled "DORMELIN v4.11 libraries", so the prerequisite is
            ' missing.
            myNeeds.Prerequired = "DORMELIN v4.11 libraries"
            myNeeds.savePackage(PackageFile("nl2k_v4_ehvb.nl2"), False, 0)
            myProgram.Run("installPackage", PackageFile("nl2k_v4_ehvb.nl2"), False)
            Assert.Contains("Please install pre-required packages first.", myProgram.Messages.Last)

            ' Three refusals and nothing else; the first install raised no message.
            Assert.Equal(3, myProgram.Messages.Count)
            ' Only the records folder and EHKD's folder exist, so none of the refused packages
            ' unpacked anything.
            Assert.Equal({"nl2k_v4_InstallerData", "nl2k_v4_ehkd"}, Directory.GetDirectories(Program.DormelinDir).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d, StringComparer.Ordinal))
            Assert.Equal({"nl2k_v4_ehkd.nl2"}, Directory.GetFiles(Records).Select(Function(f) Path.GetFileName(f)))
        End Using
    End Sub

    <Fact>
    Public Sub A_missing_cabinet_is_reported_and_stops_the_install()
        Using myProgram As Program = Program.Started("FSX")
            Program.MakePackage(PackageFile("nl2k_v4_ehte.nl2"), "DORMELIN v4 EHTE", "DORMELIN v4.01 EHTE Teuge", "nl2k_v4_ehte", "scenery\ehte.bgl")
            ' ChangeExtension with "001.cab" names the same file as CabinetName(..., 1).
            File.Delete(Path.ChangeExtension(PackageFile("nl2k_v4_ehte.nl2"), "001.cab"))
            myProgram.Run("installPackage", PackageFile("nl2k_v4_ehte.nl2"), True)
            ' Exactly one message, and its text must match installPackage's ShowError word for
            ' word.
            Assert.Equal("Unable to install ""DORMELIN v4 EHTE"": cabinet file " & Path.ChangeExtension(PackageFile("nl2k_v4_ehte.nl2"), "001.cab") & " is missing.",
                         myProgram.Messages.Single)
            Assert.False(File.Exists(Path.Combine(Program.DormelinDir, "nl2k_v4_ehte", "scenery", "ehte.bgl")))
        End Using
    End Sub

    <Fact>
    Public Sub Uninstall_is_refused_while_an_installed_package_requires_it()
        Using myProgram As Program = Program.Started("FSX")
            Program.MakePackage(PackageFile("nl2k_v4_libraries.nl2"), "DORMELIN v4.0 libraries", "DORMELIN v4.11 libraries", "nl2k_v4_libraries", "scenery\lib.bgl")
            myProgram.Run("installPackage", PackageFile("nl2k_v4_libraries.nl2"), True)
            Reload(myProgram)
            Dim myNeeds As DORMELIN_scenery_package = Program.MakePackage(PackageFile("nl2k_v4_ehrd.nl2"), "DORMELIN v4 EHRD", "DORMELIN v4.01 EHRD Rotterdam", "nl2k_v4_ehrd", "scenery\ehrd.bgl")
            ' Asks for v4.10 while v4.11 is installed; the test expects this to be accepted, as no
            ' message follows.
            myNeeds.Prerequired = "DORMELIN v4.10 libraries"
            myNeeds.savePackage(PackageFile("nl2k_v4_ehrd.nl2"), False, 0)
            myProgram.Run("installPackage", PackageFile("nl2k_v4_ehrd.nl2"), False)
            Reload(myProgram)
            Assert.Equal(2, myProgram.Packages.Count)
            Assert.Empty(myProgram.Messages)

            myProgram.Run("Uninstallrequest", myProgram.Packages.Single(Function(p) p.Name = "DORMELIN v4.0 libraries"))
            ' The two spaces after "uninstall" are part of the expected text.
            Assert.Equal("Unable to uninstall  ""DORMELIN v4.11 libraries""." & vbCrLf & "Package is required for:" & vbCrLf &
                         "  DORMELIN v4.01 EHRD Rotterdam" & vbCrLf, myProgram.Messages.Single)
            ' The refused uninstall leaves the library files in place.
            Assert.True(File.Exists(Path.Combine(Program.DormelinDir, "nl2k_v4_libraries", "scenery", "lib.bgl")))
        End Using
    End Sub

    <Fact>
    Public Sub Autogen_upgrade_backs_up_the_agn_files_and_its_uninstall_restores_them()
        Using myProgram As Program = Program.Started("FSX")
            Program.MakePackage(PackageFile("nl2k_v4_fotoscenery_object_excludes.nl2"), "DORMELIN v4 fotoscenery", "DORMELIN v4.01 fotoscenery", "nl2k_v4_fotoscenery",
                                "texture\a.agn", "texture\b.agn")
            myProgram.Run("installPackage", PackageFile("nl2k_v4_fotoscenery_object_excludes.nl2"), True)
            Reload(myProgram)
            ' The update package has the same DestDir as the fotoscenery package, so its a.agn
            ' replaces the installed one.
            Dim myUpgrade As DORMELIN_scenery_package = Program.MakePackage(PackageFile("nl2k_v4_autogen_upgrade.nl2"), "DORMELIN v4.09 autogen-upgrade", "DORMELIN v4.09 autogen-upgrade", "nl2k_v4_fotoscenery", "texture\a.agn")
            ' Changes the source file that the repack below reads, so the update cabinet carries
            ' "upgraded".
            File.WriteAllText(Path.Combine(Program.Home, "packages", "build", "nl2k_v4_fotoscenery", "texture", "a.agn"), "upgraded")
            myUpgrade.IsUpdatePackage = True
            ' Repacks with cabinets (cabinetSize 0, so one cabinet) to store the new content and
            ' the IsUpdatePackage flag.
            myUpgrade.savePackage(PackageFile("nl2k_v4_autogen_upgrade.nl2"), True, 0)
            myProgram.Run("installPackage", PackageFile("nl2k_v4_autogen_upgrade.nl2"), True)
            Dim myTexture As String = Path.Combine(Program.DormelinDir, "nl2k_v4_fotoscenery", "texture")
            Assert.Equal("upgraded", File.ReadAllText(Path.Combine(myTexture, "a.agn")))
            ' The replaced file is first copied into a backup folder named with the version 4.09.
            Assert.Equal("content of texture\a.agn", File.ReadAllText(Path.Combine(myTexture, "autogen_upgrade_4.09_backup", "a.agn")))

            Reload(myProgram)
            myProgram.Run("Uninstallrequest", myProgram.Packages.Single(Function(p) p.IsUpdatePackage))
            ' Uninstalling the update puts the backed-up file back and removes the backup folder.
            Assert.Equal("content of texture\a.agn", File.ReadAllText(Path.Combine(myTexture, "a.agn")))
            Assert.False(Directory.Exists(Path.Combine(myTexture, "autogen_upgrade_4.09_backup")))
            ' Only the fotoscenery package is left listed; the update's record is gone.
            Assert.Equal({"DORMELIN v4 fotoscenery"}, myProgram.Packages.Select(Function(p) p.Name))
        End Using
    End Sub

    <Fact>
    Public Sub Select_all_toggles_every_row_and_a_click_toggles_one()
        Using myProgram As Program = Program.Started("FSX")
            For Each myName As String In {"ehal", "ehbd"}
                Program.MakePackage(PackageFile("nl2k_v4_" & myName & ".nl2"), myName, "DORMELIN v4.01 " & myName, "nl2k_v4_" & myName, "scenery\" & myName & ".bgl")
                myProgram.Run("installPackage", PackageFile("nl2k_v4_" & myName & ".nl2"), True)
            Next
            Reload(myProgram)
            Dim myRows = CType(myProgram.Field("myUcs"), Collection).Cast(Of PELVETIX_Installer_package_control).ToList
            ' The first click selects every row and the second clears them all.
            myProgram.Run("Label_selectall_Click", Nothing, EventArgs.Empty)
            Assert.True(myRows.All(Function(r) r.IsSelected))
            myProgram.Run("Label_selectall_Click", Nothing, EventArgs.Empty)
            Assert.True(myRows.All(Function(r) Not r.IsSelected))
            ' A left click with True selects only this row; the other stays unselected.
            myRows(1).SelectControl(True, MouseButtons.Left)
            Assert.Equal({False, True}, myRows.Select(Function(r) r.IsSelected))
        End Using
    End Sub

    <Fact>
    Public Sub Old_records_are_moved_into_the_DORMELIN_folder_on_first_start()
        ' Constructed without starting, so the old records can be put in place before Start.
        Using myProgram As New Program("FSX")
            Dim myOld As String = "/usr/share/DORMELIN/DORMELIN_installer/installer_packages"
            Directory.CreateDirectory(Program.DormelinDir)
            Dim myPackage As DORMELIN_scenery_package = Program.MakePackage(Path.Combine(myOld, "nl2k_v4_ehwo.nl2"), "DORMELIN v4 EHWO", "DORMELIN v4.01 EHWO Woensdrecht", "nl2k_v4_ehwo", "scenery\ehwo.bgl")
            ' The record points at the DORMELIN folder, which the moved record must keep.
            myPackage.InstallPath = Program.DormelinDir
            myPackage.savePackage(Path.Combine(myOld, "nl2k_v4_ehwo.nl2"), False, 0)
            myProgram.Start()
            ' The whole old folder tree is gone after the move.
            Assert.False(Directory.Exists("/usr/share/DORMELIN"))
            ' Start also stores the scenery path in the registry.
            Assert.Equal(Program.DormelinDir, Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\DORMELIN\DORMELIN installer").GetValue("DORMELIN_scenery_path"))
            Assert.Equal({"DORMELIN v4 EHWO"}, myProgram.Packages.Select(Function(p) p.Name))
            ' The moved record lands in the records folder and is listed as installed.
            Assert.True(File.Exists(Path.Combine(Records, "nl2k_v4_ehwo.nl2")))
        End Using
    End Sub
End Class
