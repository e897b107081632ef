''' <summary>
''' Checks SIP request payloads and read-out records against System.Text.Json. RoundTrip wraps a
''' payload in a Request, serializes it and reads it back, and asserts that the password and
''' operation survive. It then re-reads the JsonElement left in Data as the payload type. The
''' read-out tests parse literal JSON arrays and objects directly into the entry types.
''' </summary>
Public Class SipApiTests

    Private Shared ReadOnly Options As New JsonSerializerOptions With {.IncludeFields = True}

    Private Shared Function RoundTrip(Of T)(data As T, operation As Sip.OperationTypes) As T
        Dim request As New Sip.Request With {.APIPassword = "pw", .OperationType = operation, .Data = data}
        Dim read = JsonSerializer.Deserialize(Of Sip.Request)(JsonSerializer.Serialize(request, Options), Options)
        Assert.Equal("pw", read.APIPassword)
        Assert.Equal(operation, read.OperationType)
        ' Assert.IsType fails the test unless Data comes back as a JsonElement, and it returns the
        ' value cast. That cast value is ready for a second Deserialize into T with the same
        ' options.
        Return Assert.IsType(Of JsonElement)(read.Data).Deserialize(Of T)(Options)
    End Function

    <Fact>
    Public Sub RequestsCarryTheirDataThroughJson()
        Dim proxy As New Sip.DestinationProxy With {
            .Type = Sip.DestinationTypes.Proxy, .Name = "upstream", .Gateway = "sip.example.net", .Port = 5060,
            .Transport = Sip.Transports.TCP, .Enabled = True}
        ' RoundTrip only checks that the operation comes back unchanged. Nothing here ties
        ' AddDestination to a DestinationProxy payload.
        Dim readProxy = RoundTrip(proxy, Sip.OperationTypes.AddDestination)
        Assert.Equal(Sip.DestinationTypes.Proxy, readProxy.Type)
        Assert.Equal("upstream", readProxy.Name)
        Assert.Equal("sip.example.net", readProxy.Gateway)
        Assert.Equal(5060, readProxy.Port)
        Assert.Equal(Sip.Transports.TCP, readProxy.Transport)
        Assert.True(readProxy.Enabled)

        Dim route As New Sip.Route With {.Order = 2, .Prefix = "00"}
        Dim readRoute = RoundTrip(route, Sip.OperationTypes.AddRoute)
        Assert.Equal(2, readRoute.Order)
        Assert.Equal("00", readRoute.Prefix)

        Dim extension As New Sip.Extension With {.Username = "101", .RecordCalls = True, .Enabled = True}
        Dim readExtension = RoundTrip(extension, Sip.OperationTypes.AddExtension)
        Assert.Equal("101", readExtension.Username)
        Assert.True(readExtension.RecordCalls)
    End Sub

    <Fact>
    Public Sub ReadOutsReadBackFromJson()
        Dim registrations = JsonSerializer.Deserialize(Of List(Of Sip.RegistrationEntry))(
            "[{""EndpointId"":""101"",""IPAddress"":""192.0.2.7"",""Port"":5062,""Transport"":3,""Expires"":""2026-12-16T10:00:00Z""}]", Options)
        Assert.Equal("101", registrations(0).EndpointId)
        Assert.Equal(5062, registrations(0).Port)
        Assert.Equal(Sip.Transports.TLS, registrations(0).Transport)

        Dim sessions = JsonSerializer.Deserialize(Of List(Of Sip.SessionEntry))(
            "[{""SessionId"":""s1"",""From"":""101"",""To"":""102""},{""SessionId"":""s2"",""From"":""103"",""To"":""104""}]", Options)
        Assert.Equal(2, sessions.Count)
        Assert.Equal("101", sessions(0).From)
        Assert.Equal("104", sessions(1).To)

        ' The timestamp has no offset, so it reads back with the same date and time fields as the
        ' expected Date built below.
        Dim log = JsonSerializer.Deserialize(Of Sip.LogEntry)("{""EntryDateTime"":""2026-12-16T10:00:00"",""Type"":""Error"",""Message"":""m""}", Options)
        Assert.Equal(New Date(2026, 12, 16, 10, 0, 0), log.EntryDateTime)
        Assert.Equal("m", log.Message)
        Dim counter = JsonSerializer.Deserialize(Of Sip.CounterEntry)("{""Name"":""Calls"",""Value"":""7""}", Options)
        Assert.Equal("Calls", counter.Name)
        Assert.Equal("7", counter.Value)
        Dim quarantine = JsonSerializer.Deserialize(Of Sip.QuarantineEntry)("{""Address"":""198.51.100.9"",""UserAgent"":""scanner""}", Options)
        Assert.Equal("198.51.100.9", quarantine.Address)
        Assert.Equal("scanner", quarantine.UserAgent)
    End Sub

End Class
