Imports Calrevel.Loyalty.Interpreter
Imports DrataLin.DataTypes
Imports DrataLin.ServiceContracts
Imports Xunit

Public Class MemberConversionTests

    ''' <summary>
    ''' Each list set here has at least one entry, and a birth date, balance and expiry points are
    ''' filled in, so each mapping step has data to carry.
    ''' </summary>
    Private Shared Function NewMember() As DataTypes.LoyaltyMember
        Return New DataTypes.LoyaltyMember With {
            .MemberId = "M1", .UserName = "ann", .Email = "ann@example.org", .ClubID = "C1", .Occupation = 4,
            .DateOfBirth = New Date(1990, 5, 6), .PreferredComplex = 2,
            .PreferredComplexList = New List(Of Integer) From {1, 2}, .PreferenceList = New List(Of Integer) From {7},
            .PreferredGenres = New List(Of Integer) From {3}, .CardList = New List(Of String) From {"CARD1"},
            .Memberships = {New DataTypes.LoyaltyMembership With {.Id = "MS1", .ClubId = "C1", .CardNumber = "CARD1", .ClubName = "Gold", .ExpiryDate = New Date(2030, 1, 1)}},
            .BalanceList = {New MemberBalance With {.BalanceTypeID = "B1", .Name = "Points", .PointsRemaining = 120D, .LifetimePointsBalanceDisplay = 300D, .IsDefault = True, .RedemptionRate = 0.5D}},
            .ExpiryPointsList = {New DataTypes.ExpiryPoints With {.PointsExpiring = 20D, .ExpireOn = New Date(2027, 1, 1), .BalanceTypeId = 1}},
            .PushNotificationSubscription = New PushNotifications.PushNotificationSubscription With {.Platform = "ios", .PushToken = "tok"}}
    End Function

    <Fact>
    Public Sub MemberRoundTripsThroughTheEngineMember()
        ' Going to the engine member, Occupation 4 becomes the string 4. PreferredComplex 2 marks
        ' the second complex in the list, index 1, as favourite.
        Dim wc = WcMemberTypeAdapter.SVCMemberToWCMember(NewMember())
        Assert.Equal("M1", wc.MemberID)
        Assert.Equal("4", wc.OccupationId)
        Assert.True(wc.PreferredComplexList(1).IsFavourite)
        Assert.Equal("tok", wc.PushToken)

        ' Passing True asks for balances and expiry points. The lists, membership and push
        ' platform come back equal to the original values.
        Dim back = WcMemberTypeAdapter.WCMemberToSvcMember(wc, True)
        Assert.Equal("ann", back.UserName)
        Assert.Equal(4, back.Occupation)
        Assert.Equal(New Date(1990, 5, 6), back.DateOfBirth.Value)
        Assert.Equal({1, 2}, back.PreferredComplexList)
        Assert.Equal({7}, back.PreferenceList)
        Assert.Equal({3}, back.PreferredGenres)
        Assert.Equal({"CARD1"}, back.CardList)
        Assert.Equal("Gold", back.Memberships.Single().ClubName)
        Assert.Equal(120D, back.BalanceList.Single().PointsRemaining)
        Assert.Equal(0.5D, back.BalanceList.Single().RedemptionRate)
        Assert.Equal(20D, back.ExpiryPointsList.Single().PointsExpiring)
        Assert.Equal("ios", back.PushNotificationSubscription.Platform)

        ' A member without a birth date keeps it unset through both conversions rather than
        ' gaining a default date.
        Dim noBirthDate = NewMember()
        noBirthDate.DateOfBirth = Nothing
        Assert.False(WcMemberTypeAdapter.WCMemberToSvcMember(WcMemberTypeAdapter.SVCMemberToWCMember(noBirthDate), False).DateOfBirth.HasValue)
    End Sub

    <Fact>
    Public Sub BalancesAreLeftOutWhenNotAskedFor()
        ' With False, the balance and expiry lists come back as Nothing, while memberships are
        ' still mapped.
        Dim back = WcMemberTypeAdapter.WCMemberToSvcMember(WcMemberTypeAdapter.SVCMemberToWCMember(NewMember()), False)
        Assert.Null(back.BalanceList)
        Assert.Null(back.ExpiryPointsList)
        Assert.Equal("CARD1", back.Memberships.Single().CardNumber)
    End Sub

    <Fact>
    Public Sub PartialPushSubscriptionBecomesEmptyStrings()
        ' One blank field is enough: with Platform empty, both PushToken and PushPlatform become
        ' empty strings even though the token was set.
        Dim member = NewMember()
        member.PushNotificationSubscription.Platform = ""
        Dim wc = WcMemberTypeAdapter.SVCMemberToWCMember(member)
        Assert.Equal("", wc.PushToken)
        Assert.Equal("", wc.PushPlatform)
        ' With no subscription at all, PushToken stays Nothing instead of becoming an empty
        ' string.
        member.PushNotificationSubscription = Nothing
        Assert.Null(WcMemberTypeAdapter.SVCMemberToWCMember(member).PushToken)
    End Sub
End Class
