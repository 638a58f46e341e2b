''' <summary>
''' Both enums use power-of-two values, so members can be combined with Or as bit flags; UNKNOWN is
''' zero, meaning no flag.
''' </summary>
Public Module DORMELIN_enums
    Public Enum FLIGHT_SIMULATORS
        FSX = 1
        FSX_SE = 2
        ESP = 4
        P3D_v1 = 8
        P3D_v2 = 16
        P3D_v3 = 32
        P3D_v4 = 64
        FSW = 128
        P3D_v5 = 256

    End Enum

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
