''' <summary>
''' Declares only data shapes, with no behavior: enums and field-only classes and structures.
''' Request and ClientRequest each pair a token with operation text, and differ in the payload they
''' carry: a loose string-keyed dictionary for Request, a typed ClientEntry for ClientRequest.
''' Session, user, group, client, log and counter entries, and a paging wrapper around a list of
''' strings, are the shapes that go into those payloads or come back in responses. The two
''' structures marked Serializable hold per-session accounting and breakout figures. They use the
''' CreditTypes, AAction and AttrEvalTypes enums beside them.
''' </summary>
Public Class APITypes

    #Region "Request/Response Constructs"

    ''' <summary>
    ''' Only None is pinned to 0; each later member takes the previous value plus one, so
    ''' ListActiveSessions is 1, ListUserProfiles is 7, ListClientProfiles is 23 and SendGASecret is
    ''' 33. Inserting or reordering a member shifts every value after it, which changes any stored
    ''' or transmitted numeric form.
    ''' </summary>
    Public Enum OperationTypes
        None = 0
        ListActiveSessions
        GetActiveSessionEntry
        ClearActiveSessionEntry
        KillActiveSessionEntry
        DisconnectActiveSessionEntry
        UpdateActiveSessionEntry

        ListUserProfiles
        GetUserProfileEntry
        AddUserProfileEntry
        DeleteUserProfileEntry
        AddUserAttributeEntry
        DeleteUserAttributeEntry
        EnableUserProfile
        DisableUserProfile

        ListGroupProfiles
        GetGroupProfileEntry
        AddGroupProfileEntry
        DeleteGroupProfileEntry
        AddGroupAttributeEntry
        DeleteGroupAttributeEntry
        EnableGroupProfile
        DisableGroupProfile

        ListClientProfiles
        GetClientProfileEntry
        AddClientProfileEntry
        DeleteClientProfileEntry
        EnableClientProfileEntry
        DisableClientProfileEntry

        GetCounters
        ResetCounters

        GetLogs
        ClearLogs

        SendGASecret

        ''' <summary>
        ''' Pinned to 255 so it keeps its value whatever is added between SendGASecret and it.
        ''' </summary>
        GetToken = 255
    End Enum

    Public Class Request
        Public Token As String
        ''' <summary>
        ''' Kept as a String rather than an OperationTypes value, so no enum range check applies
        ''' when a request is built or read.
        ''' </summary>
        Public OperationType As String
        Public Parameters As Dictionary(Of String, Object)
    End Class

    Public Class ClientRequest
        Public Token As String
        Public OperationType As String
        ''' <summary>
        ''' Unlike Request, the payload here is one typed ClientEntry instead of a dictionary.
        ''' </summary>
        Public Parameters As ClientEntry
    End Class

    Public Class TokenRequest
        Public APIUsername As String
        Public APIPassword As String
    End Class

    Public Class Session
        Public Username As String
        Public tracid As String
    End Class

    Public Class SessionEntry
        Public tracid As String
        Public SessionID As String
        Public TimeStamp As DateTime
        Public Username As String
        Public GroupName As String
        Public NasIPAddr As String
        Public NasIdentifier As String
        Public NasPort As String
        Public NasPortType As String
        Public NasPortId As String
        Public ServiceType As String
        Public FramedIPAddr As String
        Public CallingStationID As String
        Public CalledStationID As String
    End Class

    Public Class ClientEntry
        Public NAS As String
        Public Secret As String
        Public Vendor As String
        Public UserRegEx As String
        Public KillCommand As String
        Public InterimUpdatePeriod As Integer
        Public Group As String
        Public Description As String
        Public Enabled As String
    End Class

    Public Class UserAttributes
        Public Username As String
        Public Attributes As AttributeEntry()
    End Class

    Public Class GroupAttributes
        Public Groupname As String
        Public Attributes As AttributeEntry()
    End Class

    Public Class AttributeEntry
        Public Attribute As String
        Public Type As String
        Public Value As String
    End Class

    Public Class LogEntry
        Public EntryDateTime As DateTime
        Public Type As String
        Public Message As String
    End Class

    Public Class CounterEntry
        Public Name As String
        Public Value As String
    End Class

    Public Class ListResponse
        Public Offset As Integer
        Public Limit As Integer
        Public PageCount As Integer
        Public List As List(Of String)
    End Class

#End Region

#Region "RadiusTracerEntries"

    ''' <summary>
    ''' Starts at -1, so Seconds is 0, Minutes is 1, BytesIn is 2 and MBytesSum is 10; None is the
    ''' only negative member.
    ''' </summary>
    Public Enum CreditTypes
        None = -1
        Seconds
        Minutes
        BytesIn
        KBytesIn
        MBytesIn
        BytesOut
        KBytesOut
        MBytesOut
        BytesSum
        KBytesSum
        MBytesSum
    End Enum

    ''' <summary>
    ''' As with CreditTypes, None is -1 and the real actions run from 0 (SendPoD) to 3 (Reject).
    ''' </summary>
    Public Enum AAction
        None = -1
        SendPoD
        IssueKillCommand
        SendCoA
        Reject
    End Enum

    ''' <summary>
    ''' Being a Structure, assigning an entry copies its fields. The AVPairs dictionary, however, is
    ''' a reference, so both copies still share one dictionary.
    ''' </summary>
    <Serializable()>
    Public Structure AccountingSessionEntry
        Public AccountingStart As DateTime
        Public QuotaUnit As CreditTypes
        Public Delta As UInt64
        Public InOctDelta As UInt64
        Public OutOctDelta As UInt64
        Public SessionTimeDelta As UInt32
        Public CreditExpiryAction As AAction
        Public QuotaWarningThreshold As Integer
        Public QuotaWarningIssued As Boolean
        Public UserName As String
        Public OUserName As String
        Public GroupName As String
        Public RateTable As String
        Public CreditConsumed As Boolean
        Public Prepaid As Boolean
        Public sessionid As String
        Public ras As String
        Public mac As String
        Public tracid As String
        Public AccountingFreePeriods As String
        Public AVPairs As Dictionary(Of String, String)

        Public ExternalAccountingAction As String
        Public AccountingAction As String

        Public EmailAddress As String
        Public Description As String

        Public SimultaneousLimitAction As Integer
        Public UserSessionLimit As Integer
    End Structure

    ''' <summary>
    ''' Every member has an explicit value from 0 to 7, so reordering the lines does not change the
    ''' numbers.
    ''' </summary>
    Public Enum AttrEvalTypes
        Check = 0
        SuccessReply = 1
        FailureReply = 2
        Informational = 3
        DHCPSuccessReply = 4
        DHCPFailureReply = 5
        CoASet = 6
        CoAReset = 7
    End Enum

    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public, so these are as accessible as the
    ''' Public fields elsewhere.
    ''' </summary>
    <Serializable()>
    Public Structure BreakOutEntry
        Dim Username As String
        Dim InputOcts As UInt64
        Dim OutOcts As UInt64
        Dim SessionTime As UInt64
        Dim Amount As Decimal
    End Structure

#End Region

End Class
