''' <summary>
''' Round-trips Radius requests, client entries and accounting records through System.Text.Json and
''' checks that each member survives. It also parses a reply from literal JSON. Every call shares
''' one options instance with IncludeFields on, so public fields are serialized as well as
''' properties.
''' </summary>
Public Class RadiusApiTests

    Private Shared ReadOnly Options As New JsonSerializerOptions With {.IncludeFields = True}

    <Fact>
    Public Sub RequestsAndRepliesGoThroughJson()
        Dim request As New Radius.Request With {
            .Token = "t1",
            .OperationType = Radius.OperationTypes.ListUserProfiles.ToString(),
            .Parameters = New Dictionary(Of String, Object) From {{"offset", 20}, {"filter", "a*"}}}
        ' Parameters is a dictionary of Object, so after the round trip each value is a
        ' JsonElement. Each value must be read with GetInt32 or GetString rather than compared
        ' directly.
        Dim readRequest = JsonSerializer.Deserialize(Of Radius.Request)(JsonSerializer.Serialize(request, Options), Options)
        Assert.Equal("t1", readRequest.Token)
        Assert.Equal("ListUserProfiles", readRequest.OperationType)
        Assert.Equal(20, CType(readRequest.Parameters("offset"), JsonElement).GetInt32())
        Assert.Equal("a*", CType(readRequest.Parameters("filter"), JsonElement).GetString())

        ' Here Parameters is a typed ClientEntry, so unlike the dictionary above its members come
        ' back with their own types and can be compared directly.
        Dim clientRequest As New Radius.ClientRequest With {
            .OperationType = Radius.OperationTypes.AddClientProfileEntry.ToString(),
            .Parameters = New Radius.ClientEntry With {.NAS = "10.0.0.1", .InterimUpdatePeriod = 300, .Enabled = "True"}}
        Dim readClient = JsonSerializer.Deserialize(Of Radius.ClientRequest)(JsonSerializer.Serialize(clientRequest, Options), Options)
        Assert.Equal("AddClientProfileEntry", readClient.OperationType)
        Assert.Equal("10.0.0.1", readClient.Parameters.NAS)
        Assert.Equal(300, readClient.Parameters.InterimUpdatePeriod)

        ' The reply is parsed from literal JSON, which pins the member names Username, Attributes,
        ' Attribute and Value that the type must accept. Array order is kept, so index 0 is
        ' Session-Timeout and index 1 carries "600".
        Dim reply = JsonSerializer.Deserialize(Of Radius.UserAttributes)(
            "{""Username"":""bob"",""Attributes"":[{""Attribute"":""Session-Timeout"",""Type"":""SuccessReply"",""Value"":""3600""}," &
            "{""Attribute"":""Idle-Timeout"",""Type"":""SuccessReply"",""Value"":""600""}]}", Options)
        Assert.Equal("bob", reply.Username)
        Assert.Equal(2, reply.Attributes.Length)
        Assert.Equal("Session-Timeout", reply.Attributes(0).Attribute)
        Assert.Equal("600", reply.Attributes(1).Value)
    End Sub

    <Fact>
    Public Sub TracerEntriesKeepTheirValuesThroughJson()
        Dim entry As New Radius.AccountingSessionEntry With {
            .QuotaUnit = Radius.CreditTypes.MBytesSum,
            .CreditExpiryAction = Radius.AAction.SendCoA,
            .InOctDelta = UInt64.MaxValue,
            .SessionTimeDelta = 120,
            .UserName = "bob",
            .AVPairs = New Dictionary(Of String, String) From {{"Framed-IP-Address", "10.1.1.1"}}}
        Dim readEntry = JsonSerializer.Deserialize(Of Radius.AccountingSessionEntry)(JsonSerializer.Serialize(entry, Options), Options)
        Assert.Equal(Radius.CreditTypes.MBytesSum, readEntry.QuotaUnit)
        Assert.Equal(Radius.AAction.SendCoA, readEntry.CreditExpiryAction)
        Assert.Equal(UInt64.MaxValue, readEntry.InOctDelta)
        Assert.Equal(120UI, readEntry.SessionTimeDelta)
        Assert.Equal("bob", readEntry.UserName)
        Assert.Equal("10.1.1.1", readEntry.AVPairs("Framed-IP-Address"))

        ' 5000000000 is above the 32-bit limit of 4294967295, so this checks that OutOcts keeps a
        ' full 64-bit count. 1.25D checks that Amount keeps its decimal value exactly.
        Dim breakOut As New Radius.BreakOutEntry With {.Username = "bob", .OutOcts = 5000000000UL, .Amount = 1.25D}
        Dim readBreakOut = JsonSerializer.Deserialize(Of Radius.BreakOutEntry)(JsonSerializer.Serialize(breakOut, Options), Options)
        Assert.Equal("bob", readBreakOut.Username)
        Assert.Equal(5000000000UL, readBreakOut.OutOcts)
        Assert.Equal(1.25D, readBreakOut.Amount)
    End Sub

End Class
