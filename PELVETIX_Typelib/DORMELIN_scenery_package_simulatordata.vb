''' <summary>
''' Tracks one package's state for a single simulator, which is fixed at construction: support (True
''' by default), activation, and a warning flag.
''' </summary>
Public Class DORMELIN_scenery_package_simulatordata
    Private mySimulator As FLIGHT_SIMULATORS
    Private mySimulatorSupported As Boolean = True
    Private myActive As Boolean
    Private myWarning As Boolean
    Public ReadOnly Property Simulator() As FLIGHT_SIMULATORS
        Get
            Return mySimulator
        End Get
    End Property

    ''' <summary>
    ''' Clearing support also clears activation; setting it back to True does not restore
    ''' activation.
    ''' </summary>
    Public Property SimulatorSupported As Boolean
        Set(value As Boolean)
            mySimulatorSupported = value
            If Not mySimulatorSupported Then
                myActive = False
            End If
        End Set
        Get
            Return mySimulatorSupported
        End Get
    End Property

    ''' <summary>
    ''' While unsupported, any value forces False, so a package is never active for an unsupported
    ''' simulator.
    ''' </summary>
    Public Property IsActive As Boolean
        Set(value As Boolean)
            If mySimulatorSupported Then
                myActive = value
            Else
                myActive = False
            End If
        End Set
        Get
            Return myActive
        End Get
    End Property

    Public Property Warning As Boolean
        Get
            Return myWarning
        End Get
        Set(value As Boolean)
            myWarning = value
        End Set
    End Property

    Public Sub New(simulator As FLIGHT_SIMULATORS)
        mySimulator = simulator
    End Sub

End Class
