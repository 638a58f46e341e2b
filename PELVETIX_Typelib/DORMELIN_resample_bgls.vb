''' <summary>
''' The seasonal files that the winter wonderland option switches. The BGL paths lie under the
''' DORMELIN folder and have no extension; ResampleDirs holds one resample package folder for each
''' resample_* package of DORMELIN_KnownPackages.
''' </summary>
Public Class DORMELIN_resample_bgls
    Public ResampleBglsSummer As New Collection
    Public ResampleBglsWinter As New Collection
    Public ResampleDirs As New Collection

    Public Sub New()
        ResampleBglsSummer.Add("nl2k_v4_libraries\scenery\dormelin_landclass_summer")
        ResampleBglsSummer.Add("nl2k_v5_libraries\scenery\dormelin_landclass_summer")

        ResampleBglsWinter.Add("nl2k_v4_libraries\scenery\dormelin_landclass_winter")
        ResampleBglsWinter.Add("nl2k_v5_libraries\scenery\dormelin_landclass_winter")

        ResampleDirs.Add("nl2k_v4_resample_dr")
        ResampleDirs.Add("nl2k_v4_resample_fl")
        ResampleDirs.Add("nl2k_v4_resample_fr")
        ResampleDirs.Add("nl2k_v4_resample_ge")
        ResampleDirs.Add("nl2k_v4_resample_gr")
        ResampleDirs.Add("nl2k_v4_resample_li")
        ResampleDirs.Add("nl2k_v4_resample_nb")
        ResampleDirs.Add("nl2k_v4_resample_nh")
        ResampleDirs.Add("nl2k_v4_resample_ov")
        ResampleDirs.Add("nl2k_v4_resample_ut")
        ResampleDirs.Add("nl2k_v4_resample_ze")
        ResampleDirs.Add("nl2k_v4_resample_zh")
    End Sub
End Class
