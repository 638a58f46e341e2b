''' <summary>
''' Builds a fixed list of conflicting package pairs in the constructor; callers read KnownConflicts
''' directly, and one identifier can appear in several pairs.
''' </summary>
Public Class DORMELIN_KnownPackageConflicts
    Public KnownConflicts As New List(Of DORMELIN_KnownPackageConflict)
    Public Sub New()
        KnownConflicts.Add(New DORMELIN_KnownPackageConflict("ehsb80", "ehsb"))
        KnownConflicts.Add(New DORMELIN_KnownPackageConflict("ehtw_active", "ehtw"))
        KnownConflicts.Add(New DORMELIN_KnownPackageConflict("ehvb_closed", "ehvb"))

        KnownConflicts.Add(New DORMELIN_KnownPackageConflict("_3d", "exclude"))
        KnownConflicts.Add(New DORMELIN_KnownPackageConflict("traffic_prepar3d", "traffic."))
        KnownConflicts.Add(New DORMELIN_KnownPackageConflict("traffic_fsx", "traffic."))
        ' traffic_prepar3d is listed twice, once against "traffic." and once against traffic_fsx.
        KnownConflicts.Add(New DORMELIN_KnownPackageConflict("traffic_prepar3d", "traffic_fsx"))

    End Sub

End Class
