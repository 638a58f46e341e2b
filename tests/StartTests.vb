Imports Microsoft.Win32

''' <summary>
''' The start, simulator detection and the first-run choice of the DORMELIN folder.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Start_finds_each_installed_simulator_and_loads_its_scenery_cfg()
        ' Both simulators are set up before start, and the list keeps the order the names were
        ' passed, so index 1 below is P3D_v4.
        Using myProgram As Program = Program.Started("FSX", "P3D_v4")
            Dim mySimulators = CType(myProgram.Field("myFlightSimulators"), List(Of DORMELIN_flight_simulator))
            Assert.Equal({"FSX", "P3D_v4"}, mySimulators.Select(Function(f) f.SimulatorType.ToString))
            Assert.Equal(Path.Combine(Program.Home, "simulators", "P3D_v4"), mySimulators(1).ExePath)
            ' Reporting "Default Terrain" as active shows that the second simulator's scenery.cfg
            ' was read during start.
            Assert.True(mySimulators(1).SceneryCfgHandler.getActive("Default Terrain", Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub Start_without_a_simulator_says_so_and_ends()
        ' With no simulator names, start finds nothing: exactly one message is expected and the
        ' form is disposed, so start ends the program itself.
        Using myProgram As New Program()
            myProgram.Start()
            Assert.Equal({"Unable to locate Microsoft Flightsimulator"}, myProgram.Messages)
            Assert.True(myProgram.Form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub First_run_refuses_program_files_then_creates_and_saves_the_chosen_folder()
        Using myProgram As New Program("FSX")
            Dim myRefused As String = Path.Combine(Program.Home, "Program Files", "DORMELIN")
            ' Folder answers are taken from this queue in order: the first, under Program Files,
            ' is refused with a message, and the second is accepted.
            myProgram.FolderChoices.Enqueue(myRefused)
            myProgram.FolderChoices.Enqueue(Program.DormelinDir)
            myProgram.Start()
            Assert.StartsWith("Unable to install DORMELIN into " & myRefused, myProgram.Messages(0))
            ' The accepted folder does not exist yet, so a second message offers to create it.
            Assert.Equal("Directory " & Program.DormelinDir & " not found, create a new directory?", myProgram.Messages(1))
            Assert.Equal(Program.DormelinDir, Registry.CurrentUser.OpenSubKey("SOFTWARE\DORMELIN\DORMELIN installer").GetValue("DORMELIN_scenery_path"))
            Assert.True(Directory.Exists(Path.Combine(Program.DormelinDir, "nl2k_v4_InstallerData")))
            Assert.True(myProgram.Control(Of Label)("Label_empty").Visible)
        End Using
    End Sub
End Class
