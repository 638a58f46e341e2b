''' <summary>
''' Turns a file name into a priority number by substring matching against an ordered list of
''' package identifiers, which the constructor fills once. The priority is the 1-based position in
''' that list, so identifiers added later give higher numbers; -1 means that no identifier occurs in
''' the name.
''' </summary>
Public Class DORMELIN_KnownPackages
    ''' <summary>
    ''' Acts as an ordered list; getPriority walks it in insertion order, so the position of each
    ''' AddPackage call in Init fixes that identifier's priority.
    ''' </summary>
    Private myPackages As New Collection
    Public Sub New()
        Init()
    End Sub

    Private Sub Init()

        AddPackage("eham")
        AddPackage("ehal")
        AddPackage("ehbd")
        AddPackage("ehbk")
        AddPackage("ehdl")
        AddPackage("ehdp")
        AddPackage("ehdr")
        AddPackage("eheh")
        AddPackage("ehgg")
        AddPackage("ehgr")
        AddPackage("ehho")
        AddPackage("ehhv")
        AddPackage("ehkd")
        AddPackage("ehle")
        AddPackage("ehlw")
        AddPackage("ehmz")
        AddPackage("ehnp")
        AddPackage("ehow")
        AddPackage("ehrd")
        AddPackage("ehsb")
        AddPackage("ehsb80")
        AddPackage("ehse")
        AddPackage("ehst")
        AddPackage("ehte")
        AddPackage("ehtl")
        AddPackage("ehtw")
        AddPackage("ehtw_active")
        AddPackage("ehtx")
        AddPackage("ehvb")
        AddPackage("ehvb_closed")
        AddPackage("ehvk")
        AddPackage("ehvo")
        AddPackage("ehwo")
        AddPackage("axel")
        AddPackage("heliports")
        AddPackage("middenmeer")
        AddPackage("glidersites")
        AddPackage("windparken")
        AddPackage("3d")
        AddPackage("fireworks")
        AddPackage("fotoscenery_object_excludes")
        AddPackage("traffic")
        AddPackage("education")
        AddPackage("tree_upgrade")
        AddPackage("autogen_upgrade")
        AddPackage("resample_dr")
        AddPackage("resample_fl")
        AddPackage("resample_fr")
        AddPackage("resample_ge")
        AddPackage("resample_gr")
        AddPackage("resample_li")
        AddPackage("resample_nb")
        AddPackage("resample_nh")
        AddPackage("resample_ov")
        AddPackage("resample_ut")
        AddPackage("resample_ze")
        AddPackage("resample_zh")
        AddPackage("libraries")


    End Sub

    Private Sub AddPackage(identifier As String)
        myPackages.Add(identifier)

    End Sub

    Public Function getPriority(filename As String) As Integer
        Dim myPackage As String
        Dim pos As Integer = 0
        Dim prio As Integer = -1
        ' Every entry is checked, not just the first hit, so the last matching position wins;
        ' "ehsb80_a.bgl" matches "ehsb" at 20 and "ehsb80" at 21, which gives 21.
        For Each myPackage In myPackages
            pos += 1
            ' Only the file name is lowercased, so identifiers must be stored in lower case to
            ' match; short ones such as "3d" also match inside longer names.
            If filename.ToLower.IndexOf(myPackage) <> -1 Then prio = pos

        Next
        If prio = -1 Then
            ' With no match, a debugger break is triggered only for one fixed Windows user name;
            ' otherwise -1 is returned unchanged.
            If Environment.UserName = "Renlavio" Then
                Diagnostics.Debugger.Break()
            End If
        End If

        Return prio
    End Function
End Class
