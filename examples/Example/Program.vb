''' <summary>
''' Builds three API request objects, prints each one as JSON, and then reads the SIP request back
''' to show how its payload is recovered. Every call uses the same options, and IncludeFields is on
''' so public fields are written and read as well as properties.
''' </summary>
Module Program

    Sub Main()
        Dim options As New JsonSerializerOptions With {.IncludeFields = True}

        Dim tokenRequest As New APITypes.APITypes.TokenRequest With {.APIUsername = "admin", .APIPassword = "secret"}
        Console.WriteLine(JsonSerializer.Serialize(tokenRequest, options))

        Dim radiusRequest As New APITypes.APITypes.Request With {
            .Token = "token-from-GetToken",
            .OperationType = APITypes.APITypes.OperationTypes.ListUserProfiles.ToString(),
            .Parameters = New Dictionary(Of String, Object) From {{"Offset", 0}, {"Limit", 25}}}
        Console.WriteLine(JsonSerializer.Serialize(radiusRequest, options))

        Dim sipRequest As New APITypes.TekSIPTypes.Request With {
            .APIPassword = "secret",
            .OperationType = APITypes.TekSIPTypes.OperationTypes.AddDestination,
            .Data = New APITypes.TekSIPTypes.DestinationProxy With {
                .Type = APITypes.TekSIPTypes.DestinationTypes.Proxy, .Name = "upstream", .Enabled = True,
                .Gateway = "sip.example.net", .Port = 5060, .Transport = APITypes.TekSIPTypes.Transports.UDP}}
        Dim sipJson = JsonSerializer.Serialize(sipRequest, options)
        Console.WriteLine(sipJson)

        Dim readBack = JsonSerializer.Deserialize(Of APITypes.TekSIPTypes.Request)(sipJson, options)
        ' After reading back, Data holds a JsonElement rather than a DestinationProxy. It
        ' therefore has to be deserialized a second time, with the same options, into the concrete
        ' type.
        If TypeOf readBack.Data Is JsonElement Then
            Dim proxy = CType(readBack.Data, JsonElement).Deserialize(Of APITypes.TekSIPTypes.DestinationProxy)(options)
            Console.WriteLine($"Destination {proxy.Name}: {proxy.Type} via {proxy.Gateway}")
        End If
    End Sub

End Module
