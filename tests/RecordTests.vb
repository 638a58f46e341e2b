Imports System.Reflection

''' <summary>
''' The .nl2 record and its cabinets, and the files a package puts under the simulator's folder.
''' </summary>
Public Class RecordTests
    ''' <summary>
    ''' Not among the folders the Program constructor deletes, so its contents are not reset between
    ''' tests or runs.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.Combine(Program.Home, "records")

    ''' <summary>
    ''' Reads the private myFolders list by reflection; it is a VB Collection indexed from 1, which
    ''' is why the tests take item (1) as the first folder.
    ''' </summary>
    Private Shared Function Folders(ByVal package As DORMELIN_scenery_package) As Collection
        Return CType(GetType(DORMELIN_scenery_package).GetField("myFolders", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(package), Collection)
    End Function

    <Fact>
    Public Sub A_record_read_back_keeps_every_field()
        Directory.CreateDirectory(Folder)
        ' The values are ones a lossy round trip would spoil: a Nothing title, a negative hash,
        ' and further down a file length of 5000000000, beyond the 32-bit integer range.
        Dim myPackage As New DORMELIN_scenery_package With {
            .Name = "DORMELIN v4 EHEH", .Title = Nothing, .Comment = "Eindhoven", .Required = True, .CheckSimulators = True,
            .IsUpdatePackage = True, .Prerequired = "DORMELIN v4.11 libraries", .MinInstallerVersion = "V4.0.87",
            .DestDir = "nl2k_v4_eheh", .InstallPath = "D:\DORMELIN", .Hash = -123456}
        myPackage.Bmp = New Drawing.Bitmap(4, 3)
        myPackage.Bmp.SetPixel(1, 2, Drawing.Color.FromArgb(255, 10, 20, 30))
        ' Only two simulator flags change, so the checks cover a flag set (FSX active), one left
        ' alone (ESP inactive) and one cleared (P3D_v5 unsupported).
        myPackage.SimulatorData(FLIGHT_SIMULATORS.FSX).IsActive = True
        myPackage.SimulatorData(FLIGHT_SIMULATORS.P3D_v5).SimulatorSupported = False
        Dim myFolder As New DORMELIN_folder With {.Path = "%FS%\Effects"}
        myFolder.Files.Add(New DORMELIN_file With {.FileName = "light.fx", .FileLength = 5000000000, .CabFileNumber = 3})
        Folders(myPackage).Add(myFolder)
        ' Saved with False and 0, not the True that MakePackage passes; light.fx has no file on
        ' disk, so only its listing is checked.
        myPackage.savePackage(Path.Combine(Folder, "eheh.nl2"), False, 0)

        Dim myRead As New DORMELIN_scenery_package
        ' True makes readPackage load the picture as well; the last read in this test passes False
        ' and gets no bitmap.
        myRead.readPackage(Path.Combine(Folder, "eheh.nl2"), True)
        Assert.False(myRead.FailedToRead)
        Assert.Equal(Path.Combine(Folder, "eheh.nl2"), myRead.FileName)
        Assert.Equal({"DORMELIN v4 EHEH", Nothing, "Eindhoven", "DORMELIN v4.11 libraries", "V4.0.87", "nl2k_v4_eheh", "D:\DORMELIN"},
                     {myRead.Name, myRead.Title, myRead.Comment, myRead.Prerequired, myRead.MinInstallerVersion, myRead.DestDir, myRead.InstallPath})
        Assert.Equal({True, True, True}, {myRead.Required, myRead.CheckSimulators, myRead.IsUpdatePackage})
        Assert.Equal(-123456, myRead.Hash)
        Assert.Equal(Drawing.Color.FromArgb(255, 10, 20, 30), myRead.Bmp.GetPixel(1, 2))
        Assert.True(myRead.SimulatorData(FLIGHT_SIMULATORS.FSX).IsActive)
        Assert.False(myRead.SimulatorData(FLIGHT_SIMULATORS.ESP).IsActive)
        Assert.False(myRead.SimulatorData(FLIGHT_SIMULATORS.P3D_v5).SimulatorSupported)
        ' The folder's Files is a 1-based Collection too, so this is the first file of the first
        ' folder.
        Dim myFile As DORMELIN_file = CType(CType(Folders(myRead)(1), DORMELIN_folder).Files(1), DORMELIN_file)
        Assert.Equal({"%FS%\Effects", "light.fx"}, {CType(Folders(myRead)(1), DORMELIN_folder).Path, myFile.FileName})
        Assert.Equal(5000000000, myFile.FileLength)
        Assert.Equal(3, myFile.CabFileNumber)

        Dim myNoPicture As New DORMELIN_scenery_package
        myNoPicture.readPackage(Path.Combine(Folder, "eheh.nl2"), False)
        Assert.Null(myNoPicture.Bmp)
    End Sub

    <Fact>
    Public Sub A_cut_or_foreign_file_sets_FailedToRead()
        Directory.CreateDirectory(Folder)
        Dim myPackage As New DORMELIN_scenery_package With {.Name = "DORMELIN v4 EHHO", .DestDir = "nl2k_v4_ehho"}
        myPackage.savePackage(Path.Combine(Folder, "ehho.nl2"), False, 0)
        Dim myBytes As Byte() = File.ReadAllBytes(Path.Combine(Folder, "ehho.nl2"))
        File.WriteAllBytes(Path.Combine(Folder, "cut.nl2"), myBytes.Take(myBytes.Length - 3).ToArray)
        ' A text file under an .nl2 name, tried beside the cut record and a path that does not
        ' exist.
        File.WriteAllText(Path.Combine(Folder, "foreign.nl2"), "MSCF this is some other file")
        ' Each case must set FailedToRead rather than throw; the file name is the assertion
        ' message, so a failure names its case.
        For Each myName As String In {"cut.nl2", "foreign.nl2", "missing.nl2"}
            Dim myRead As New DORMELIN_scenery_package
            myRead.readPackage(Path.Combine(Folder, myName), True)
            Assert.True(myRead.FailedToRead, myName)
        Next
    End Sub

    <Fact>
    Public Sub An_install_stops_before_the_next_file_once_ShuttingDown_is_set()
        Dim myFile As String = Path.Combine(Program.Home, "packages", "ehst", "nl2k_v4_ehst.nl2")
        Dim myPackage As DORMELIN_scenery_package = Program.MakePackage(myFile, "DORMELIN v4 EHST", "DORMELIN v4.01 EHST", "nl2k_v4_ehst", "scenery\a.bgl", "scenery\b.bgl")
        Dim myTarget As String = Path.Combine(Program.Home, "shutdown")
        ' The handler sets ShuttingDown when the first file is reported, so the install must check
        ' the flag between files and only a.bgl may reach the target.
        AddHandler myPackage.ProgressFilename, Sub(name) myPackage.ShuttingDown = True
        ' No Program or simulator list is involved, so every file written ends up under the target
        ' folder.
        myPackage.installPackage(myFile, myTarget, New List(Of DORMELIN_flight_simulator), True)
        Assert.Equal({"a.bgl"}, Directory.GetFiles(myTarget, "*", SearchOption.AllDirectories).Select(Function(f) Path.GetFileName(f)))
    End Sub

    <Fact>
    Public Sub Cabinets_hold_at_most_cabinetSize_bytes_and_a_short_one_is_reported()
        Using myProgram As Program = Program.Started("FSX")
            Dim myFile As String = Path.Combine(Program.Home, "packages", "ehlw", "nl2k_v4_ehlw.nl2")
            Dim myPackage As DORMELIN_scenery_package = Program.MakePackage(myFile, "DORMELIN v4 EHLW", "DORMELIN v4.01 EHLW", "nl2k_v4_ehlw",
                                                                            "scenery\a.bgl", "scenery\b.bgl", "scenery\c.bgl")
            ' Resaved with 50 as the cabinet limit. Each source is the 24 characters of content of
            ' scenery\x.bgl: a and b fill cabinet 1 to 48, c would take it to 72, above 50, so c
            ' starts cabinet 2.
            myPackage.savePackage(myFile, True, 50)
            Assert.Equal({1, 1, 2}, CType(Folders(myPackage)(1), DORMELIN_folder).Files.Cast(Of DORMELIN_file).Select(Function(f) f.CabFileNumber))
            ' 48 is exactly 24 + 24, so cabinet 001 holds the two contents with no extra bytes.
            Assert.Equal(48, New FileInfo(Path.ChangeExtension(myFile, "001.cab")).Length)
            ' Installs through the main window into DormelinDir under DestDir; no message box may
            ' appear.
            myProgram.Run("installPackage", myFile, True)
            Assert.Equal("content of scenery\c.bgl", File.ReadAllText(Path.Combine(Program.DormelinDir, "nl2k_v4_ehlw", "scenery", "c.bgl")))
            Assert.Empty(myProgram.Messages)

            ' Cabinet 2 now has 5 bytes where its list expects the 24 of c.bgl; the install
            ' reports this by a message box, which Program's timer records.
            File.WriteAllText(Path.ChangeExtension(myFile, "002.cab"), "short")
            myProgram.Run("installPackage", myFile, True)
            Assert.Equal("Unable to install ""DORMELIN v4 EHLW"": cabinet file " & Path.ChangeExtension(myFile, "002.cab") & " is shorter than its list says.",
                         myProgram.Messages.Last)
        End Using
    End Sub

    <Fact>
    Public Sub Simulator_folder_files_go_to_each_supporting_simulator_and_leave_on_uninstall()
        ' FSW is installed but marked unsupported below, so simulator-folder files must follow
        ' each simulator's support flag.
        Using myProgram As Program = Program.Started("FSX", "P3D_v4", "FSW")
            Dim myFile As String = Path.Combine(Program.Home, "packages", "ehgr", "nl2k_v4_ehgr.nl2")
            Dim myPackage As DORMELIN_scenery_package = Program.MakePackage(myFile, "DORMELIN v4 EHGR", "DORMELIN v4.01 EHGR", "nl2k_v4_ehgr",
                                                                            "scenery\ehgr.bgl", "%FS%\Effects\ehgr_light.fx")
            myPackage.SimulatorData(FLIGHT_SIMULATORS.FSW).SimulatorSupported = False
            ' Saved again because MakePackage wrote the record before FSW was cleared.
            myPackage.savePackage(myFile, True, 0)
            myProgram.Run("installPackage", myFile, True)
            ' Files listed under %FS% go to each simulator's folder under Home/simulators, keeping
            ' the path after %FS%.
            Dim myEffects As Func(Of String, String) = Function(s) Path.Combine(Program.Home, "simulators", s, "Effects", "ehgr_light.fx")
            Assert.Equal("content of %FS%\Effects\ehgr_light.fx", File.ReadAllText(myEffects("FSX")))
            Assert.True(File.Exists(myEffects("P3D_v4")))
            Assert.False(File.Exists(myEffects("FSW")))

            ' The package list holds this package only once the installed records are read back;
            ' Single needs exactly one.
            myProgram.Run("readNL2000Packages", Path.Combine(Program.DormelinDir, "nl2k_v4_InstallerData"))
            ' Any Yes/No question the uninstall shows is answered Yes by Program's timer, since
            ' Answers is empty.
            myProgram.Run("Uninstallrequest", myProgram.Packages.Single)
            Assert.False(File.Exists(myEffects("FSX")))
            Assert.False(File.Exists(myEffects("P3D_v4")))
            Assert.False(Directory.Exists(Path.Combine(Program.DormelinDir, "nl2k_v4_ehgr")))
        End Using
    End Sub
End Class
