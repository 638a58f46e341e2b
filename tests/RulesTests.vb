''' <summary>
''' The rules the package list rests on: priorities, conflicts, prerequisites, versions and the
''' library warnings.
''' </summary>
Public Class RulesTests
    ''' <summary>
    ''' Builds a package in memory only; no record is written for it.
    ''' </summary>
    Private Shared Function Package(ByVal fileName As String, ByVal name As String, ByVal title As String,
                                    Optional ByVal prerequired As String = "") As DORMELIN_scenery_package
        Return New DORMELIN_scenery_package With {.FileName = "/records/" & fileName, .Name = name, .Title = title, .Prerequired = prerequired}
    End Function

    ''' <summary>
    ''' Adds the packages straight into the private myPackages after start-up, so the list first
    ''' shown lacks them and each test runs FindConflicts or showNL2000Packages itself.
    ''' </summary>
    Private Shared Function Started(ByVal ParamArray packages() As DORMELIN_scenery_package) As Program
        Dim myProgram As Program = Program.Started("FSX", "P3D_v4")
        Dim myPackages As Collection = CType(myProgram.Field("myPackages"), Collection)
        For Each myPackage As DORMELIN_scenery_package In packages
            myPackages.Add(myPackage)
        Next
        Return myProgram
    End Function

    <Fact>
    Public Sub Priority_is_the_last_listed_identifier_in_the_file_name()
        Dim myKnownPackages As New DORMELIN_KnownPackages
        ' Matching ignores case, as the upper-case name shows; a name with no known identifier
        ' gives -1.
        Assert.Equal(1, myKnownPackages.getPriority("NL2K_V4_EHAM.nl2"))
        Assert.Equal(21, myKnownPackages.getPriority("nl2k_v4_ehsb80.nl2"))
        Assert.Equal(58, myKnownPackages.getPriority("nl2k_v4_libraries.nl2"))
        Assert.Equal(-1, myKnownPackages.getPriority("other.nl2"))
    End Sub

    <Fact>
    Public Sub Conflicting_packages_are_flagged_only_where_both_are_active()
        Dim myEhsb As DORMELIN_scenery_package = Package("nl2k_v4_ehsb.nl2", "EHSB", "")
        Dim myEhsb80 As DORMELIN_scenery_package = Package("nl2k_v4_ehsb80.nl2", "EHSB 80", "")
        Dim myEham As DORMELIN_scenery_package = Package("nl2k_v4_eham.nl2", "EHAM", "")
        For Each myPackage As DORMELIN_scenery_package In {myEhsb, myEhsb80, myEham}
            myPackage.SimulatorData(FLIGHT_SIMULATORS.FSX).IsActive = True
            myPackage.SimulatorData(FLIGHT_SIMULATORS.P3D_v4).IsActive = True
        Next
        ' EHSB 80 is off for P3D_v4 alone, so the two EHSB packages overlap only in FSX.
        myEhsb80.SimulatorData(FLIGHT_SIMULATORS.P3D_v4).IsActive = False
        Using myProgram As Program = Started(myEhsb, myEhsb80, myEham)
            myProgram.Run("FindConflicts")
            ' Both sides are flagged; EHAM, with no such partner, is not.
            Assert.True(myEhsb.WarningConflict And myEhsb80.WarningConflict)
            Assert.False(myEham.WarningConflict)
            Assert.True(myEhsb.SimulatorData(FLIGHT_SIMULATORS.FSX).Warning And myEhsb80.SimulatorData(FLIGHT_SIMULATORS.FSX).Warning)
            ' The per-simulator warning is set only where both packages are active.
            Assert.False(myEhsb.SimulatorData(FLIGHT_SIMULATORS.P3D_v4).Warning)
        End Using
    End Sub

    <Fact>
    Public Sub Prerequisites_are_met_by_an_equal_or_higher_library_version()
        Using myProgram As Program = Started()
            ' The first argument is what is available, the second what is asked: 4.11 meets 4.10
            ' and 5.01 meets 4.11, while 4.05 falls short of 4.10.
            Assert.True(myProgram.Run("CheckPreRequirement", "DORMELIN v4.11 libraries", "DORMELIN v4.10 libraries"))
            Assert.True(myProgram.Run("CheckPreRequirement", "DORMELIN v5.01 libraries", "DORMELIN v4.11 libraries"))
            Assert.False(myProgram.Run("CheckPreRequirement", "DORMELIN v4.05 libraries", "DORMELIN v4.10 libraries"))
            ' Names without a library version must match exactly, and a blank one matches nothing.
            Assert.True(myProgram.Run("CheckPreRequirement", "DORMELIN v4 EHAM", "DORMELIN v4 EHAM"))
            Assert.False(myProgram.Run("CheckPreRequirement", "DORMELIN v4 EHAM", "DORMELIN v4 EHAL"))
            Assert.False(myProgram.Run("CheckPreRequirement", "DORMELIN v4 EHAM", " "))

            ' The version comes from the title when set (4.11, not the name's 4.0), from the name
            ' when the title is empty, with or without the v, and is 0.0 for a title that is not a
            ' libraries title.
            Assert.Equal(4.11, myProgram.Run("getVersion", Package("a.nl2", "DORMELIN v4.0 libraries", "DORMELIN v4.11 libraries")))
            Assert.Equal(5.01, myProgram.Run("getVersion", Package("a.nl2", "DORMELIN 5.01 libraries", "")))
            Assert.Equal(0.0, myProgram.Run("getVersion", Package("a.nl2", "EHAM", "DORMELIN v4.11")))

            Dim myLibraries As DORMELIN_scenery_package = Package("nl2k_v4_libraries.nl2", "DORMELIN v4.0 libraries", "DORMELIN v4.05 libraries")
            ' Prerequired is a comma-separated list; here the warning follows the libraries' 4.05
            ' against the 4.10 asked for.
            Dim myNeeds As DORMELIN_scenery_package = Package("nl2k_v4_ehrd.nl2", "EHRD", "", "DORMELIN v4.10 libraries,DORMELIN v4 EHAM")
            CType(myProgram.Field("myPackages"), Collection).Add(myLibraries)
            CType(myProgram.Field("myPackages"), Collection).Add(myNeeds)
            myProgram.Run("FindConflicts")
            Assert.True(myNeeds.WarningPrerequired)
            ' With 4.11 now meeting 4.10, a second FindConflicts pass clears the warning, and the
            ' libraries package needs nothing itself.
            myLibraries.Title = "DORMELIN v4.11 libraries"
            myProgram.Run("FindConflicts")
            Assert.False(myNeeds.WarningPrerequired)
            Assert.False(myLibraries.WarningPrerequired)
        End Using
    End Sub

    <Fact>
    Public Sub Each_simulator_without_its_library_version_gets_a_warning()
        Using myProgram As Program = Started()
            Dim myPanel As Panel = myProgram.Control(Of Panel)("Panel_packages")
            ' With no libraries package, each simulator stub gets its own warning naming its
            ' minimum: 4.11 for FSX, 5.01 for P3D_v4, read from each warning's first child
            ' control.
            Assert.Equal({"Warning: You need to install DORMELIN v4.11 libraries or higher for FSX",
                          "Warning: You need to install DORMELIN v5.01 libraries or higher for P3D_v4"},
                         myPanel.Controls.OfType(Of NL2000V4_LibraryWarning).Select(Function(w) w.Controls(0).Text))
            CType(myProgram.Field("myPackages"), Collection).Add(Package("nl2k_v4_libraries.nl2", "DORMELIN v4.0 libraries", "DORMELIN v4.11 libraries"))
            ' A 4.11 libraries package covers FSX only, so the redraw drops FSX's warning while
            ' P3D_v4 still lacks 5.01.
            myProgram.Run("showNL2000Packages")
            Assert.Equal({"Warning: You need to install DORMELIN v5.01 libraries or higher for P3D_v4"},
                         myPanel.Controls.OfType(Of NL2000V4_LibraryWarning).Select(Function(w) w.Controls(0).Text))
        End Using
    End Sub
End Class
