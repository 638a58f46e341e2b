Public Module DORMELIN_enums
    ''' <summary>
    ''' Values are distinct powers of two, so several can be combined in one bitmask.
    ''' </summary>
    Public Enum FLIGHT_SIMULATORS
        FSX = 1
        FSXSTEAM = 2
        ESP = 4
        PREPAR3D = 8
        PREPAR3DV2 = 16
        PREPAR3DV3 = 32
        PREPAR3DV4 = 64
        FSW = 128

    End Enum

    ''' <summary>
    ''' UNKNOWN is zero, the empty mask.
    ''' </summary>
    Public Enum PACKAGE_TYPES
        UNKNOWN = 0
        MANUAL = 1
        INSTALLER = 2
        BASE = 4
        AIRPORT = 8
        AIRPORTSMALL = 16
        RESAMPLE = 32
        OTHER = 64
    End Enum
End Module
