''' <summary>
''' Each simulator's Scenery.CFG and Autogen\default.xml as installs, switches and uninstalls
''' change them.
''' </summary>
Public Class SceneryTests
    ''' <summary>
    ''' The installed packages' records, which readNL2000Packages reads back after each install.
    ''' </summary>
    Private Shared ReadOnly Records As String = Path.Combine(Program.DormelinDir, "nl2k_v4_InstallerData")
    ''' <summary>
    ''' Each simulator's Scenery.CFG is read at a fixed path outside the test home.
    ''' </summary>
    Private Shared ReadOnly FsxCfg As String = "/usr/share/Microsoft/FSX/Scenery.CFG"
    Private Shared ReadOnly P3dCfg As String = "/usr/share/Lockheed Martin/Prepar3D v4/Scenery.CFG"

    ''' <summary>
    ''' Builds a one-file package named after the identifier, installs it, then rereads the records
    ''' and redraws so the package list and its rows reflect the install.
    ''' </summary>
    Private Shared Sub Install(ByVal program As Program, ByVal identifier As String, ByVal name As String, ByVal title As String)
        Dim myFile As String = Path.Combine(Program.Home, "packages", identifier, "nl2k_v4_" & identifier & ".nl2")
        Program.MakePackage(myFile, name, title, "nl2k_v4_" & identifier, "scenery\" & identifier & ".bgl")
        program.Run("installPackage", myFile, True)
        program.Run("readNL2000Packages", Records)
        program.Run("showNL2000Packages")
    End Sub

    ''' <summary>
    ''' "Title Layer Active" of each area, in file order.
    ''' </summary>
    Private Shared Function Areas(ByVal cfg As String) As String()
        ' Lines split on CRLF; each [Area. header is taken to be followed by Title, Local, Layer
        ' and Active, whose prefixes are 6, 6 and 7 characters. So Title=DORMELIN v4 EHAM,
        ' Local=..., Layer=4, Active=TRUE gives DORMELIN v4 EHAM 4 TRUE.
        Dim myLines As String() = File.ReadAllText(cfg).Split({vbCrLf}, StringSplitOptions.None)
        Return myLines.Select(Function(l, i) New With {l, i}).Where(Function(x) x.l.StartsWith("[Area.")).Select(
            Function(x) myLines(x.i + 1).Substring(6) & " " & myLines(x.i + 3).Substring(6) & " " & myLines(x.i + 4).Substring(7)).ToArray
    End Function

    Private Shared Function CheckBox(ByVal program As Program, ByVal name As String, ByVal simulator As FLIGHT_SIMULATORS) As CheckBox
        ' Finds the package's row by Name, then its control for the simulator; Single throws
        ' unless exactly one matches at each step. Setting Checked on the box runs its handlers.
        Dim myRow As PELVETIX_Installer_package_control = CType(program.Field("myUcs"), Collection).Cast(Of PELVETIX_Installer_package_control).Single(Function(r) r.Package.Name = name)
        Return myRow.Controls.OfType(Of PELVETIX_FlightSimulatorControl).Single(Function(c) c.FlightSimulator.SimulatorType = simulator).Controls.OfType(Of CheckBox).Single
    End Function

    <Fact>
    Public Sub Areas_go_above_the_simulators_own_in_priority_order_and_uninstall_closes_the_gap()
        Using myProgram As Program = Program.Started("FSX", "P3D_v4")
            Install(myProgram, "libraries", "DORMELIN v4.0 libraries", "DORMELIN v4.11 libraries")
            Install(myProgram, "eham", "DORMELIN v4 EHAM", "DORMELIN v4.03 EHAM Schiphol")
            For Each myCfg As String In {FsxCfg, P3dCfg}
                ' The stub's three areas keep layers 1 to 3; EHAM then precedes the libraries, the
                ' order of their getPriority values 1 and 58.
                Assert.Equal({"Default Terrain 1 TRUE", "Default Scenery 2 TRUE", "Propeller Objects 3 TRUE",
                              "DORMELIN v4 EHAM 4 TRUE", "DORMELIN v4.0 libraries 5 TRUE"}, Areas(myCfg))
            Next
            Dim myText As String = File.ReadAllText(FsxCfg)
            ' The file must open with the [General] block and one blank line, using CRLF line
            ' ends.
            Assert.StartsWith("[General]" & vbCrLf & "Title=FS World Scenery" & vbCrLf & "Description=FS Scenery Data" & vbCrLf & "Clean_on_Exit=TRUE" & vbCrLf & vbCrLf & "[Area.001]", myText)
            ' Local joins DormelinDir and the package folder with a backslash.
            Assert.Contains("[Area.004]" & vbCrLf & "Title=DORMELIN v4 EHAM" & vbCrLf & "Local=" & Program.DormelinDir & "\nl2k_v4_eham" & vbCrLf, myText)
            Assert.Contains("Local=Scenery\World" & vbCrLf & "Layer=1" & vbCrLf & "Active=TRUE" & vbCrLf & "Required=TRUE" & vbCrLf, myText)

            ' Removing EHAM moves the libraries from layer 5 to 4 and renumbers its section to
            ' [Area.004].
            myProgram.Run("Uninstallrequest", myProgram.Packages.Single(Function(p) p.Name = "DORMELIN v4 EHAM"))
            Assert.Equal({"Default Terrain 1 TRUE", "Default Scenery 2 TRUE", "Propeller Objects 3 TRUE", "DORMELIN v4.0 libraries 4 TRUE"}, Areas(P3dCfg))
            Assert.Contains("[Area.004]" & vbCrLf & "Title=DORMELIN v4.0 libraries", File.ReadAllText(FsxCfg))
        End Using
    End Sub

    <Fact>
    Public Sub Switching_off_and_on_changes_Active_and_a_reinstall_keeps_it_off()
        Using myProgram As Program = Program.Started("FSX", "P3D_v4")
            Install(myProgram, "ehbk", "DORMELIN v4 EHBK", "DORMELIN v4.01 EHBK Maastricht")
            ' Unchecking writes Active=FALSE for P3D_v4 only and stores the state in the installed
            ' record.
            CheckBox(myProgram, "DORMELIN v4 EHBK", FLIGHT_SIMULATORS.P3D_v4).Checked = False
            Assert.Equal("DORMELIN v4 EHBK 4 FALSE", Areas(P3dCfg).Last)
            Assert.Equal("DORMELIN v4 EHBK 4 TRUE", Areas(FsxCfg).Last)
            Dim myRecord As New DORMELIN_scenery_package
            myRecord.readPackage(Path.Combine(Records, "nl2k_v4_ehbk.nl2"), False)
            Assert.False(myRecord.SimulatorData(FLIGHT_SIMULATORS.P3D_v4).IsActive)

            ' Reinstalling keeps the area and the box off, so the earlier record's state carries
            ' over.
            Install(myProgram, "ehbk", "DORMELIN v4 EHBK", "DORMELIN v4.01 EHBK Maastricht")
            Assert.Equal("DORMELIN v4 EHBK 4 FALSE", Areas(P3dCfg).Last)
            Assert.False(CheckBox(myProgram, "DORMELIN v4 EHBK", FLIGHT_SIMULATORS.P3D_v4).Checked)

            CheckBox(myProgram, "DORMELIN v4 EHBK", FLIGHT_SIMULATORS.P3D_v4).Checked = True
            Assert.Equal("DORMELIN v4 EHBK 4 TRUE", Areas(P3dCfg).Last)
            ' Switching back on flips Active without adding a second area.
            Assert.Equal(4, Areas(P3dCfg).Length)
        End Using
    End Sub

    <Fact>
    Public Sub A_library_package_adds_both_light_objects_once_and_keeps_the_original()
        Using myProgram As Program = Program.Started("FSX", "P3D_v4")
            Dim myXml As String = Path.Combine(Program.Home, "simulators", "FSX", "Autogen", "default.xml")
            Dim myOriginal As String = File.ReadAllText(myXml)
            Install(myProgram, "libraries", "DORMELIN v4.0 libraries", "DORMELIN v4.11 libraries")
            Dim myPatched As String = File.ReadAllText(myXml)
            ' The untouched file is kept under this backup name.
            Assert.Equal(myOriginal, File.ReadAllText(myXml & ".dormelin_original_fsx_file.backup3"))
            Dim myDoc As New Xml.XmlDocument
            myDoc.Load(myXml)
            ' The two light object classes follow the stub's Houses class, with three library
            ' GUIDs in all.
            Assert.Equal({"Houses", "DORMELIN light object v4.05", "DORMELIN light object v4.12"},
                         myDoc.SelectNodes("/AUTOGEN/REGION/CLASS/NAME").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
            Assert.Equal(3, myDoc.SelectNodes("//LIBRARYOBJECT/GUID").Count)
            ' The original text from <AUTOGEN> up to its first </CLASS> reappears unchanged.
            Assert.Contains(myOriginal.Substring(myOriginal.IndexOf("<AUTOGEN>"), myOriginal.IndexOf("</CLASS>") - myOriginal.IndexOf("<AUTOGEN>")), myPatched)

            ' A second install leaves the file identical, so nothing is added twice; P3D_v4's file
            ' is patched too.
            Install(myProgram, "libraries", "DORMELIN v4.0 libraries", "DORMELIN v4.11 libraries")
            Assert.Equal(myPatched, File.ReadAllText(myXml))
            Assert.Contains("DORMELIN light object v4.12", File.ReadAllText(Path.Combine(Program.Home, "simulators", "P3D_v4", "Autogen", "default.xml")))
        End Using
    End Sub
End Class
