' Runs a WinForms installer that finds the installed flight simulators, finds or asks for the
' scenery install folder, and keeps a folder of package records (.nl2) that it shows as a list of
' package controls. Load only arranges the window and starts a one-shot timer. The timer tick runs
' Init, which fills myFlightSimulators, moves an older install's records if needed, reads the
' install path and options from the CurrentUser registry, and ends with readNL2000Packages and
' showNL2000Packages. Install, uninstall and checkbox changes each update every simulator's
' scenery config handler and the saved record, then re-read the records, so myPackages and the
' warning flags follow the disk. changeUiState alone decides which panels are visible, and
' ApplyOptions puts the seasonal options into effect by renaming scenery files in place.
Imports PELVETIX_Typelib

Public Class PELVETIX_Main
    ''' <summary>
    ''' Used for the shown version text and by installPackage, which accepts a package's
    ''' MinInstallerVersion only if it equals "V4.0.u" for some u from 1 up to this value. With 104,
    ''' "V4.0.98" passes and "V4.0.105" is refused.
    ''' </summary>
    Private myVersion As Integer = 104
    ''' <summary>
    ''' Field initializers run in declaration order, so myVersion is already set here and the text
    ''' reads "Version: 4.0.104".
    ''' </summary>
    Private myVersionText As String = "Version: 4.0." & myVersion.ToString
    ''' <summary>
    ''' Set only by the key sequence typed into RichTextBox1; showNL2000Packages then gives every
    ''' package control the small layout at a fixed width.
    ''' </summary>
    Private myExperimentalMode As Boolean = False
    ''' <summary>
    ''' Gives each package file name a priority. Install, display and uninstall loops run over
    ''' priorities 1 to 250, and the same instance is passed to every scenery config handler.
    ''' </summary>
    Private myKnownPackages As New DORMELIN_KnownPackages
    ''' <summary>
    ''' Each known conflict is a pair of texts that FindConflict looks for inside lower-cased record
    ''' file names.
    ''' </summary>
    Private myKnownPackageConflicts As New DORMELIN_KnownPackageConflicts

    ''' <summary>
    ''' Key under CurrentUser. It holds DORMELIN_scenery_path, "Winter wonderland" and "Xmas".
    ''' </summary>
    Private Const myRegKeyPath = "SOFTWARE\DORMELIN\DORMELIN installer"
    ''' <summary>
    ''' Opened writable, or created, in Init, and later written by the directory choice and the
    ''' options button. It stays Nothing when Init returns early because no simulator was found.
    ''' </summary>
    Private myRegistryKey As Microsoft.Win32.RegistryKey = Nothing

    ''' <summary>
    ''' Filled at the start of Init, before findFlightsimulatorSoftware builds its per-simulator
    ''' paths from it.
    ''' </summary>
    Private ApplicationData As String

    ''' <summary>
    ''' Also set early in Init. It is the base of the scenery config paths and of the old install
    ''' folder that Init migrates and deletes.
    ''' </summary>
    Private CommonApplicationData As String


    ''' <summary>
    ''' Filled once by findFlightsimulatorSoftware with only the simulators that pass every check in
    ''' FindFlightSimulator. Each one holds a scenery config handler that has already loaded its
    ''' file.
    ''' </summary>
    Private myFlightSimulators As New List(Of DORMELIN_flight_simulator)

    ''' <summary>
    ''' The "nl2k_v4_InstallerData" folder under the install folder. Every package record is read
    ''' from and saved to this folder.
    ''' </summary>
    Private myPackagesPath As String
    ''' <summary>
    ''' Collection of DORMELIN_scenery_package keyed by name. readNL2000Packages replaces it as a
    ''' whole.
    ''' </summary>
    Private myPackages As Collection
    ''' <summary>
    ''' The package currently being installed. installPackage replaces it for each file, and the
    ''' exit button sets ShuttingDown on it.
    ''' </summary>
    Private myPackage As DORMELIN_scenery_package


    ''' <summary>
    ''' Running vertical offset for the next control in Panel_packages. showNL2000Packages resets it
    ''' to 0, and library warnings, package controls and the progress bar each move it down.
    ''' </summary>
    Private myTop As Integer
    ''' <summary>
    ''' The package controls in display order. The uninstall button and SelectAll read it;
    ''' showNL2000Packages rebuilds it.
    ''' </summary>
    Private myUcs As Collection


    ''' <summary>
    ''' Mouse position at the press on the header picture, which PictureBox1_MouseMove compares
    ''' against while dragging the window.
    ''' </summary>
    Private myX As Single
    Private myY As Single
    ''' <summary>
    ''' Current select-all toggle. showNL2000Packages resets it to False, so the first click on the
    ''' label selects everything.
    ''' </summary>
    Private mySelectAll As Boolean
    ''' <summary>
    ''' Set by the exit button so Init's wait loop for a directory choice can return instead of
    ''' pumping messages forever.
    ''' </summary>
    Private myExit As Boolean
    ''' <summary>
    ''' Every character typed into RichTextBox1 is appended here. Only Button_copyright_Click clears
    ''' it.
    ''' </summary>
    Private myFun As String

    Private myVersionDraw As Boolean = False
    ''' <summary>
    ''' Counts double-clicks on the notice text and never resets. From the fifth one on, each
    ''' double-click shows the log window.
    ''' </summary>
    Private myDoubleClickCounter As Integer = 0

    ''' <summary>
    ''' States of the window. changeUiState turns each state into a set of visible panels; Unknown
    ''' and Ready match no panel, so they hide everything.
    ''' </summary>
    Private Enum myStates
        Unknown = 0

        Ready = 1

        ShowPackages = 2
        AddPackagePopup = 3
        UninstallPopup = 4
        SelectNl2000Dir = 5
        FirstTimeWizard = 6
        SelectPackageDir = 7
        Eula = 8
        ShowEula = 9
        Options = 10


    End Enum
    Private myState As myStates = myStates.Unknown
    Private myProgress As PELVETIX_Progressbar

    ''' <summary>
    ''' Install root, taken from the registry, from an old record's InstallPath or from the user's
    ''' choice. Many paths are built from it by plain "\" concatenation, so it carries no trailing
    ''' separator.
    ''' </summary>
    Private myNL2000Directory As String

    ''' <summary>
    ''' Holds the seasonal switches as strings. Only "1" counts as on, and a value read from the
    ''' registry may also be Nothing.
    ''' </summary>
    Private myNL2000Options As New DORMELIN_Options
    ''' <summary>
    ''' Supplies the summer and winter base file names and the resample folders that ApplyOptions
    ''' renames files in.
    ''' </summary>
    Private myNL2000ResampleBgls As New DORMELIN_resample_bgls
    ''' <summary>
    ''' Collects every Log message. RichTextBox1_DoubleClick shows it.
    ''' </summary>
    Private myLog As New PELVETIX_Debuginfo

    ''' <summary>
    ''' These three controls are wired with AddHandler rather than Handles, so this must run after
    ''' InitializeComponent has created them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler RichTextBox1.KeyPress, AddressOf RichTextBox1_KeyPress
        AddHandler PictureBoxNL.Click, AddressOf PictureBoxNL_Click
        AddHandler PictureBoxEN.Click, AddressOf PictureBoxEN_Click
    End Sub

    ''' <summary>
    ''' Every message goes to the log window. A message box is added only when isError is set and
    ''' the current Windows user name equals one fixed value; for everyone else errors only reach
    ''' the log.
    ''' </summary>
    Private Sub Log(message As String, Optional ByVal isError As Boolean = False)
        myLog.ShowLogMessage(message)
        If System.Environment.UserName = "Renlavio" Then
            If isError Then
                MessageBox.Show(message)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Load does only layout work and starts Timer1, so the window is painted before Init does its
    ''' slow disk and registry scanning. Any exception here ends the process with exit code 1.
    ''' </summary>
    Private Sub PELVETIX_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Log("Start")
            Log("Installer version: " & myVersionText)
            ' Ready matches no panel in changeUiState, so the window opens empty until Init shows
            ' the list or the directory panel.
            changeUiState(myStates.Ready)
            screenSizer()
            ' A single 100 ms tick; Timer1_Tick stops the timer before calling Init.
            Timer1.Interval = 100
            Timer1.Start()
        Catch exc As Exception
            Log(exc.ToString, True)
            MessageBox.Show(exc.ToString)
            System.Environment.Exit(1)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters. The folder paths come first because the simulator search uses them, the
    ''' registry key must exist before it is read, and the package folder must exist before the
    ''' final read. The method stops early when no simulator was found.
    ''' </summary>
    Private Sub Init()
        Log("Find ApplicationData")
        ApplicationData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Log("        " + ApplicationData)
        Log("Find CommonApplicationData")
        CommonApplicationData = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Log("        " + CommonApplicationData)

        findFlightsimulatorSoftware()
        ' findFlightsimulatorSoftware has already shown its message and asked the application to
        ' exit. This return keeps the rest of Init from running before the exit takes effect.
        If myFlightSimulators.Count = 0 Then Exit Sub

        Log("Get DORMELIN scenery directory from registry")
        ' Opened with write access because later steps store the install path and option values
        ' under it.
        myRegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(myRegKeyPath, True)
        If myRegistryKey Is Nothing Then
            Log("        Not found")
            Log("Create registry key for path info")
            ' A missing key is taken as a first run of this layout, so an older install under
            ' CommonApplicationData is looked for and moved.
            myRegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(myRegKeyPath)

            Log("No registry key found, find old install ")
            Dim myDir As String = CommonApplicationData & "\DORMELIN\DORMELIN_installer\installer_packages"
            If System.IO.Directory.Exists(myDir) Then
                Log("        Found")
                ' Replaces myPackages with the records found in the old folder, so the loops below
                ' walk those records.
                readNL2000Packages(myDir)

                Log("Find DORMELIN path from old install packages")
                Dim myPackage As DORMELIN_scenery_package
                ' The first record whose InstallPath still exists decides the install folder. If
                ' none exists, myNL2000Directory stays as it was, normally Nothing.
                For Each myPackage In myPackages
                    If System.IO.Directory.Exists(myPackage.InstallPath) Then
                        myNL2000Directory = myPackage.InstallPath
                        Exit For
                    End If
                Next
                Log("Move install to new location")
                If System.IO.Directory.Exists(myNL2000Directory) Then
                    myPackagesPath = System.IO.Path.Combine(myNL2000Directory, "nl2k_v4_InstallerData")
                    If Not System.IO.Directory.Exists(myPackagesPath) Then
                        System.IO.Directory.CreateDirectory(myPackagesPath)
                    End If
                    For Each myPackage In myPackages
                        ' Each record keeps its base file name but moves under the new
                        ' InstallerData folder, and is then saved there.
                        myPackage.FileName = System.IO.Path.Combine(myPackagesPath, System.IO.Path.GetFileName(myPackage.FileName))
                        myPackage.savePackage(myPackage.FileName, False, 5000000)
                    Next
                End If
                Log("Cleanup old directory")
                ' The old DORMELIN folder under CommonApplicationData is removed after the copy, and
                ' kept when no install path exists to copy to.
                If System.IO.Directory.Exists(myNL2000Directory) Then
                    System.IO.Directory.Delete(CommonApplicationData & "\DORMELIN", True)
                End If

                Log("Save new path in registry")
                ' When no install path was found, nothing is stored and the GetValue below returns
                ' Nothing, which leads to the directory prompt.
                If Not myNL2000Directory Is Nothing Then
                    myRegistryKey.SetValue("DORMELIN_scenery_path", myNL2000Directory)
                End If
            End If
        Else
            Log("        Not found")
        End If
        Log("Find DORMELIN scenery directory")
        ' Read back for both branches, whether the key already existed or was just filled by the
        ' move. GetValue returns Nothing when the value is absent.
        myNL2000Directory = myRegistryKey.GetValue("DORMELIN_scenery_path")
        Log("        " & myNL2000Directory)
        ' GetValue returns an Object, so these fields get whatever string was stored by the
        ' options button, or Nothing when it was never set.
        myNL2000Options.WinterWonderlandActive = myRegistryKey.GetValue("Winter wonderland")
        myNL2000Options.XmasActive = myRegistryKey.GetValue("Xmas")
        Log("Load packages")
        ' Starts from an empty collection so that Count is 0, and the prompt below appears,
        ' whenever the folder or its InstallerData subfolder is missing.
        myPackages = New Collection
        If System.IO.Directory.Exists(myNL2000Directory) Then
            myPackagesPath = myNL2000Directory & "\nl2k_v4_InstallerData"
            If System.IO.Directory.Exists(myPackagesPath) Then
                readNL2000Packages(myPackagesPath)
            End If
        End If
        Log("Ask for install directory when no packages are found")
        ' No records means a first install: the remembered path is prefilled and the directory
        ' panel is shown.
        If myPackages.Count = 0 Then
            If myNL2000Directory <> "" Then
                TextBox_dormelin_directory.Text = myNL2000Directory
            End If
            changeUiState(myStates.SelectNl2000Dir)

            ' Waits by polling. dormelin_selected switches to AddPackagePopup, which hides this
            ' panel and ends the loop. DoEvents lets the panel's clicks run, Sleep keeps the loop
            ' from spinning, and myExit lets the exit button break out.
            While Panel_dormelin_directory.Visible
                If myExit Then
                    Exit Sub
                End If
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            End While

            ' The chosen path is stored even though dormelin_selected only recorded it, so the
            ' next start skips this prompt.
            myRegistryKey.SetValue("DORMELIN_scenery_path", myNL2000Directory)
            myPackagesPath = myNL2000Directory & "\nl2k_v4_InstallerData"
        End If

        Log("Package information folder")
        ' CreateDirectory also creates the chosen DORMELIN folder if it does not exist yet, since
        ' dormelin_selected only records the path.
        If Not System.IO.Directory.Exists(myPackagesPath) Then
            System.IO.Directory.CreateDirectory(myPackagesPath)
        End If

        Log("Read packages")
        ' Runs even when the records were already read above. readNL2000Packages replaces the
        ' collection, so the second read simply refreshes it.
        readNL2000Packages(myPackagesPath)

        Log("Show the result")
        showNL2000Packages()

    End Sub

    ''' <summary>
    ''' Positions controls from their design-time sizes and from each other, so the statements
    ''' depend on their order. For example, the form height comes from Button_donate.Top, and
    ''' afterwards Button_donate.Top is recomputed from that height.
    ''' </summary>
    Private Sub screenSizer()
        ' Dividing with "/" gives a Double that Visual Basic rounds to even when storing it in an
        ' Integer. A label 13 px high gives 6.5, which becomes 6; this value is the margin used
        ' around the panels.
        Dim myBalkHeight As Integer = Label_selectall.Height / 2

        Me.Top = 100
        Me.Left = 100
        ' Adds the exit button's top offset to its right edge, so the right margin equals the top
        ' margin.
        Me.Width = VE_ExitButton.Left + VE_ExitButton.Width + VE_ExitButton.Top

        ' The form ends 100 px below the donate button's design-time top.
        Me.Height = Button_donate.Top + 100

        PictureBox3.Top = PictureBox1.Height
        PictureBox4.Top = PictureBox1.Height

        PictureBox2.Top = PictureBox1.Height + PictureBox3.Height
        Label_Version.Visible = False

        Label_installing.Left = Label_installed_packages.Left
        Label_installed_packages.Top = PictureBox2.Top
        Label_installing.Top = PictureBox2.Top

        Label_options.Left = Label_installed_packages.Left
        Label_options.Top = Label_installed_packages.Top

        Dim myTop As Integer = Label_installed_packages.Top + Label_installed_packages.Height
        Dim myLeft As Integer = Label_installed_packages.Left
        Dim myPanelTop As Integer = myTop + 10
        Dim myPanelLeft As Integer = myLeft + 20

        Panel_firsttime.Left = myPanelLeft
        Panel_firsttime.Top = myPanelTop

        Panel_copyright.Left = myPanelLeft
        Panel_copyright.Top = myPanelTop

        Panel_dormelin_directory.Left = myPanelLeft
        Panel_dormelin_directory.Top = myPanelTop

        Panel_package_directory.Left = myPanelLeft
        Panel_package_directory.Top = myPanelTop

        Panel_packages.Left = myLeft + myBalkHeight
        Panel_packages.Top = myTop + myBalkHeight
        ' Panel_packages stops one margin above the select-all label, with another margin for its
        ' own offset. With the header bottom at 150, a margin of 6 and the label at 600, the top
        ' is 156 and the height is 600 - 156 - 12 = 432.
        Panel_packages.Height = Label_selectall.Top - Panel_packages.Top - myBalkHeight - myBalkHeight

        Panel_dormelin_options.Left = myLeft + myBalkHeight
        Panel_dormelin_options.Top = myTop + myBalkHeight
        Panel_dormelin_options.Height = Label_selectall.Top - Panel_dormelin_options.Top - myBalkHeight - myBalkHeight

        Button_AddPackage.Left = Button_uninstall.Left
        ' The uninstall button's left offset is reused as the vertical gap under PictureBox2, so
        ' the first button sits as far down as it is in.
        Button_AddPackage.Top = PictureBox2.Top + Button_AddPackage.Left

        ' The add-all button is stacked only when it is visible, and the buttons below follow it
        ' at 10 px gaps.
        If Button_AddAllPackages.Visible Then
            Button_AddAllPackages.Top = Button_AddPackage.Top + Button_AddPackage.Height + 10
            Button_options.Top = Button_AddAllPackages.Top + Button_AddAllPackages.Height + 10
        Else
            Button_options.Top = Button_AddPackage.Top + Button_AddPackage.Height + 10
        End If


        Button_uninstall.Top = Button_options.Top + Button_options.Height + 10

        Button_CheckNew.Left = Button_uninstall.Left
        Button_CheckNew.Top = Button_uninstall.Top + Button_uninstall.Height + 10


        ' Measured up from the new form height, so the donate button sits one version-label height
        ' plus one button height above the bottom edge.
        Button_donate.Top = Me.Height - Label_Version.Height - Button_uninstall.Height
        Button_website.Top = Button_donate.Top - Button_website.Height - 10

        ' The maximize and minimize buttons are both spaced by the minimize button's width, placed
        ' right to left from the exit button.
        VE_MaxButton.Left = VE_ExitButton.Left - VE_MinButton.Width
        VE_MaxButton.Top = VE_ExitButton.Top
        VE_MinButton.Left = VE_MaxButton.Left - VE_MinButton.Width
        VE_MinButton.Top = VE_ExitButton.Top

        VE_HelpButton.Left = VE_MinButton.Left - VE_HelpButton.Width - myBalkHeight
        VE_HelpButton.Top = VE_ExitButton.Top


        ' Draws a 1 px frame from three colored picture boxes on the left, right and bottom edges.
        ' There is no top edge, and each box is brought to front so other controls do not cover
        ' it.
        Dim myBorderSize As Integer = 1
        Dim myBorderColor As Color = Color.FromArgb(84, 86, 128)

        Dim myLeftPictureBox As New PictureBox
        myLeftPictureBox.Height = Me.Height
        myLeftPictureBox.Width = myBorderSize
        myLeftPictureBox.Top = 0
        myLeftPictureBox.Left = 0
        myLeftPictureBox.BackColor = myBorderColor

        Dim myRightPictureBox As New PictureBox
        myRightPictureBox.Height = Me.Height
        myRightPictureBox.Width = myBorderSize
        myRightPictureBox.Top = 0
        myRightPictureBox.Left = Me.Width - myBorderSize
        myRightPictureBox.BackColor = myBorderColor

        Dim myBottomPictureBox As New PictureBox
        myBottomPictureBox.Height = myBorderSize
        myBottomPictureBox.Width = Me.Width
        myBottomPictureBox.Top = Me.Height - myBorderSize
        myBottomPictureBox.Left = 0
        myBottomPictureBox.BackColor = myBorderColor

        Me.Controls.Add(myLeftPictureBox)
        Me.Controls.Add(myRightPictureBox)
        Me.Controls.Add(myBottomPictureBox)
        myLeftPictureBox.BringToFront()
        myRightPictureBox.BringToFront()
        myBottomPictureBox.BringToFront()

        ' The label itself is hidden. DrawLabel paints this text onto the header picture instead.
        Label_Version.Text = myVersionText

        DrawLabel()
    End Sub
    ''' <summary>
    ''' Describes nine simulator variants in turn. Each has its data folder under ApplicationData,
    ''' its main config file name, its scenery config under CommonApplicationData, a saved-flight
    ''' folder under Documents and a registry key. Only those that FindFlightSimulator accepts are
    ''' added, in this order, and later per-simulator loops keep that order.
    ''' </summary>
    Private Sub findFlightsimulatorSoftware()
        Log("Find MyDocuments")
        Dim MyDocuments = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Log("        " + MyDocuments)
        Dim fs1 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.FSX)
        fs1.DataPath = ApplicationData & "\Microsoft\FSX"
        fs1.FsCfgFileName = "fsx.CFG"
        fs1.SceneryCfgFileName = CommonApplicationData & "\Microsoft\FSX\Scenery.CFG"
        fs1.SavedFlightPath = MyDocuments & "\Flight Simulator X Files"
        fs1.RegistryKeyName = "SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\10.0"
        If FindFlightSimulator(fs1) Then
            myFlightSimulators.Add(fs1)
        End If

        Dim fs2 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.FSX_SE)
        fs2.DataPath = ApplicationData & "\Microsoft\FSX-SE"
        fs2.FsCfgFileName = "fsx_se.CFG"
        fs2.SceneryCfgFileName = CommonApplicationData & "\Microsoft\FSX-SE\Scenery.CFG"
        fs2.SavedFlightPath = MyDocuments & "\Flight Simulator X - Steam Edition Files"
        fs2.RegistryKeyName = "SOFTWARE\Microsoft\Microsoft Games\Flight Simulator - Steam Edition\10.0"
        If FindFlightSimulator(fs2) Then
            myFlightSimulators.Add(fs2)
        End If

        Dim fs3 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.ESP)
        fs3.DataPath = ApplicationData & "\Microsoft\ESP"
        fs3.FsCfgFileName = "esp.CFG"
        fs3.SceneryCfgFileName = CommonApplicationData & "\Microsoft\ESP\Scenery.CFG"
        fs3.SavedFlightPath = MyDocuments & "\ESP Files"
        fs3.RegistryKeyName = "SOFTWARE\Microsoft\Microsoft ESP\1.0"
        If FindFlightSimulator(fs3) Then
            myFlightSimulators.Add(fs3)
        End If

        Dim fs4 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.P3D_v1)
        fs4.DataPath = ApplicationData & "\Lockheed Martin\Prepar3D"
        fs4.FsCfgFileName = "prepar3d.CFG"
        fs4.SceneryCfgFileName = CommonApplicationData & "\Lockheed Martin\Prepar3D\Scenery.CFG"
        fs4.SavedFlightPath = MyDocuments & "\Prepar3D Files"
        fs4.RegistryKeyName = "SOFTWARE\LockheedMartin\Prepar3D"
        If FindFlightSimulator(fs4) Then
            myFlightSimulators.Add(fs4)
        End If

        Dim fs5 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.P3D_v2)
        fs5.DataPath = ApplicationData & "\Lockheed Martin\Prepar3D v2"
        fs5.FsCfgFileName = "prepar3d.CFG"
        fs5.SceneryCfgFileName = CommonApplicationData & "\Lockheed Martin\Prepar3D v2\Scenery.CFG"
        fs5.SavedFlightPath = MyDocuments & "\Prepar3D v2 Files"
        fs5.RegistryKeyName = "SOFTWARE\Lockheed Martin\Prepar3D v2"
        If FindFlightSimulator(fs5) Then
            myFlightSimulators.Add(fs5)
        End If

        Dim fs6 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.P3D_v3)
        fs6.DataPath = ApplicationData & "\Lockheed Martin\Prepar3D v3"
        fs6.FsCfgFileName = "prepar3d.CFG"
        fs6.SceneryCfgFileName = CommonApplicationData & "\Lockheed Martin\Prepar3D v3\Scenery.CFG"
        fs6.SavedFlightPath = MyDocuments & "\Prepar3D v3 Files"
        fs6.RegistryKeyName = "SOFTWARE\Lockheed Martin\Prepar3D v3"
        If FindFlightSimulator(fs6) Then
            myFlightSimulators.Add(fs6)
        End If

        Dim fs7 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.P3D_v4)
        fs7.DataPath = ApplicationData & "\Lockheed Martin\Prepar3D v4"
        fs7.FsCfgFileName = "prepar3d.CFG"
        fs7.SceneryCfgFileName = CommonApplicationData & "\Lockheed Martin\Prepar3D v4\Scenery.CFG"
        fs7.SavedFlightPath = MyDocuments & "\Prepar3D v4 Files"
        fs7.RegistryKeyName = "SOFTWARE\Lockheed Martin\Prepar3D v4"
        If FindFlightSimulator(fs7) Then
            myFlightSimulators.Add(fs7)
        End If


        Dim fs8 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.P3D_v5)
        fs8.DataPath = ApplicationData & "\Lockheed Martin\Prepar3D v5"
        fs8.FsCfgFileName = "prepar3d.CFG"
        fs8.SceneryCfgFileName = CommonApplicationData & "\Lockheed Martin\Prepar3D v5\Scenery.CFG"
        fs8.SavedFlightPath = MyDocuments & "\Prepar3D v5 Files"
        fs8.RegistryKeyName = "SOFTWARE\Lockheed Martin\Prepar3D v5"
        If FindFlightSimulator(fs8) Then
            myFlightSimulators.Add(fs8)
        End If

        Dim fs9 As New DORMELIN_flight_simulator(DORMELIN_enums.FLIGHT_SIMULATORS.FSW)
        fs9.DataPath = ApplicationData & "\Dovetail Games\FSW"
        fs9.FsCfgFileName = "FSW.CFG"
        fs9.SceneryCfgFileName = CommonApplicationData & "\Dovetail Games\FSW\Scenery.CFG"
        fs9.SavedFlightPath = MyDocuments & "\Flight Sim World"
        fs9.RegistryKeyName = "SOFTWARE\Dovetail Games\Flight Sim World\1.0"
        If FindFlightSimulator(fs9) Then
            myFlightSimulators.Add(fs9)
        End If

        ' Application.Exit only asks the message loop to end, so Init still checks the count
        ' itself before doing anything more.
        If myFlightSimulators.Count = 0 Then
            MsgBox("Unable to locate Microsoft Flightsimulator", MsgBoxStyle.OkOnly, "DORMELIN installer")
            Application.Exit()
        End If


    End Sub
    ''' <summary>
    ''' Checks in this order and stops at the first miss: data folder, config file inside it,
    ''' scenery config file. It then loads the scenery config handler and looks for AppPath under
    ''' LocalMachine, then under CurrentUser. It returns True only when that AppPath folder exists,
    ''' and sets the simulator's handler and ExePath along the way.
    ''' </summary>
    Private Function FindFlightSimulator(ByVal fs As DORMELIN_flight_simulator) As Boolean
        Log("Find " + fs.SimulatorType.ToString)
        Log("        DataPath: " + fs.DataPath)
        If System.IO.Directory.Exists(fs.DataPath) Then
            Log("                Found, OK")
        Else
            Log("                Not Found")
            Return False
        End If

        Dim myFile As String = fs.DataPath & "\" & fs.FsCfgFileName
        Log("        CfgFile: " + myFile)
        If System.IO.File.Exists(myFile) Then
            Log("                Found, OK")
        Else
            Log("                Not Found")
            Return False
        End If
        Log("        Scenery: " + fs.SceneryCfgFileName)
        If System.IO.File.Exists(fs.SceneryCfgFileName) Then
            Log("                Found, OK")
        Else
            Log("                Not Found")
            Return False
        End If

        Log("        RegKey: " + fs.RegistryKeyName)
        ' The handler is built and loaded before the registry check, so a simulator rejected below
        ' still keeps a loaded handler in its object, even though it is never added to the list.
        fs.SceneryCfgHandler = New FS_SceneryCfg_Handler(fs.SimulatorType, myKnownPackages)
        fs.SceneryCfgHandler.Load(fs.SceneryCfgFileName)

        Dim myRegistryKey As Microsoft.Win32.RegistryKey
        myRegistryKey = Microsoft.Win32.Registry.LocalMachine
        myRegistryKey = myRegistryKey.OpenSubKey(fs.RegistryKeyName)
        If Not IsNothing(myRegistryKey) Then
            Log("                Found in LocalMachine, OK")
            ' Double backslashes are collapsed and null characters removed, because registry
            ' strings can carry them. "C:\\Sim\\" becomes "C:\Sim\".
            fs.ExePath = Replace(CStr(myRegistryKey.GetValue("AppPath")), "\\", "\")
            ' An empty AppPath falls through to the CurrentUser lookup. An AppPath that names a
            ' missing folder returns False at once, without trying CurrentUser.
            If fs.ExePath <> "" Then
                fs.ExePath = fs.ExePath.Replace(vbNullChar, "")
                If fs.ExePath <> "" Then
                    Log("        ExecPath: " + fs.ExePath)
                    If System.IO.Directory.Exists(fs.ExePath) Then
                        Log("                Found, OK")
                        Return True
                    Else
                        Log("                Not Found")
                        Return False
                    End If
                End If
            End If
        End If
        myRegistryKey = Microsoft.Win32.Registry.CurrentUser
        myRegistryKey = myRegistryKey.OpenSubKey(fs.RegistryKeyName)
        If Not IsNothing(myRegistryKey) Then
            Log("                Found in CurrentUser, OK")
            fs.ExePath = Replace(CStr(myRegistryKey.GetValue("AppPath")), "\\", "\")
            If fs.ExePath <> "" Then
                fs.ExePath = fs.ExePath.Replace(vbNullChar, "")
                If fs.ExePath <> "" Then
                    Log("        ExecPath: " + fs.ExePath)
                    If System.IO.Directory.Exists(fs.ExePath) Then
                        Log("                Found, OK")
                        Return True
                    Else
                        Log("                Not Found")
                        Return False
                    End If
                End If
            End If
        End If

        ' Reached when neither hive has the key, or when both give an empty AppPath.
        Log("                Not Found")
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds myPackages from every ".nl2" file in the folder, keeping a record only when its
    ''' read succeeds, and sets its FileName to the file it came from. For each detected simulator
    ''' the package supports, the simulator's scenery config says whether the area is active. Errors
    ''' on one file are logged and that file is skipped, and conflict flags are recomputed at the
    ''' end.
    ''' </summary>
    Private Sub readNL2000Packages(ByVal packagesPath As String)
        Log("readNL2000Packages")
        myPackages = New Collection
        Log("Read packages")
        For Each myFile In System.IO.Directory.GetFiles(packagesPath)
            ' The extension check is an ordinal string comparison, so a file ending in ".NL2" in
            ' upper case is not read.
            If System.IO.Path.GetExtension(myFile) = ".nl2" Then
                Try
                    Log("Read package file=" + myFile)
                    Dim myNewPackage As New DORMELIN_scenery_package
                    myNewPackage.readPackage(myFile, True)
                    If Not myNewPackage.FailedToRead Then
                        Log("        Package read")
                        myNewPackage.FileName = myFile
                        If myPackages.Contains(myNewPackage.Name) Then
                            myPackages.Add(myNewPackage, myNewPackage.Name)
                        Else
                            myPackages.Add(myNewPackage, myNewPackage.Name & Now.ToString)
                        End If
                        For Each myFs In myFlightSimulators
                            If myNewPackage.SimulatorData(myFs.SimulatorType).SimulatorSupported Then
                                ' IsActive on the simulator object is a nullable scratch value,
                                ' reused for each package. No value means the area is not listed
                                ' in that scenery config, and the package is then marked active.
                                myFs.IsActive = myFs.SceneryCfgHandler.getActive(myNewPackage.Name, myNewPackage.Title)
                                If Not myFs.IsActive.HasValue Then
                                    myFs.IsActive = True
                                End If
                                myNewPackage.SimulatorData(myFs.SimulatorType).IsActive = myFs.IsActive.Value
                            End If
                        Next
                    Else
                        Log("Failed to read package")
                    End If
                Catch exc As Exception
                    Log("Exception: " + exc.ToString, True)
                End Try

            End If
        Next
        Log("Find conflicts")
        FindConflicts()
    End Sub
    ''' <summary>
    ''' First clears the conflict flags and sets them again for each known conflict pair. It then
    ''' sets WarningPrerequired on every package and clears it when any other package's Title, or
    ''' Name if the title is empty, satisfies any one of its comma-separated parts. With Prerequired
    ''' "A,B", finding A alone already clears the warning.
    ''' </summary>
    Private Sub FindConflicts()
        Log("FindConflicts")
        ResetConflicts()
        For Each knownConflict In myKnownPackageConflicts.KnownConflicts
            FindConflict(knownConflict)
        Next

        For Each myPackage1 As DORMELIN_scenery_package In myPackages
            Try
                Log("check pre-requirements " & myPackage1.Name)
                myPackage1.WarningPrerequired = True

                ' Splitting an empty string gives one empty element, so the test below is how "no
                ' prerequisites" is recognized.
                Dim myPrereqParts() = myPackage1.Prerequired.Split(",")
                If myPrereqParts(0) <> "" Then
                    For t = 0 To myPrereqParts.Length - 1
                        For Each myPackage2 As DORMELIN_scenery_package In myPackages
                            ' A package never satisfies its own prerequisite; names are compared
                            ' without regard to case.
                            If myPackage1.Name.ToLower <> myPackage2.Name.ToLower Then
                                If myPackage2.Title <> "" Then


                                    If CheckPreRequirement(myPackage2.Title, myPrereqParts(t)) Then
                                        myPackage1.WarningPrerequired = False
                                    End If
                                Else
                                    If CheckPreRequirement(myPackage2.Name, myPrereqParts(t)) Then
                                        myPackage1.WarningPrerequired = False
                                    End If
                                End If 'title = ""
                            End If 'not the same package
                        Next 'package 2
                    Next 'prerequires parts
                Else 'prerequired = ""
                    myPackage1.WarningPrerequired = False
                End If
            Catch exc As Exception
                Log("Exception: " + exc.ToString, True)
                myPackage1.WarningPrerequired = False
            End Try

        Next
    End Sub

    ''' <summary>
    ''' Clears WarningConflict and the per-simulator Warning flags.
    ''' </summary>
    Private Sub ResetConflicts()
        For Each myPackage As DORMELIN_scenery_package In myPackages
            myPackage.WarningConflict = False
            ' Walks every value of the simulator enum, not just the detected simulators, so flags
            ' for simulators that are not installed are cleared as well.
            For Each myFs As DORMELIN_enums.FLIGHT_SIMULATORS In [Enum].GetValues(GetType(DORMELIN_enums.FLIGHT_SIMULATORS))
                myPackage.SimulatorData(myFs).Warning = False
            Next
        Next
    End Sub

    ''' <summary>
    ''' Marks a conflict for each pair of different records where the first's lower-cased file name
    ''' contains package1 and the second's contains package2. Only simulators where both are active
    ''' get a per-simulator Warning, and both records get WarningConflict. The file names are
    ''' lower-cased and the conflict texts are not, so a conflict text with upper-case letters never
    ''' matches.
    ''' </summary>
    Private Sub FindConflict(ByVal conflict As DORMELIN_KnownPackageConflict)
        Log("Find conflict between " & conflict.package1 & " and " & conflict.package2)
        For Each myPack1 As DORMELIN_scenery_package In myPackages
            If myPack1.FileName.ToLower.Contains(conflict.package1) Then
                For Each myPack2 As DORMELIN_scenery_package In myPackages
                    If myPack2.FileName.ToLower.Contains(conflict.package2) Then
                        ' Comparing full file names keeps a record from conflicting with itself
                        ' when one file name contains both texts.
                        If myPack1.FileName <> myPack2.FileName Then
                            ' Every enum value is tested, and a simulator that is not installed
                            ' normally has neither side active.
                            For Each fs As DORMELIN_enums.FLIGHT_SIMULATORS In [Enum].GetValues(GetType(DORMELIN_enums.FLIGHT_SIMULATORS))
                                If myPack1.SimulatorData(fs).IsActive And
                               myPack2.SimulatorData(fs).IsActive Then
                                    myPack1.SimulatorData(fs).Warning = True
                                    myPack2.SimulatorData(fs).Warning = True
                                    myPack1.WarningConflict = True
                                    myPack2.WarningConflict = True
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch. Library warnings go at the top, then one control per package
    ''' in ascending priority from 1 to 250; a package whose priority falls outside that range gets
    ''' no control. Controls are stacked through myTop, and Timer2 gives the panel focus after 100
    ''' ms.
    ''' </summary>
    Private Sub showNL2000Packages()

        myTop = 0
        myUcs = New Collection

        changeUiState(myStates.ShowPackages)
        Panel_packages.Controls.Clear()
        ShowLibraryWarnings()
        ' Scans every package for every priority, so packages with the same priority appear in
        ' collection order.
        For i = 1 To 250
            For Each myPackage As DORMELIN_scenery_package In myPackages
                If myKnownPackages.getPriority(System.IO.Path.GetFileName(myPackage.FileName)) = i Then
                    Dim myControl As New PELVETIX_Installer_package_control
                    myControl.flightSimulators = myFlightSimulators
                    myControl.Package = myPackage
                    Panel_packages.Controls.Add(myControl)
                    myUcs.Add(myControl)
                    myControl.Top = myTop
                    ' Checkbox changes go to SetStateRequest, which updates the scenery config and
                    ' re-saves the record. Selection events only bring the list state back.
                    AddHandler myControl.CheckBoxChanged, AddressOf SetStateRequest
                    AddHandler myControl.Selected, AddressOf SelectRequest
                    AddHandler myControl.Deselected, AddressOf DeselectRequest

                    If myExperimentalMode Then
                        myControl.setSmallControl()
                        myControl.Width = 398
                        Panel_packages.Width = 400
                    Else
                        ' A control grows to its content height plus 10 only when the content
                        ' would come within 11 px of its bottom edge.
                        If myControl.usercontrolsHeight > myControl.Height - 11 Then
                            myControl.Height = myControl.usercontrolsHeight + 10
                        End If
                    End If
                    ' Subtracting 1 overlaps neighbouring controls by one pixel, so their borders
                    ' merge into a single line.
                    myTop += myControl.Height - 1

                    If myPackage.Name.ToLower.Contains("lights_upgrade") Then
                        MessageBox.Show("The nl2k_V4_lights_upgrade package is obsolete, please remove this package.")
                    End If
                End If
            Next
        Next

        ' An empty list shows the "empty" label about 200 px in from the list title and hides the
        ' select-all label.
        If myPackages.Count = 0 Then
            Label_empty.Visible = True
            Label_empty.Top = Label_installed_packages.Top + 200
            Label_empty.Left = Label_installed_packages.Left + 200
            Label_selectall.Visible = False
        End If

        ' The one-shot Timer2 focuses the panel after the rebuild has settled, so the mouse wheel
        ' scrolls the new list.
        mySelectAll = False
        Timer2.Interval = 100
        Timer2.Start()

    End Sub

    ''' <summary>
    ''' First finds whether a library package is installed at or above each required version,
    ''' matching by title prefix per major version. Then, for each detected simulator, it adds one
    ''' warning control when the library that simulator type needs is missing. The six types listed
    ''' need the v4 libraries, the one tested next needs v5, and any other type gets no warning.
    ''' </summary>
    Private Sub ShowLibraryWarnings()
        Dim myLibrary4Name As String = "DORMELIN v4.11 libraries"
        Dim myLibrary5Name As String = "DORMELIN v5.01 libraries"
        Dim myLibrary4Required As Double = 4.11
        Dim myLibrary5Required As Double = 5.01

        Dim myLibrary4Found As Boolean = False
        Dim myLibrary5Found As Boolean = False


        ' Only titles that exist and contain "libraries" are considered; a package with no title
        ' is never counted as a library.
        For Each pack As DORMELIN_scenery_package In myPackages
            If Not pack.Title Is Nothing Then
                If pack.Title.Contains("libraries") Then
                    ' Matches the first twelve characters, "DORMELIN v4." or "DORMELIN v5.", so a
                    ' library's version is only checked against its own major version.
                    If pack.Title.StartsWith(myLibrary4Name.Substring(0, 12)) Then
                        ' getVersion takes the text from "4." to the next space, so "DORMELIN
                        ' v4.11 libraries" gives 4.11, which meets 4.11. A title "DORMELIN v4.09
                        ' libraries" gives 4.09 and leaves the flag False.
                        If getVersion(pack) >= myLibrary4Required Then
                            myLibrary4Found = True
                        End If
                    End If
                    If pack.Title.StartsWith(myLibrary5Name.Substring(0, 12)) Then
                        If getVersion(pack) >= myLibrary5Required Then
                            myLibrary5Found = True
                        End If
                    End If
                End If
            End If
        Next
        ' One warning is added per detected simulator, so two simulators that need the same
        ' missing library show two warnings.
        For Each Fs As DORMELIN_flight_simulator In myFlightSimulators
            If Fs.SimulatorType = DORMELIN_enums.FLIGHT_SIMULATORS.ESP Or
                Fs.SimulatorType = DORMELIN_enums.FLIGHT_SIMULATORS.FSW Or
                Fs.SimulatorType = DORMELIN_enums.FLIGHT_SIMULATORS.FSX Or
                Fs.SimulatorType = DORMELIN_enums.FLIGHT_SIMULATORS.FSX_SE Or
                Fs.SimulatorType = DORMELIN_enums.FLIGHT_SIMULATORS.P3D_v1 Or
                Fs.SimulatorType = DORMELIN_enums.FLIGHT_SIMULATORS.P3D_v3 Then
                If Not myLibrary4Found Then
                    Dim myWarning As New NL2000V4_LibraryWarning
                    myWarning.SetText("Warning: You need to install " & myLibrary4Name &
                                  " or higher for " & Fs.SimulatorType.ToString.Replace("FLIGHT_SIMULATORS.", ""))
                    Panel_packages.Controls.Add(myWarning)
                    myWarning.Top = myTop
                    ' Like the package controls the warning overlaps by one pixel, and then 2 px
                    ' are added as a gap.
                    myTop += myWarning.Height - 1 + 2
                End If
            End If
            If Fs.SimulatorType = DORMELIN_enums.FLIGHT_SIMULATORS.P3D_v4 Then
                If Not myLibrary5Found Then
                    Dim myWarning As New NL2000V4_LibraryWarning
                    myWarning.SetText("Warning: You need to install " & myLibrary5Name &
                                  " or higher for " & Fs.SimulatorType.ToString.Replace("FLIGHT_SIMULATORS.", ""))
                    Panel_packages.Controls.Add(myWarning)
                    myWarning.Top = myTop
                    myTop += myWarning.Height - 1 + 2
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Returns True as soon as one package has WarningConflict, and False for an empty collection.
    ''' </summary>
    Private Function CheckWarnings() As Boolean
        Dim myWarningsFound As Boolean = False
        For Each myPackage As DORMELIN_scenery_package In myPackages
            If myPackage.WarningConflict Then
                myWarningsFound = True
                Exit For
            End If
        Next
        Return myWarningsFound
    End Function
    ''' <summary>
    ''' Takes one of two paths. Update packages and packages without a Bmp only lose their record
    ''' file, after one named update restores its backed-up files; the list is then re-read and
    ''' redrawn. Any other package is refused if another package names it as a prerequisite;
    ''' otherwise its files, its area folder and its scenery config entries are removed.
    ''' </summary>
    Private Sub Uninstallrequest(ByVal Package As DORMELIN_scenery_package)
        If Package.IsUpdatePackage Or
            Package.Bmp Is Nothing Then
            If Package.IsUpdatePackage Then
                Log("Restoring original package files")
                ' Undoes what installPackage backed up for this one update. For every package with
                ' "fotoscenery" in its name whose backup folder exists, the current .agn files in
                ' the texture folder are deleted and the backed-up ones copied back.
                If Package.Name = "DORMELIN v4.09 autogen-upgrade" Then
                    Log("Restoring original package files " & System.IO.Path.GetFileName(Package.FileName))
                    For Each myPack As DORMELIN_scenery_package In myPackages
                        If myPack.Name.ToLower.Contains("fotoscenery") Then
                            Log("    Checking " & myPack.Name)
                            Dim myDir As String = myNL2000Directory & "\" & myPack.DestDir & "\" & "texture"
                            Dim myBackupDir As String = myDir & "\autogen_upgrade_4.09_backup"
                            If System.IO.Directory.Exists(myBackupDir) Then
                                Log("    Found " & myBackupDir)

                                ' The current files are deleted first because File.Copy without
                                ' overwrite fails when the target already exists.
                                For Each myFile As String In System.IO.Directory.GetFiles(myDir)
                                    If System.IO.Path.GetExtension(myFile) = ".agn" Then
                                        System.IO.File.Delete(myFile)
                                    End If
                                Next

                                For Each myFile As String In System.IO.Directory.GetFiles(myBackupDir)
                                    If System.IO.Path.GetExtension(myFile) = ".agn" Then
                                        System.IO.File.Copy(myFile, myDir & "\" & System.IO.Path.GetFileName(myFile))
                                    End If
                                Next
                                Try
                                    ' If the backup folder cannot be removed, the restored files
                                    ' stay in place and the error is ignored.
                                    System.IO.Directory.Delete(myBackupDir, True)
                                Catch ex As Exception
                                End Try
                                Log("        Files restored")
                            End If
                        End If
                    Next
                End If
            End If ' update package
            ' Deleting the record is the whole uninstall on this path; re-reading makes the list
            ' match the disk again.
            System.IO.File.Delete(Package.FileName)
            readNL2000Packages(myPackagesPath)
            showNL2000Packages()
        Else
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' check pre-requirements
            Dim myWarningText As String = ""
            ' For every other package, each comma-separated prerequisite is compared with this
            ' package's Name and with its Title. Each hit appends that package to the refusal
            ' text. A package "DORMELIN v4.11 libraries" is reported when another requires
            ' "DORMELIN v4.09 libraries", through the library-version rule in CheckPreRequirement.
            For Each myCheckPack As DORMELIN_scenery_package In myPackages
                If myCheckPack.Name <> Package.Name Then
                    Try
                        Dim myPrereqParts() = myCheckPack.Prerequired.Split(",")
                        If myPrereqParts(0) <> "" Then
                            For t = 0 To myPrereqParts.Length - 1
                                Dim myIsRequired As Boolean = False
                                If CheckPreRequirement(Package.Name, myPrereqParts(t)) Then
                                    myIsRequired = True
                                End If
                                If Not IsNothing(Package.Title) Then
                                    If CheckPreRequirement(Package.Title, myPrereqParts(t)) Then
                                        myIsRequired = True
                                    End If
                                End If
                                ' One dependant is listed once for each of its parts that matches,
                                ' so it can appear more than once.
                                If myIsRequired Then
                                    If myWarningText = "" Then

                                        If Not IsNothing(Package.Title) Then
                                            myWarningText = "Unable to uninstall  """ & Package.Title & """." &
                                                vbCrLf & "Package is required for:" & vbCrLf
                                        Else
                                            myWarningText = "Unable to uninstall  """ & Package.Name & """." &
                                                vbCrLf & "Package is required for:" & vbCrLf
                                        End If
                                    End If

                                    If Not IsNothing(myCheckPack.Title) Then
                                        myWarningText = myWarningText & "  " & myCheckPack.Title & vbCrLf
                                    Else
                                        myWarningText = myWarningText & "  " & myCheckPack.Name & vbCrLf
                                    End If
                                End If
                            Next
                        End If 'prerequired <> ""
                    Catch ex As Exception
                    End Try
                End If
            Next

            Me.Cursor = Cursors.Default
            Application.DoEvents()

            ' Any dependant found stops the uninstall before a single file is touched.
            If myWarningText <> "" Then
                MsgBox(myWarningText, MsgBoxStyle.OkOnly, "DORMELIN installer")
                Exit Sub
            End If


            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Removes the package's files using the simulator list. The record is not re-read
            ' here; the uninstall button re-reads after each call.
            Package.uninstallPackage(myFlightSimulators)

            Dim myAreaDir As String = System.IO.Path.Combine(myNL2000Directory, Package.DestDir)
            If System.IO.Directory.Exists(myAreaDir) Then
                Try
                    ' Area folder removal is best-effort; a failure leaves the folder in place and
                    ' the uninstall goes on.
                    System.IO.Directory.Delete(myAreaDir, True)
                Catch ex As Exception
                    'maybe shortcuts
                End Try
            End If
            ' The area is removed by name from every detected simulator's scenery config, whether
            ' or not it was active there.
            For Each myfs As DORMELIN_flight_simulator In myFlightSimulators
                myfs.SceneryCfgHandler.deleteArea(Package.Name)
            Next

            Me.Cursor = Cursors.Default
            Application.DoEvents()

        End If
    End Sub

    ''' <summary>
    ''' Selecting and deselecting only bring back the list state and the panel focus; the mouse
    ''' button is not used.
    ''' </summary>
    Private Sub SelectRequest(ByVal Sender As PELVETIX_Installer_package_control,
                              ByVal button As MouseButtons)
        changeUiState(myStates.ShowPackages)
        Panel_packages.Focus()
    End Sub
    ''' <summary>
    ''' Same as SelectRequest, so the list buttons stay visible after a click on a control.
    ''' </summary>
    Private Sub DeselectRequest(ByVal Sender As PELVETIX_Installer_package_control,
                                ByVal button As MouseButtons)
        changeUiState(myStates.ShowPackages)
        Panel_packages.Focus()
    End Sub
    ''' <summary>
    ''' Runs when a per-simulator checkbox changes. If the area is not in that simulator's
    ''' scenery.cfg yet, the whole DORMELIN set is applied; otherwise only this area is switched. The
    ''' record is then saved with the new flags and warnings are recomputed. With no simulator, it
    ''' only saves and recomputes.
    ''' </summary>
    Private Sub SetStateRequest(ByVal package As DORMELIN_scenery_package,
                                ByVal flightSimulator As DORMELIN_flight_simulator,
                                ByVal newValue As Boolean)
        If Not IsNothing(flightSimulator) Then
            If Not flightSimulator.SceneryCfgHandler.getActive(package.Name, package.Title).HasValue Then
                flightSimulator.SceneryCfgHandler.applyDORMELIN(myPackages, myNL2000Directory)
            Else
                flightSimulator.SceneryCfgHandler.activateArea(package,
                                                          package.SimulatorData(flightSimulator.SimulatorType).IsActive,
                                                          myNL2000Directory)
            End If
        End If

        ' The target path is rebuilt from myPackagesPath and the base file name, so the record is
        ' written into InstallerData whatever folder FileName points to.
        package.savePackage(myPackagesPath & "\" & System.IO.Path.GetFileName(package.FileName), False, 0)
        FindConflicts()
    End Sub

    Private Sub Button_AddPackage_Click(sender As Object, e As EventArgs) Handles Button_AddPackage.Click
        addPackage()
    End Sub
    ''' <summary>
    ''' Shows a multi-select file dialog. The chosen files are installed from priority 250 down to
    ''' 1, the reverse of display order, with winter mode turned off for the duration. Cancelling
    ''' only brings back the list. Afterwards the options are applied again and the list is re-read
    ''' and redrawn.
    ''' </summary>
    Private Sub addPackage()
        changeUiState(myStates.AddPackagePopup)
        Dim newPackages As New Collection
        With OpenFileDialog1
            .Filter = "DORMELIN scenery package (*.nl2)|*.nl2|All files (*.*)|*.*"
            .FileName = ""
            .Multiselect = True
            .Title = "Add DORMELIN scenery package"
        End With
        Dim myfilename As String
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            For i = 0 To OpenFileDialog1.FileNames.Length - 1
                newPackages.Add(OpenFileDialog1.FileNames(i))
            Next

            ' A file whose priority falls outside 1 to 250 matches no pass of the loop below and
            ' is never installed.
            If newPackages.Count > 0 Then
                Dim myPriority As Integer

                ' Winter wonderland is turned off while installing, so package files land beside
                ' the summer set of .bgl names. The saved value is put back and applied
                ' afterwards.
                Dim myWinterWonderlandActive = myNL2000Options.WinterWonderlandActive
                If myNL2000Options.WinterWonderlandActive = "1" Then
                    myNL2000Options.WinterWonderlandActive = "0"
                    ApplyOptions()
                End If

                ' Higher numbers install first. Files with priority 30 and 5 install in that
                ' order, and files with equal priority keep the order in which they were selected.
                For myPriority = 250 To 1 Step -1
                    For Each myfilename In newPackages
                        If myKnownPackages.getPriority(System.IO.Path.GetFileName(myfilename)) = myPriority Then
                            If checkTreePackages(myfilename) Then
                                Try
                                    ' One failing file shows its exception and the loop goes on
                                    ' with the rest.
                                    installPackage(myfilename, False)
                                Catch exc As Exception
                                    Log(exc.ToString, True)
                                    MessageBox.Show(exc.ToString)
                                End Try
                            End If
                        End If
                    Next
                Next

                ' ApplyOptions runs even when winter mode was off, which is harmless because every
                ' rename is skipped when its source file is missing.
                myNL2000Options.WinterWonderlandActive = myWinterWonderlandActive
                ApplyOptions()
                readNL2000Packages(myPackagesPath)
                showNL2000Packages()
            End If
        Else
            changeUiState(myStates.ShowPackages)
        End If
    End Sub

    ''' <summary>
    ''' Any file name containing "tree", in any case, is skipped with a notice; every other name
    ''' passes.
    ''' </summary>
    Private Function checkTreePackages(filename As String) As Boolean
        Dim hasResampleV4 As Boolean = True

        For Each myPack As DORMELIN_scenery_package In myPackages
            If myPack.FileName.ToLower.Contains("resample") AndAlso
                Not myPack.FileName.ToLower.Contains("_v4_") Then
                hasResampleV4 = True
                Exit For
            End If
        Next

        If hasResampleV4 AndAlso filename.ToLower.Contains("tree") Then
            MessageBox.Show("The installed resample packages doesn't need any tree upgrade, package """ &
                            filename & """ will be skipped.")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads the package from the source file and checks the minimum installer version. A normal
    ''' package is then checked against downgrades and against all of its prerequisites, while an
    ''' update package only looks up its installed counterpart. The old install is removed, the
    ''' package installs with a progress bar, and the record is saved into InstallerData and added
    ''' to myPackages. skipmessages suppresses the refusal boxes during batch installs.
    ''' </summary>
    Private Sub installPackage(ByVal filename As String, ByVal skipmessages As Boolean)
        myPackage = New DORMELIN_scenery_package
        myPackage.readPackage(filename, True)

        If myPackage.Name.Contains("DORMELIN v4.0 libraries") Or myPackage.Name.Contains("DORMELIN v5.0 libraries") Then
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ApplyFsAutogenXmlChanges()
        End If

        ' Each simulator's current active state is saved before the old area is deleted, so a
        ' reinstall keeps whether the area was enabled. No value means the area was not listed.
        For Each myFs In myFlightSimulators
            myFs.TmpActive = myFs.SceneryCfgHandler.getActive(myPackage.Name, myPackage.Title)
        Next
        Dim myPackInstallerOk As Boolean = False
        ' An empty MinInstallerVersion accepts the package without a check.
        If myPackage.MinInstallerVersion <> "" Then
            ' Needs an exact match including the "V4.0." prefix. "V4.0.98" matches at u = 98,
            ' while "4.0.98" or "V4.0.0" never matches and refuses the package.
            For u = 1 To myVersion
                If myPackage.MinInstallerVersion = "V4.0." & u Then
                    myPackInstallerOk = True
                    Exit For
                End If
            Next
        Else
            myPackInstallerOk = True
        End If
        If Not myPackInstallerOk Then

            Me.Cursor = Cursors.Default
            If Not skipmessages Then
                MsgBox("You need DORMELIN V4.0 installer version " & myPackage.MinInstallerVersion & " or later, to install this package.")
            End If
            Exit Sub
        Else


            Dim myPriority As Integer = myKnownPackages.getPriority(System.IO.Path.GetFileName(filename))

            Dim myPrereqParts() = myPackage.Prerequired.Split(",")
            ' One flag per prerequisite part, all False at the start. An empty Prerequired still
            ' gives one part, which the test below ignores.
            Dim prereqFound(myPrereqParts.Length - 1) As Boolean
            Dim instPackage As DORMELIN_scenery_package = Nothing
            ' Update packages skip both the downgrade and the prerequisite checks.
            If Not myPackage.IsUpdatePackage Then

                For Each myCheckPack As DORMELIN_scenery_package In myPackages
                    ' Names are compared with case, so the same package under a different letter
                    ' case is treated as a different package.
                    If myCheckPack.Name = myPackage.Name Then
                        ' same package
                        If getVersion(myCheckPack) > getVersion(myPackage) Then


                            Dim myNewTitle As String
                            Dim myInstalledTitle As String
                            If Not IsNothing(myPackage.Title) Then
                                myNewTitle = myPackage.Title
                            Else
                                myNewTitle = myPackage.Name
                            End If
                            If Not IsNothing(myCheckPack.Title) Then
                                myInstalledTitle = myCheckPack.Title
                            Else
                                myInstalledTitle = myCheckPack.Name
                            End If
                            Me.Cursor = Cursors.Default
                            If Not skipmessages Then
                                MsgBox("Unable to replace """ & myInstalledTitle & """" & vbCrLf &
                                   "by a previous version """ & myNewTitle & """." & vbCrLf &
                                   "If you realy want to replace this package by an older version, please uninstall """ & myInstalledTitle & """ first.")
                            End If
                            Exit Sub
                        Else
                            ' The installed record that will be removed before the new files go
                            ' in.
                            instPackage = myCheckPack
                            ' same or newer version, update package will be found, just continue
                        End If
                    Else
                        ' other package
                    End If
                    ' Every installed package is tested against every comma-separated prerequisite
                    ' part, and a hit marks that part found. This includes hits from the same-name
                    ' package.
                    For g = 0 To myPrereqParts.Length - 1
                        If Not IsNothing(myCheckPack.Title) Then
                            If CheckPreRequirement(myCheckPack.Title, myPrereqParts(g)) Or
                            CheckPreRequirement(myCheckPack.Name, myPrereqParts(g)) Then
                                prereqFound(g) = True
                            End If
                        Else
                            If CheckPreRequirement(myCheckPack.Name, myPrereqParts(g)) Then
                                prereqFound(g) = True
                            End If
                        End If
                    Next g

                Next myCheckPack
                ' The install goes ahead once every part is found. Example: Prerequired "A,B" needs
                ' a hit on A and a hit on B. An empty Prerequired splits into one empty part and
                ' never blocks.
                If myPrereqParts(0) <> "" AndAlso Array.IndexOf(prereqFound, False) <> -1 Then
                    If Not IsNothing(myPackage.Title) Then
                        If Not skipmessages Then
                            MsgBox("Unable to install  """ & myPackage.Title & """." & vbCrLf &
                               "Please install pre-required packages first." & vbCrLf & vbCrLf &
                               "Pre-required: " & myPackage.Prerequired & " or higher",
                               MsgBoxStyle.OkOnly, "DORMELIN installer")
                        End If
                    Else
                        If Not skipmessages Then
                            MsgBox("Unable to install  """ & myPackage.Name & """." & vbCrLf &
                               "Please install pre-required packages first." & vbCrLf & vbCrLf &
                               "Pre-required: " & myPackage.Prerequired,
                               MsgBoxStyle.OkOnly, "DORMELIN installer")
                        End If
                    End If
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Else ' update package
                ' For an update package the last installed record with the same name is the one
                ' replaced.
                For Each myCheckPack As DORMELIN_scenery_package In myPackages
                    If myCheckPack.Name = myPackage.Name Then
                        ' same package
                        instPackage = myCheckPack
                    End If
                Next myCheckPack
            End If

            Dim allAreasEnabled As Boolean = True
            ' With no install folder nothing is installed and the method ends without a message.
            If myNL2000Directory <> "" Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                If Not IsNothing(instPackage) Then

                    If Not myPackage.IsUpdatePackage Then
                        ' remove area
                        instPackage.uninstallPackage(myFlightSimulators)
                        For Each myfs As DORMELIN_flight_simulator In myFlightSimulators
                            myfs.SceneryCfgHandler.deleteArea(instPackage.Name)
                        Next
                    Else
                        ' A record file that cannot be deleted is left in place; the install goes
                        ' on.
                        If System.IO.File.Exists(instPackage.FileName) Then
                            Try
                                System.IO.File.Delete(instPackage.FileName)
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                    ' Rebuilds myPackages from disk, so the collection the new record joins below
                    ' reflects the removal.
                    readNL2000Packages(myPackagesPath)
                End If

                Label_installed_packages.Visible = False
                Label_installing.Visible = True

                ' The progress bar replaces the list contents; InstallProgress and InstallFilename
                ' write to it while the package installs.
                myProgress = New PELVETIX_Progressbar()
                myProgress.package = myPackage
                Panel_packages.Controls.Clear()
                Panel_packages.Controls.Add(myProgress)
                myProgress.Top = 0
                myProgress.Minimum = 0
                myProgress.Maximum = 100
                myProgress.Value = 0
                Panel_packages.ScrollControlIntoView(myProgress)
                myTop += myProgress.Height
                Application.DoEvents()

                If myPackage.IsUpdatePackage Then
                    Log("Backup update package files")
                    ' The named update backs up each fotoscenery package's .agn texture files
                    ' before it overwrites them; Uninstallrequest restores them later.
                    If myPackage.Name = "DORMELIN v4.09 autogen-upgrade" Then
                        Log("Backup update package files " & System.IO.Path.GetFileName(myPackage.FileName))
                        For Each myPack As DORMELIN_scenery_package In myPackages
                            InstallFilename("Backup autogen files " & myPack.Name)
                            If myPack.Name.ToLower.Contains("fotoscenery") Then
                                Log("    Checking " & myPack.Name)
                                Dim myDir As String = myNL2000Directory & "\" & myPack.DestDir
                                Dim myTextureDir As String = myDir & "\" & "texture"
                                Dim myBackupDir As String = myTextureDir & "\autogen_upgrade_4.09_backup"
                                If System.IO.Directory.Exists(myDir) Then
                                    Log("    Found " & myDir)
                                    ' The backup is made only once, so installing the update again
                                    ' keeps the very first originals rather than the update's own
                                    ' files.
                                    If Not System.IO.Directory.Exists(myBackupDir) Then
                                        Log("        No backup found, backup started")
                                        System.IO.Directory.CreateDirectory(myBackupDir)
                                        For Each myFile As String In System.IO.Directory.GetFiles(myTextureDir)
                                            If System.IO.Path.GetExtension(myFile) = ".agn" Then
                                                System.IO.File.Copy(myFile, myBackupDir & "\" & System.IO.Path.GetFileName(myFile))
                                            End If
                                        Next
                                        Log("        Backup finished")
                                    Else
                                        Log("        Backup already present, backup skipped")
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

                ' Handlers are added to the freshly created package object, so they do not pile up
                ' across several installs.
                AddHandler myPackage.ProgressIndication, AddressOf InstallProgress
                AddHandler myPackage.ProgressFilename, AddressOf InstallFilename
                AddHandler myPackage.ShowError, AddressOf ShowError
                myPackage.installPackage(filename, myNL2000Directory, myFlightSimulators, True)
                myPackage.InstallPath = myNL2000Directory
                ' When the exit button was pressed during the install, ShuttingDown is set and
                ' nothing is saved or written to any scenery config.
                If Not myPackage.ShuttingDown Then
                    If Not myPackage.IsUpdatePackage Then
                        For Each myfs As DORMELIN_flight_simulator In myFlightSimulators
                            myfs.SceneryCfgHandler.deleteArea(myPackage.Name)
                            ' An area that was not listed before counts as active. Example: a
                            ' first install gives TmpActive Nothing, so the area becomes active in
                            ' every detected simulator.
                            If IsNothing(myfs.TmpActive) Then
                                myfs.TmpActive = True
                            End If
                            myPackage.SimulatorData(myfs.SimulatorType).IsActive = myfs.TmpActive.Value
                        Next
                    End If

                    ' The record keeps the source file name because getPriority and the conflict
                    ' list match on file names. FileName points at the record, so a later reinstall
                    ' removes the record and not the source package.
                    myPackage.FileName = myPackagesPath & "\" & System.IO.Path.GetFileName(filename)
                    myPackage.savePackage(myPackage.FileName, False, 0)
                    ' Keyed by Name in the collection; the record file name was set just above.
                    myPackages.Add(myPackage, myPackage.Name)

                    If Not myPackage.IsUpdatePackage Then
                        For Each myfs As DORMELIN_flight_simulator In myFlightSimulators
                            ' Each scenery config is rewritten from the whole collection, after
                            ' the new record was added so that its area is included.
                            myfs.SceneryCfgHandler.applyDORMELIN(myPackages, myNL2000Directory)
                        Next
                    End If
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the available name equals the requirement, or when both are library names
    ''' and the required version is not above the available one. "DORMELIN v4.11 libraries"
    ''' satisfies "DORMELIN v4.09 libraries" because "4.09" is at most "4.11". A blank requirement
    ''' and any other mismatch give False.
    ''' </summary>
    Private Function CheckPreRequirement(ByVal available As String, ByVal required As String) As Boolean
        ' A blank part, for example from "A,,B", never counts as satisfied.
        If required.Trim = "" Then
            Return False
        End If

        If available = required Then
            Return True
        End If

        ' If a library name has "v4" but no "4.", or yields no version text at all, Substring or
        ' Double.Parse throws. The callers' Try blocks, or the catch around installPackage, handle
        ' that.
        If available.ToLower.Contains("libraries") And required.ToLower.Contains("libraries") Then
            ' both libraries..
            Dim myAvailableVersion As String = Nothing
            ' The version is the four characters starting at "4." or "5.". "DORMELIN v4.11
            ' libraries" yields "4.11". The v5 test runs second, so it wins when a name matches
            ' both.
            If available.ToLower.Contains("v4") Or available.ToLower.Contains(" 4") Then
                myAvailableVersion = available.Substring(available.IndexOf("4."), 4)
            End If
            If available.ToLower.Contains("v5") Or available.ToLower.Contains(" 5") Then
                myAvailableVersion = available.Substring(available.IndexOf("5."), 4)
            End If
            Dim av As Double = Double.Parse(myAvailableVersion, New System.Globalization.CultureInfo("en-US"))

            Dim myRequiredVersion As String = Nothing
            If required.ToLower.Contains("v4") Or required.ToLower.Contains(" 4") Then
                myRequiredVersion = required.Substring(required.IndexOf("4."), 4)
            End If
            If required.ToLower.Contains("v5") Or required.ToLower.Contains(" 5") Then
                myRequiredVersion = required.Substring(required.IndexOf("5."), 4)
            End If
            Dim req As Double = Double.Parse(myRequiredVersion, New System.Globalization.CultureInfo("en-US"))

            If myRequiredVersion <= myAvailableVersion Then
                Return True
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Takes the title, or the name when the title is empty. The version is the text from the first
    ''' "4." (else "5.") up to the next space, parsed as en-US so "." is the decimal point under any
    ''' user locale. "DORMELIN v4.11 libraries" gives 4.11. No "4." or "5.", or no space after it,
    ''' gives 0.
    ''' </summary>
    Private Function getVersion(package As DORMELIN_scenery_package) As Double
        Dim myText As String
        ' A Nothing title compares equal to "" in Visual Basic, so a missing title also falls back
        ' to Name.
        If package.Title <> "" Then
            myText = package.Title
        Else
            myText = package.Name
        End If

        Dim myIndex As Integer
        myIndex = myText.IndexOf("4.")
        If myIndex = -1 Then
            myIndex = myText.IndexOf("5.")
        End If

        If myIndex = -1 Then
            Return (0)
        Else
            myText = myText.Substring(myIndex)
            myIndex = myText.IndexOf(" ")
            If myIndex = -1 Then
                Return 0
            Else
                myText = myText.Substring(0, myIndex)
                ' A token such as "4.0b" makes Double.Parse throw a FormatException, which reaches
                ' the caller.
                Return Double.Parse(myText, New System.Globalization.CultureInfo("en-US"))
            End If
        End If


    End Function
    ''' <summary>
    ''' For each detected simulator, loads Autogen\default.xml under ExePath and adds the two light
    ''' object entries if either is missing. The original file is copied once to a backup, the
    ''' result is written to a .tmp file, and the .tmp file then replaces the original. A failure on
    ''' one simulator is logged and shown, and the loop goes on with the next.
    ''' </summary>
    Private Sub ApplyFsAutogenXmlChanges()
        Dim fsHandler As New FS_AutogenXml_Handler
        For Each fs In myFlightSimulators
            Try

                Dim xmlFile As String = fs.ExePath & "\Autogen\default.xml"
                Dim xmlFileTmp As String = fs.ExePath & "\Autogen\default.xml.tmp"
                ' The backup is made only if it does not exist yet, so it always holds the file as
                ' it was before the first edit.
                Dim xmlBackup As String = fs.ExePath & "\Autogen\default.xml.dormelin_original_fsx_file.backup3"
                fsHandler.LoadXml(xmlFile)
                Dim addAbsoluteLights405 As Boolean = False
                Dim addAbsoluteLights412 As Boolean = False
                If Not fsHandler.HasLightObjectMdlV405 Then
                    addAbsoluteLights405 = True
                End If
                If Not fsHandler.HasLightObjectMdlV412 Then
                    addAbsoluteLights412 = True
                End If

                If addAbsoluteLights405 Or addAbsoluteLights412 Then

                    If Not System.IO.File.Exists(xmlBackup) Then
                        System.IO.File.Copy(xmlFile, xmlBackup)
                    End If
                    If addAbsoluteLights405 Then
                        fsHandler.AddLightObjectMdlV405()
                    End If

                    If addAbsoluteLights412 Then
                        fsHandler.AddLightObjectMdlV412()
                    End If

                    ' Saving to the temp file first means a failure while writing leaves the
                    ' original untouched.
                    fsHandler.SaveXml(xmlFileTmp)
                    System.IO.File.Delete(xmlFile)
                    System.IO.File.Move(xmlFileTmp, xmlFile)
                End If
            Catch ex As Exception
                ' Covers a missing file as well as a refused write, for example under a folder
                ' that needs administrator rights.
                Log("Unable to modify fs\Autogen\default.xml file. " & ex.ToString, True)
                MessageBox.Show("Unable to modify fs\Autogen\default.xml file. In most cases you don't " & _
                                "have enough credentials to modify this file. In this case, try running the " & _
                                "installer as administrator and reinstall this package.")
            End Try

        Next
    End Sub
    ''' <summary>
    ''' The package reports progress from inside its synchronous install. DoEvents repaints the bar,
    ''' and it also lets clicks such as the exit button run in the middle of the install.
    ''' </summary>
    Private Sub InstallProgress(ByVal value As Integer)
        myProgress.Value = value
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Shows the file currently being processed on the progress bar.
    ''' </summary>
    Private Sub InstallFilename(ByVal filename As String)
        myProgress.FileProgress = filename
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The package raises this event for errors during installation, and each one is shown in its
    ''' own message box.
    ''' </summary>
    Private Sub ShowError(message As String)
        MessageBox.Show(message)
    End Sub

    ''' <summary>
    ''' The chosen folder always ends up containing "dormelin". "D:\Sim" becomes "D:\Sim\DORMELIN",
    ''' while "D:\DORMELIN_v4" is kept as is.
    ''' </summary>
    Private Sub Button_browse_dormelin_directory_Click(sender As Object, e As EventArgs) _
    Handles Button_browse_dormelin_directory.Click
        ' The dialog opens at the current text, so a path typed or prefilled by Init is its
        ' starting point.
        With FolderBrowserDialog1
            .Description = "Select a default DORMELIN install directory"
            .SelectedPath = TextBox_dormelin_directory.Text
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If .SelectedPath.ToLower.Contains("dormelin") Then
                    TextBox_dormelin_directory.Text = .SelectedPath
                Else
                    TextBox_dormelin_directory.Text = System.IO.Path.Combine(.SelectedPath, "DORMELIN")
                End If
            End If
        End With
    End Sub
    Private Sub Button_select_dormelin_directory_Click(sender As Object, e As EventArgs) Handles Button_select_dormelin_directory.Click
        dormelin_selected()
    End Sub
    ''' <summary>
    ''' Rejects any path containing "program files" or "c:\windows", in any case. Otherwise it
    ''' records the path and switches to AddPackagePopup, which hides the directory panel and so
    ''' ends the wait loop in Init. The folder itself is not created here.
    ''' </summary>
    Private Sub dormelin_selected()
        If TextBox_dormelin_directory.Text.ToLower.Contains("program files") Or
            TextBox_dormelin_directory.Text.ToLower.Contains("c:\windows") Then
            MsgBox("Unable to install DORMELIN into " & TextBox_dormelin_directory.Text & "." & vbCrLf &
               "Please select another directory.", MsgBoxStyle.OkOnly, "DORMELIN installer")
        Else
            Dim myDir As String = TextBox_dormelin_directory.Text
            ' For a missing folder the user must confirm. Answering No leaves the directory panel
            ' open and Init keeps waiting.
            If Not System.IO.Directory.Exists(myDir) Then
                If MsgBox("Directory " & myDir & " not found, " +
                          "create a new directory?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    myNL2000Directory = TextBox_dormelin_directory.Text
                    changeUiState(myStates.AddPackagePopup)
                End If
            Else
                myNL2000Directory = TextBox_dormelin_directory.Text
                changeUiState(myStates.AddPackagePopup)
            End If
        End If
    End Sub

    ''' <summary>
    ''' ShuttingDown makes installPackage skip its saving and scenery config steps. myExit lets
    ''' Init's wait loop return before the application exits.
    ''' </summary>
    Private Sub VE_ExitButton_buttonPressedExit() Handles VE_ExitButton.buttonPressedExit
        If Not IsNothing(myPackage) Then
            myPackage.ShuttingDown = True
        End If
        myExit = True
        Application.Exit()

    End Sub
    Private Sub VE_MinButton_buttonPressedMin() Handles VE_MinButton.buttonPressedMin
        Me.WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>
    ''' The press position is the reference point for the single-pixel window moves in MouseMove.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        myX = e.X
        myY = e.Y
    End Sub
    ''' <summary>
    ''' Moves the form by one pixel per mouse move event, along one axis, and horizontal differences
    ''' win. A pointer right of the press point moves the form right by 1 on each event until the
    ''' form has caught up with the pointer.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If myX > e.X Then
                Me.Left = Me.Left - 1
            ElseIf myX < e.X Then
                Me.Left = Me.Left + 1
            ElseIf myY > e.Y Then
                Me.Top = Me.Top - 1
            ElseIf myY < e.Y Then
                Me.Top = Me.Top + 1
            End If
        End If
    End Sub


    ''' <summary>
    ''' Lists the titles, or names, of the selected packages for confirmation, matching controls to
    ''' packages by Name. After a Yes, selected packages are removed from priority 1 up to 250, the
    ''' reverse of install order, and the list is re-read after each one so the next prerequisite
    ''' check sees the current set.
    ''' </summary>
    Private Sub Button_uninstall_Click(sender As Object, e As EventArgs) Handles Button_uninstall.Click
        Dim myText As String = "Are you sure you want to uninstall these packages:" & vbCrLf
        For Each myPackage As DORMELIN_scenery_package In myPackages
            For Each myUc As PELVETIX_Installer_package_control In myUcs
                If myUc.Package.Name = myPackage.Name Then
                    If myUc.IsSelected Then
                        If Not myPackage.Title = "" Then
                            myText = myText & "   " & myPackage.Title & vbCrLf
                        Else
                            myText = myText & "   " & myPackage.Name & vbCrLf
                        End If
                    End If
                End If
            Next
        Next

        ' UninstallPopup keeps the package panel visible behind the confirmation box.
        changeUiState(myStates.UninstallPopup)

        If MsgBox(myText, MsgBoxStyle.YesNo, "DORMELIN installer") = MsgBoxResult.Yes Then
            ' A selected package whose priority falls outside 1 to 250 is never removed.
            For t = 1 To 250
                For Each myPackageControl As PELVETIX_Installer_package_control In myUcs
                    If myPackageControl.IsSelected Then
                        If myKnownPackages.getPriority(System.IO.Path.GetFileName(myPackageControl.Package.FileName)) = t Then
                            Uninstallrequest(myPackageControl.Package)
                            readNL2000Packages(myPackagesPath)
                        End If
                    End If
                Next
            Next
            ' The final read and redraw replace myUcs, so controls of removed packages disappear.
            readNL2000Packages(myPackagesPath)
            showNL2000Packages()
            Exit Sub
        Else
            changeUiState(myStates.ShowPackages)
        End If

    End Sub

    ''' <summary>
    ''' Sets every control's selection to value, except the control whose package has the same Name
    ''' as exceptThis. Passing Nothing applies it to all of them.
    ''' </summary>
    Private Sub SelectAll(ByVal value As Boolean, ByVal exceptThis As PELVETIX_Installer_package_control)
        mySelectAll = value
        For Each myPackage As PELVETIX_Installer_package_control In myUcs
            If IsNothing(exceptThis) Then
                myPackage.SelectControl(mySelectAll, MouseButtons.None)
            ElseIf exceptThis.Package.Name <> myPackage.Package.Name Then
                myPackage.SelectControl(mySelectAll, MouseButtons.None)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Alternates between selecting and clearing all, starting from the state that
    ''' showNL2000Packages reset.
    ''' </summary>
    Private Sub Label_selectall_Click(sender As Object, e As EventArgs) Handles Label_selectall.Click
        SelectAll(Not mySelectAll, Nothing)
    End Sub

    ''' <summary>
    ''' Runs Init exactly once, after the form has been shown.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            Log("Timer1_Tick")
            ' Stopping first matters because Init pumps messages in its wait loop; a running timer
            ' would otherwise start Init again from inside itself.
            Timer1.Stop()
            Init()
        Catch exc As Exception
            Log(exc.ToString, True)
            MessageBox.Show(exc.ToString)
            System.Environment.Exit(1)
        End Try
    End Sub


    ''' <summary>
    ''' Hides the panel directly without calling changeUiState, so myState stays FirstTimeWizard.
    ''' </summary>
    Private Sub Button_wizard_select_Click(sender As Object, e As EventArgs) Handles Button_wizard_select.Click
        Panel_firsttime.Visible = False
    End Sub


    Private Sub Button_browse_package_directory_Click(sender As Object, e As EventArgs) _
    Handles Button_browse_package_directory.Click
        With FolderBrowserDialog1
            .Description = "Select the directory where the DORMELIN scenery package files are located."
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                TextBox_package_directory.Text = .SelectedPath
            End If
        End With
    End Sub
    ''' <summary>
    ''' Only hides the panel; myState is left unchanged.
    ''' </summary>
    Private Sub Button_select_package_directory_Click(sender As Object, e As EventArgs) Handles Button_select_package_directory.Click
        Panel_package_directory.Visible = False
    End Sub

    ''' <summary>
    ''' The select button is enabled only while the panel is visible and the folder exists and holds
    ''' at least one file of any type; the label says otherwise.
    ''' </summary>
    Private Sub TextBox_package_directory_TextChanged(sender As Object, e As EventArgs) Handles TextBox_package_directory.TextChanged
        If Panel_package_directory.Visible Then
            If System.IO.Directory.Exists(TextBox_package_directory.Text) Then
                If System.IO.Directory.GetFiles(TextBox_package_directory.Text).Length > 0 Then
                    Button_select_package_directory.Enabled = True
                    Label_no_packages.Visible = False
                    Return
                End If
            End If
        End If
        Button_select_package_directory.Enabled = False
        Label_no_packages.Visible = True
    End Sub

    ''' <summary>
    ''' Reads an embedded resource named from this type's namespace plus the file name, one byte at
    ''' a time. Each byte becomes one character through Chr, so the text is taken as single-byte
    ''' code-page text rather than UTF-8. A missing resource gives a Nothing stream and an exception
    ''' at the first Read.
    ''' </summary>
    Default Public ReadOnly Property getEulaText(ByVal filename As String) As String
        Get
            Dim myStream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType, filename)
            Dim myText As String = ""
            Dim myBuffer(0) As Byte
            Dim myCounter As Integer
            myCounter = myStream.Read(myBuffer, 0, 1)
            While myCounter > 0
                myText &= Chr(myBuffer(0))
                myCounter = myStream.Read(myBuffer, 0, 1)
            End While

            myStream.Close()
            Return (myText)
        End Get
    End Property


    ''' <summary>
    ''' Records the new state and shows what that state shows, hiding the rest. While a dialog is
    ''' in front (AddPackagePopup, UninstallPopup) only the package list stays, so that the progress
    ''' view of an install shows in it.
    ''' </summary>
    Private Sub changeUiState(ByVal newState As myStates)
        myState = newState
        ' All of the list buttons and labels follow this one flag.
        Dim showPackages As Boolean = newState = myStates.ShowPackages
        Label_installed_packages.Visible = showPackages
        Label_selectall.Visible = showPackages
        Button_AddPackage.Visible = showPackages
        Button_options.Visible = showPackages
        Button_uninstall.Visible = showPackages
        Button_CheckNew.Visible = showPackages
        Panel_packages.Visible = showPackages Or newState = myStates.AddPackagePopup Or newState = myStates.UninstallPopup
        ' Always hidden here; installPackage shows it while an install runs.
        Label_installing.Visible = False
        Label_empty.Visible = False
        Panel_dormelin_directory.Visible = newState = myStates.SelectNl2000Dir
        Panel_firsttime.Visible = newState = myStates.FirstTimeWizard
        Panel_package_directory.Visible = newState = myStates.SelectPackageDir
        Panel_dormelin_options.Visible = newState = myStates.Options
        Label_options.Visible = newState = myStates.Options
        Panel_copyright.Visible = newState = myStates.Eula Or newState = myStates.ShowEula
        ' The English text is loaded every time the notice panel opens, and the language pictures
        ' can switch it afterwards.
        If Panel_copyright.Visible Then
            RichTextBox1.Text = getEulaText("copyright_en.txt")
            CheckBox_accept.Visible = newState = myStates.Eula
            Button_copyright.Enabled = newState = myStates.ShowEula Or CheckBox_accept.Checked
        End If
    End Sub

    ''' <summary>
    ''' Switches the notice panel to the English text.
    ''' </summary>
    Private Sub PictureBoxEN_Click(sender As Object, e As EventArgs)
        RichTextBox1.Text = getEulaText("copyright_en.txt")
    End Sub
    ''' <summary>
    ''' Switches the notice panel to the Dutch text.
    ''' </summary>
    Private Sub PictureBoxNL_Click(sender As Object, e As EventArgs)
        RichTextBox1.Text = getEulaText("copyright_nl.txt")
    End Sub

    ''' <summary>
    ''' Typing "expirimental" in the notice switches the package list to its small layout.
    ''' </summary>
    Private Sub RichTextBox1_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Keeps every typed character, so the sequence may be spread over several visits to the
        ' notice.
        myFun &= e.KeyChar
        If myFun.EndsWith("expirimental") Then
            myExperimentalMode = True
            showNL2000Packages()
        End If
    End Sub

    ''' <summary>
    ''' From ShowEula the button returns to the list. From Eula it moves on to the wizard only once
    ''' the box is ticked; otherwise nothing happens.
    ''' </summary>
    Private Sub Button_copyright_Click(sender As Object, e As EventArgs) Handles Button_copyright.Click
        myFun = ""
        If myState = myStates.ShowEula Then
            changeUiState(myStates.ShowPackages)
        Else
            If CheckBox_accept.Checked Then
                changeUiState(myStates.FirstTimeWizard)
            End If
        End If
    End Sub


    ''' <summary>
    ''' A one-shot delay: it stops itself and focuses the panel once.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        Panel_packages.Focus()

    End Sub
    ''' <summary>
    ''' In the Eula state the continue button follows the checkbox.
    ''' </summary>
    Private Sub CheckBox_accept_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_accept.CheckedChanged
        Button_copyright.Enabled = CheckBox_accept.Checked
    End Sub

    Private Sub LabelEula_Click(sender As Object, e As EventArgs) Handles Label_Eula.Click
        changeUiState(myStates.ShowEula)
    End Sub
    Private Sub LabelEula_MouseEnter(sender As Object, e As EventArgs) Handles Label_Eula.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub LabelEula_MouseLeave(sender As Object, e As EventArgs) Handles Label_Eula.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Label_selectall_MouseEnter(sender As Object, e As EventArgs) Handles Label_selectall.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub Label_selectall_MouseLeave(sender As Object, e As EventArgs) Handles Label_selectall.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox3_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox3.DoubleClick
        DrawLabel()
    End Sub
    ''' <summary>
    ''' Paints the version text straight onto the header picture at (610, 84). This drawing is not
    ''' kept, so the form's Paint handler and the double-click redraw it. Using disposes the
    ''' graphics and the brush.
    ''' </summary>
    Private Sub DrawLabel()
        Using myGraphics As Graphics = PictureBox1.CreateGraphics(), myBrush As New SolidBrush(Label_Version.ForeColor)
            myGraphics.DrawString(Label_Version.Text,
                       Label_Version.Font,
                       myBrush,
                       610, 84)
        End Using
    End Sub
    ''' <summary>
    ''' Sends the hash of every installed package as one comma-led list, for example ",123,456", to
    ''' the feedback page, opened in the default browser.
    ''' </summary>
    Private Sub Button_CheckNew_Click(sender As Object, e As EventArgs) Handles Button_CheckNew.Click
        Dim myhashList As String = ""
        For Each myPackage As DORMELIN_scenery_package In myPackages
            myhashList &= "," & myPackage.Hash.ToString
        Next
        Process.Start("http://www.scenery-team.example/install_v4/InstallerFeedback.php?packages=" & myhashList)
    End Sub
    Private Sub PictureBox2_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox2.DoubleClick
        ' The path starts with "\", so it is resolved against the root of the current drive.
        ' Nothing happens when the file is not there.
        Dim myProg As String = "\DORMELIN\Installers\PELVETIX\PELVETIX_InstallerBuilder\bin\Debug\PELVETIX_InstallerBuilder.exe"
        If System.IO.File.Exists(myProg) Then
            Process.Start(myProg)
        End If
    End Sub
    Private Sub PELVETIX_Main_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        DrawLabel()
    End Sub

    ''' <summary>
    ''' Sums the sizes of the files directly inside the folder, without subfolders, and returns 0
    ''' when the folder does not exist.
    ''' </summary>
    Private Function GetSize(ByVal directory As String) As Long
        Dim myRet As Long = 0
        If System.IO.Directory.Exists(directory) Then
            For Each myFile As String In System.IO.Directory.GetFiles(directory)
                myRet += New System.IO.FileInfo(myFile).Length
            Next
        End If
        Return myRet
    End Function

    ''' <summary>
    ''' Enter in the text box works like the select button.
    ''' </summary>
    Private Sub TextBox_dormelin_directory_KeyUp(sender As Object, e As KeyEventArgs) _
    Handles TextBox_dormelin_directory.KeyUp
        If e.KeyCode = Keys.Return Then
            dormelin_selected()
        End If
    End Sub

    ''' <summary>
    ''' Turns each checkbox into "1" or "0", stores both in memory and in the registry key, and then
    ''' renames files through ApplyOptions. myRegistryKey must already have been opened by Init.
    ''' </summary>
    Private Sub Button_apply_options_Click(sender As Object, e As EventArgs) Handles Button_apply_options.Click
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        If CheckBox_activate_winter_wonderland.Checked Then
            myNL2000Options.WinterWonderlandActive = "1"
        Else
            myNL2000Options.WinterWonderlandActive = "0"
        End If
        If CheckBox_activate_xmas.Checked Then
            myNL2000Options.XmasActive = "1"
        Else
            myNL2000Options.XmasActive = "0"
        End If

        ' Stored as strings, which is what Init reads back into the options at the next start.
        myRegistryKey.SetValue("Winter wonderland", myNL2000Options.WinterWonderlandActive)
        myRegistryKey.SetValue("Xmas", myNL2000Options.XmasActive)
        ApplyOptions()
        changeUiState(myStates.ShowPackages)
        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Only "1" ticks a box; "0", Nothing or any other value leaves it clear.
    ''' </summary>
    Private Sub Button_options_Click(sender As Object, e As EventArgs) Handles Button_options.Click
        If myNL2000Options.WinterWonderlandActive = "1" Then
            CheckBox_activate_winter_wonderland.Checked = True
        Else
            CheckBox_activate_winter_wonderland.Checked = False
        End If
        If myNL2000Options.XmasActive = "1" Then
            CheckBox_activate_xmas.Checked = True
        Else
            CheckBox_activate_xmas.Checked = False
        End If
        changeUiState(myStates.Options)
    End Sub

    ''' <summary>
    ''' Winter on parks each summer .bgl as .snow and brings back each winter .summer file as .bgl.
    ''' In the resample scenery folders it turns _1m.bgl into _1m.summer and _1m_snow.snow into
    ''' _1m_snow.bgl; winter off reverses each move. It ends with the Xmas switch in both library
    ''' folders. Every rename is skipped when its source is missing, so running it twice does no
    ''' harm.
    ''' </summary>
    Private Sub ApplyOptions()
        ' For a base name "abc" with winter on, abc.bgl becomes abc.snow; with winter off,
        ' abc.snow goes back to abc.bgl.
        For Each myFileName As String In myNL2000ResampleBgls.ResampleBglsSummer
            If myNL2000Options.WinterWonderlandActive = "1" Then
                FileMoveUltra(myNL2000Directory & "\" & myFileName & ".bgl",
                              myNL2000Directory & "\" & myFileName & ".snow")
            Else
                FileMoveUltra(myNL2000Directory & "\" & myFileName & ".snow",
                              myNL2000Directory & "\" & myFileName & ".bgl")
            End If
        Next
        ' The winter files use the opposite mapping, so exactly one set of .bgl files is live at a
        ' time.
        For Each myFileName As String In myNL2000ResampleBgls.ResampleBglsWinter
            If myNL2000Options.WinterWonderlandActive <> "1" Then
                FileMoveUltra(myNL2000Directory & "\" & myFileName & ".bgl",
                              myNL2000Directory & "\" & myFileName & ".summer")
            Else
                FileMoveUltra(myNL2000Directory & "\" & myFileName & ".summer",
                              myNL2000Directory & "\" & myFileName & ".bgl")
            End If
        Next

        ' Works on file name suffixes in each resample scenery folder, rather than on fixed lists.
        For Each myResampleDir As String In myNL2000ResampleBgls.ResampleDirs
            Dim myDir As String = myNL2000Directory & "\" & myResampleDir & "\" & "scenery"
            If System.IO.Directory.Exists(myDir) Then
                For Each myFileName As String In System.IO.Directory.GetFiles(myDir)
                    If myNL2000Options.WinterWonderlandActive = "1" Then
                        ' "x_1m.bgl" becomes "x_1m.summer". A snow file "x_1m_snow.bgl" does not
                        ' contain "_1m.bgl", so the two suffixes never catch each other's files.
                        If myFileName.Contains("_1m.bgl") Then
                            FileMoveUltra(myFileName, myFileName.Replace("_1m.bgl", "_1m.summer"))
                        End If
                        If myFileName.Contains("_1m_snow.snow") Then
                            FileMoveUltra(myFileName, myFileName.Replace("_1m_snow.snow", "_1m_snow.bgl"))
                        End If
                    Else
                        If myFileName.Contains("_1m.summer") Then
                            FileMoveUltra(myFileName, myFileName.Replace("_1m.summer", "_1m.bgl"))
                        End If
                        If myFileName.Contains("_1m_snow.bgl") Then
                            FileMoveUltra(myFileName, myFileName.Replace("_1m_snow.bgl", "_1m_snow.snow"))
                        End If
                    End If
                Next
            End If
        Next
        ' Each library folder is switched only if it exists, so an install with only one library
        ' version works too.
        Dim myLibDir As String = myNL2000Directory & "\nl2k_v4_libraries\scenery"
        If System.IO.Directory.Exists(myLibDir) Then
            SwitchXmas(myLibDir)
        End If
        myLibDir = myNL2000Directory & "\nl2k_v5_libraries\scenery"
        If System.IO.Directory.Exists(myLibDir) Then
            SwitchXmas(myLibDir)
        End If
    End Sub
    ''' <summary>
    ''' Xmas on enables kerstboom and dormelin_runway_lampen_lib_k, and parks dormelin_runway_lampen_lib
    ''' as .xmas. Xmas off reverses all three. The .BGL and .bgl spellings reach the same file
    ''' because Windows file names are case-insensitive.
    ''' </summary>
    Private Sub SwitchXmas(ByVal myLibDir As String)
        If myNL2000Options.XmasActive = "1" Then
            FileMoveUltra(myLibDir & "\kerstboom.xmas", myLibDir & "\kerstboom.bgl")
            FileMoveUltra(myLibDir & "\dormelin_runway_lampen_lib.BGL", myLibDir & "\dormelin_runway_lampen_lib.xmas")
            FileMoveUltra(myLibDir & "\dormelin_runway_lampen_lib_k.xmas", myLibDir & "\dormelin_runway_lampen_lib_k.BGL")
        Else
            FileMoveUltra(myLibDir & "\kerstboom.bgl", myLibDir & "\kerstboom.xmas")
            FileMoveUltra(myLibDir & "\dormelin_runway_lampen_lib.xmas", myLibDir & "\dormelin_runway_lampen_lib.bgl")
            FileMoveUltra(myLibDir & "\dormelin_runway_lampen_lib_k.bgl", myLibDir & "\dormelin_runway_lampen_lib_k.xmas")
        End If

    End Sub
    ''' <summary>
    ''' Moves file1 to file2 and replaces file2 if it exists. Nothing happens when file1 is missing,
    ''' and every error is swallowed, so a locked file simply keeps its old name.
    ''' </summary>
    Private Sub FileMoveUltra(ByVal file1 As String, ByVal file2 As String)
        Try
            If System.IO.File.Exists(file1) Then
                ' File.Move does not overwrite, so the old target must be removed first.
                If System.IO.File.Exists(file2) Then
                    Try
                        System.IO.File.Delete(file2)
                    Catch ex As Exception
                    End Try
                End If
                System.IO.File.Move(file1, file2)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_back_Click(sender As Object, e As EventArgs) Handles Button_back.Click
        changeUiState(myStates.ShowPackages)
    End Sub

    ''' <summary>
    ''' If no browser can be started, the same information is shown in a message box.
    ''' </summary>
    Private Sub Button_donate_Click(sender As Object, e As EventArgs) Handles Button_donate.Click
        Try
            Diagnostics.Process.Start("https://www.scenery-team.example/donate")
        Catch ex As Exception
            MsgBox("We give our users the option to donate to the DORMELIN team and" & vbCrLf &
                   "help us cover those cost." & vbCrLf & vbCrLf &
                   "For more information please visit: https://www.scenery-team.example/donate")
        End Try

    End Sub

    Private Sub Button_website_Click(sender As Object, e As EventArgs) Handles Button_website.Click
        Try
            Diagnostics.Process.Start("https://www.scenery-team.example")
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns the first detected simulator of the given type, or Nothing when that type was not
    ''' detected.
    ''' </summary>
    Private Function getFs(ByVal flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS) As DORMELIN_flight_simulator
        For Each fs As DORMELIN_flight_simulator In myFlightSimulators
            If fs.SimulatorType = flightSimulatorType Then
                Return fs
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The counter is never reset, so every double-click after the fourth shows the log window.
    ''' </summary>
    Private Sub RichTextBox1_DoubleClick(sender As Object, e As EventArgs) Handles RichTextBox1.DoubleClick
        myDoubleClickCounter += 1
        If myDoubleClickCounter > 4 Then
            myLog.Show()
        End If
    End Sub

    ''' <summary>
    ''' Starts the folder dialog at a fixed path. After the batch the list is re-read and redrawn.
    ''' </summary>
    Private Sub Button_AddAllPackages_Click(sender As Object, e As EventArgs) Handles Button_AddAllPackages.Click
        Dim mybrowser As New Windows.Forms.FolderBrowserDialog
        mybrowser.SelectedPath = "E:\DORMELIN_V4_install\Installer_packages"
        If mybrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            AddAllPackages(mybrowser.SelectedPath)
            readNL2000Packages(myPackagesPath)
            showNL2000Packages()
        End If
    End Sub
    ''' <summary>
    ''' Installs from each subfolder of the chosen folder, never from the folder itself, with
    ''' message boxes suppressed and winter mode off during the run. Subfolders are sorted and then
    ''' reversed into descending order, and packages go from priority 250 down to 1. Each subfolder
    ''' is listed again for every priority.
    ''' </summary>
    Private Sub AddAllPackages(ByVal packagepath As String)
        Dim myWinterWonderlandActive = myNL2000Options.WinterWonderlandActive
        If myNL2000Options.WinterWonderlandActive = "1" Then
            myNL2000Options.WinterWonderlandActive = "0"
            ApplyOptions()
        End If
        ' The sort compares the folder names as strings, so "pack10" comes before "pack2", and
        ' reversing then puts "pack2" first.
        Dim mySortedList As New List(Of String)
        For Each myDir As String In System.IO.Directory.GetDirectories(packagepath)
            mySortedList.Add(myDir)
        Next
        mySortedList.Sort()
        mySortedList.Reverse()

        For myPriority = 250 To 1 Step -1
            For Each myMainDir As String In mySortedList
                Dim myFiles As New List(Of String)
                For Each myfile In System.IO.Directory.GetFiles(myMainDir)
                    If System.IO.Path.GetExtension(myfile) = ".nl2" Then
                        ' Files with "tree" in the name are dropped here already;
                        ' checkTreePackages would skip them as well.
                        If Not myfile.ToLower.Contains("tree") Then
                            myFiles.Add(myfile)
                        End If
                    End If
                Next
                For Each myfilename In myFiles
                    If myKnownPackages.getPriority(System.IO.Path.GetFileName(myfilename)) = myPriority Then
                        If checkTreePackages(myfilename) Then
                            Try
                                installPackage(myfilename, True)
                            Catch exc As Exception
                                Log(exc.ToString, True)
                                MessageBox.Show(exc.ToString)
                            End Try
                        End If
                    End If
                Next
            Next
        Next

        ' The saved winter setting is put back and applied, as in addPackage.
        myNL2000Options.WinterWonderlandActive = myWinterWonderlandActive
        ApplyOptions()
    End Sub

    ''' <summary>
    ''' Closing does no cleanup of its own.
    ''' </summary>
    Private Sub PELVETIX_Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub
End Class
