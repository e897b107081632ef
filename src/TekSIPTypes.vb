''' <summary>
''' Groups plain data classes and enums that have public fields and no logic, used to describe
''' requests and the records they carry. A Request holds an API password, an OperationTypes value
''' that picks the action, and an untyped Data payload. Destinations form an inheritance chain from
''' DestinationType to Destination, then to DestinationExtension or DestinationUA, and
''' DestinationProxy extends DestinationUA. A proxy therefore carries every UA field plus
''' credentials. Transports is shared by DestinationUA and RegistrationEntry.
''' </summary>
Public Class TekSIPTypes
#Region "Request"
    Public Class Request
        Public APIPassword As String
        ''' <summary>
        ''' None is the first member, so an OperationType that is never assigned reads as None (0).
        ''' </summary>
        Public OperationType As OperationTypes
        ''' <summary>
        ''' Typed as Object, so it holds whatever runtime type the caller stores, and readers must
        ''' cast it before using its fields.
        ''' </summary>
        Public Data As Object
    End Class

    Public Enum OperationTypes
        None
        AddDestination
        RemoveDestination
        ListDestination
        AddRoute
        RemoveRoute
        ListRoute
        ListSession
        TerminateSession
        ReadLogs
        ClearLogs
        ReadCounters
        ClearCounters
        AddExtension
        RemoveExtension
        ListExtension
        ListRegistration
        TerminateRegistration
        ListQuarantineEntry
        RemoveQuarantineEntry
        AddIPFilter
        RemoveIPFilter
        ListIPFilter
    End Enum

#End Region

#Region "Destination"

    Public Class DestinationType
        Public Type As DestinationTypes
        Public Name As String

    End Class

    Public Enum DestinationTypes
        ''' <summary>
        ''' Numbering starts at 1, so Proxy is 2 and Extension is 3, and 0, the default of an
        ''' unassigned Type field, matches no named member.
        ''' </summary>
        UA = 1
        Proxy
        Extension
    End Enum

    Public Class Destination
        Inherits DestinationType

        Public Enabled As Boolean
        Public RemovePrefix As Boolean
        Public MediaEncryption As Boolean
        Public AddPrefix As String
        Public TranslationProfile As String
    End Class

    Public Class DestinationExtension
        Inherits Destination

        Public Extension As String
    End Class

    Public Class DestinationUA
        Inherits Destination

        Public Domain As String
        Public Gateway As String
        Public Port As Integer
        Public Transport As Transports
        Public Capacity As Integer
        Public Ping As Boolean
    End Class

    Public Class DestinationProxy
        Inherits DestinationUA

        Public Username As String
        Public AuthUsername As String
        Public Password As String
        Public Register As Boolean
        Public Timeout As Integer
    End Class


#End Region

#Region "Route"
    Public Class Route
        Public Order As Integer
        Public Prefix As String
        Public Destination As String
        Public Enabled As Boolean
    End Class


#End Region

#Region "Log"
    Public Class LogEntry

        Public EntryDateTime As Date
        Public Type As String
        Public Message As String

        Public Sub New()
        End Sub

    End Class

#End Region

#Region "Counter"
    Public Class CounterEntry

        Public Name As String
        ''' <summary>
        ''' Kept as text rather than a number, so any arithmetic on a counter needs parsing first.
        ''' </summary>
        Public Value As String

    End Class

#End Region

#Region "Session"
    Public Class SessionEntry
        Public SessionId As String
        Public From As String
        Public [To] As String
        Public Established As Date

        Public Sub New()
        End Sub
    End Class

#End Region

#Region "Extension"
    ''' <summary>
    ''' Inherits Request, so each Extension also holds APIPassword, OperationType and Data besides
    ''' its own fields.
    ''' </summary>
    Public Class Extension
        Inherits Request

        Public Username As String
        Public Password As String
        Public Redirection As String
        Public AllowExternalCalls As Boolean
        Public RecordCalls As Boolean
        Public Prefix As String
        Public ExternalRoute As String
        Public Enabled As Boolean
    End Class
#End Region

#Region "Registration"

    ''' <summary>
    ''' None is 0, so it is the value of any Transport field left unset in DestinationUA or
    ''' RegistrationEntry.
    ''' </summary>
    Public Enum Transports
        None
        UDP
        TCP
        TLS
        WS
        WSS
    End Enum

    Public Class RegistrationEntry
        Public EndpointId As String
        Public UserAgent As String
        Public IPAddress As String
        Public Port As Integer
        Public Transport As Transports
        Public Expires As Date
        Public Status As String

        Public Sub New()
        End Sub
    End Class
#End Region

#Region "Quarantine"
Public Class QuarantineEntry
    Public Address As String
    Public UserAgent As String
    Public EntryDateTime As Date

    Public Sub New()
    End Sub
End Class

#End Region

End Class
