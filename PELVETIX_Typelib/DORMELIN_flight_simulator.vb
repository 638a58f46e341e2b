''' <summary>
''' Groups one simulator's type, paths, config file names, registry key name and scenery config
''' handler. Only the type is set on construction, and both nullable flags stay Nothing until
''' assigned.
''' </summary>
Public Class DORMELIN_flight_simulator
Public SimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS
Public DataPath As String
Public FsCfgFileName As String
Public SceneryCfgFileName As String
Public RegistryKeyName As String
Public SavedFlightPath As String
Public SceneryCfgHandler As FS_SceneryCfg_Handler
Public ExePath As String
Public IsActive As Boolean?
Public TmpActive As Boolean?

Public Sub New(ByVal flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS)

	SimulatorType = flightSimulatorType

End Sub
End Class
