''' <summary>
''' Pins the numeric values of Radius and SIP enum members and the defaults of newly created
''' entries. The serializer writes enums as numbers, so any renumbering would change what goes over
''' the wire.
''' </summary>
Public Class WireCodeTests

    <Fact>
    Public Sub WireCodesStayAsPinned()
        Assert.Equal(1, CInt(Radius.OperationTypes.ListActiveSessions))
        Assert.Equal(7, CInt(Radius.OperationTypes.ListUserProfiles))
        Assert.Equal(33, CInt(Radius.OperationTypes.SendGASecret))
        Assert.Equal(255, CInt(Radius.OperationTypes.GetToken))
        Assert.Equal(10, CInt(Radius.CreditTypes.MBytesSum))
        Assert.Equal(Radius.CreditTypes.Seconds, New Radius.AccountingSessionEntry().QuotaUnit)
        Assert.Equal(Radius.AAction.SendPoD, New Radius.AccountingSessionEntry().CreditExpiryAction)
        Assert.Equal(1, CInt(Radius.AttrEvalTypes.SuccessReply))
        Assert.Equal(2, CInt(Radius.AttrEvalTypes.FailureReply))
        ' The name is pinned as well as the number, so renaming this member fails here just as
        ' renumbering would.
        Assert.Equal("FailureReply", Radius.AttrEvalTypes.FailureReply.ToString())
        Assert.Equal(1, CInt(Sip.OperationTypes.AddDestination))
        Assert.Equal(22, CInt(Sip.OperationTypes.ListIPFilter))
        Assert.Equal(1, CInt(Sip.DestinationTypes.UA))
        Assert.Equal(2, CInt(Sip.DestinationTypes.Proxy))
        Assert.Equal(3, CInt(Sip.DestinationTypes.Extension))
        Assert.Equal(Sip.Transports.None, New Sip.RegistrationEntry().Transport)
    End Sub

End Class
