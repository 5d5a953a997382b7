' Copies loyalty member data field by field between the service contract types and the interpreter
' types, in both directions. The two member conversions are the entry points, and they call the
' membership, balance, translation and expiry-point helpers for nested items. Translations are
' copied only from the interpreter side. Expiry points are copied through AutoMapper and
' everything else by hand, so a field added to either side must be added to both methods of the
' matching pair.
Imports DrataLin.DataTypes

''' <summary>
''' Stateless shared conversions between the service contract types and the
''' Calrevel.Loyalty.Interpreter types. The only shared state they touch is AutoMapper's static
''' configuration.
''' </summary>
Public Class WcMemberTypeAdapter

    ''' <summary>
    ''' Copies the five membership fields one to one. A Nothing argument raises
    ''' NullReferenceException here, whereas the balance helpers return Nothing for Nothing.
    ''' </summary>
    Public Shared Function WCMembershipToSvcMembership(ByVal wcMembership As Calrevel.Loyalty.Interpreter.LoyaltyMembership) As LoyaltyMembership
        Return New LoyaltyMembership With
            {
                .Id = wcMembership.Id,
                .ClubId = wcMembership.ClubId,
                .CardNumber = wcMembership.CardNumber,
                .ClubName = wcMembership.ClubName,
                .ExpiryDate = wcMembership.ExpiryDate
            }
    End Function
    ''' <summary>
    ''' Mirror of WCMembershipToSvcMembership over the same five fields; SVCMemberToWCMember applies
    ''' it to each membership through Select.
    ''' </summary>
    Public Shared Function SvcMembershipToWcMembership(ByVal svcMembership As LoyaltyMembership) As Calrevel.Loyalty.Interpreter.LoyaltyMembership
        Return New Calrevel.Loyalty.Interpreter.LoyaltyMembership With
            {
                .Id = svcMembership.Id,
                .ClubId = svcMembership.ClubId,
                .CardNumber = svcMembership.CardNumber,
                .ClubName = svcMembership.ClubName,
                .ExpiryDate = svcMembership.ExpiryDate
            }
    End Function

    ''' <summary>
    ''' Copies a balance into the service shape, including its translated names. A Nothing balance
    ''' maps to Nothing, so list elements keep their positions.
    ''' </summary>
    Public Shared Function WCMemberBalanceToSvcMemberBalance(ByVal wcLoyaltyBal As Calrevel.Loyalty.Interpreter.BalanceType) As MemberBalance
        Dim svcLoyaltyBal As New MemberBalance

        If wcLoyaltyBal Is Nothing Then
            Return Nothing
        End If

        With wcLoyaltyBal
            svcLoyaltyBal.BalanceTypeID = .BalanceTypeID
            svcLoyaltyBal.LifetimePointsBalanceDisplay = .LifetimePointsBalanceDisplay
            svcLoyaltyBal.Name = .Name
            svcLoyaltyBal.PointsRemaining = .PointsRemaining
            svcLoyaltyBal.Message = .Message
            svcLoyaltyBal.IsDefault = .IsDefault
            svcLoyaltyBal.RedemptionRate = .RedemptionRate
            svcLoyaltyBal.NameAlt = .NameAlt
            ' The helper returns Nothing for a Nothing source rather than an empty list.
            svcLoyaltyBal.NameTranslations = LoyaltyTranslationsToSvcTranslations(.NameTranslations)
        End With

        Return svcLoyaltyBal
    End Function

    ''' <summary>
    ''' Projects each translation and renames LanguageCode to LanguageTag. ToList runs the query at
    ''' once, so the result no longer depends on the source sequence. For example, two source
    ''' entries give a two-item list in the same order, and an empty source gives an empty list.
    ''' </summary>
    Private Shared Function LoyaltyTranslationsToSvcTranslations(ByVal nameTranslations As IEnumerable(Of Calrevel.Loyalty.Interpreter.Translation)) As List(Of Translation)
        If nameTranslations Is Nothing Then Return Nothing
        Dim svcTranslations = From t In nameTranslations
                              Select New Translation With
                                  {
                                      .LanguageTag = t.LanguageCode,
                                      .Text = t.Text
                                  }

        Return svcTranslations.ToList
    End Function

    ''' <summary>
    ''' Builds the interpreter balance through its seven-argument constructor, in the order ID,
    ''' Name, NameAlt, lifetime display, points remaining, message and default flag. RedemptionRate
    ''' is not a constructor argument, so it is set afterwards. NameTranslations is not copied in
    ''' this direction.
    ''' </summary>
    Public Shared Function SvcMemberBalanceToWcMemberBalance(ByVal svcLoyaltyBal As MemberBalance) As Calrevel.Loyalty.Interpreter.BalanceType
        If svcLoyaltyBal Is Nothing Then
            Return Nothing
        End If

        Dim wcLoyaltyBal As New Calrevel.Loyalty.Interpreter.BalanceType(svcLoyaltyBal.BalanceTypeID, svcLoyaltyBal.Name, svcLoyaltyBal.NameAlt, svcLoyaltyBal.LifetimePointsBalanceDisplay, _
                                                                       svcLoyaltyBal.PointsRemaining, svcLoyaltyBal.Message, svcLoyaltyBal.IsDefault)
        wcLoyaltyBal.RedemptionRate = svcLoyaltyBal.RedemptionRate

        Return wcLoyaltyBal
    End Function


    ''' <summary>
    ''' Builds an interpreter member from a service member by copying the scalar fields first and
    ''' then rebuilding each nested list. The argument must be non-null. Items are appended to the
    ''' new member's own collections, so those collections must exist once the member is
    ''' constructed; an empty or Nothing source list leaves them as constructed.
    ''' </summary>
    Public Shared Function SVCMemberToWCMember(ByVal svcMember As LoyaltyMember) As Calrevel.Loyalty.Interpreter.LoyaltyMember
        Dim wcMember As New Calrevel.Loyalty.Interpreter.LoyaltyMember
        With wcMember
            .CardNumber = svcMember.CardNumber
            .Pin = svcMember.Pin
            .Email = svcMember.Email
            .FirstName = svcMember.FirstName
            .LastName = svcMember.LastName
            .FullName = svcMember.FullName
            .MemberID = svcMember.MemberId
            .MobilePhone = svcMember.MobilePhone
            .HomePhone = svcMember.HomePhone
            .Address1 = svcMember.Address1
            .City = svcMember.City
            .ClubID = svcMember.ClubID
            ' GetValueOrDefault supplies Date.MinValue when no date of birth is set.
            .DateOfBirth = svcMember.DateOfBirth.GetValueOrDefault
            .EducationLevel = svcMember.EducationLevel
            .Gender = svcMember.Gender
            .HouseholdIncome = svcMember.HouseholdIncome
            .MemberID = svcMember.MemberId
            .MiddleName = svcMember.MiddleName
            .Password = svcMember.Password
            .PersonsInHousehold = svcMember.PersonsInHousehold
            .SendNewsletter = svcMember.SendNewsletter
            .State = svcMember.State
            .Status = svcMember.Status
            .Suburb = svcMember.Suburb
            .UserName = svcMember.UserName
            .ZipCode = svcMember.ZipCode
            .PickupComplex = svcMember.PickupComplex
            .PreferredComplex = svcMember.PreferredComplex
            .WishToReceiveSMS = svcMember.WishToReceiveSMS
            .ContactByThirdParty = svcMember.ContactByThirdParty

            .ClubName = svcMember.ClubName
            .ExpiryDate = svcMember.ExpiryDate

            .WorkZipCode = svcMember.WorkZipCode
            .GiftCard = svcMember.GiftCard
            .GiftCardBalance = svcMember.GiftCardBalance
            ' Occupation is stored as text on the interpreter side: for example, 4 becomes "4",
            ' and the reverse conversion parses it back.
            .OccupationId = svcMember.Occupation.ToString
            .MaritalStatus = svcMember.MaritalStatus
            .MailingFrequency = svcMember.MailingFrequency

            .MemberItemId = svcMember.MemberItemId
            .MemberLevelId = svcMember.MemberLevelId
            .MemberLevelName = svcMember.MemberLevelName
            .ExternalID = svcMember.ExternalID
            .NationalID = svcMember.NationalID

            ' Push details are copied only as a complete pair. If both platform and token are
            ' non-empty, both are copied; if either is empty, both become empty strings; with no
            ' subscription, only the token is set, to Nothing. The reverse conversion builds a
            ' subscription whenever the token is not Nothing. The empty-string case therefore
            ' comes back as a subscription with empty fields, and the Nothing case comes back with
            ' no subscription.
            If Not svcMember.PushNotificationSubscription Is Nothing Then
                If Not String.IsNullOrEmpty(svcMember.PushNotificationSubscription.Platform) AndAlso Not String.IsNullOrEmpty(svcMember.PushNotificationSubscription.PushToken) Then
                    .PushToken = svcMember.PushNotificationSubscription.PushToken
                    .PushPlatform = svcMember.PushNotificationSubscription.Platform
                Else
                    .PushToken = String.Empty
                    .PushPlatform = String.Empty
                End If
            Else
                .PushToken = Nothing
            End If
            .IsAnonymous = svcMember.IsAnonymous

            Dim pref As Calrevel.Loyalty.Interpreter.PreferredComplex
            ' Each preferred complex ID becomes a text entry, flagged as favourite when it matches
            ' PreferredComplex. For example, the list {12, 7} with PreferredComplex 7 gives "12"
            ' not favourite and "7" favourite.
            If Not svcMember.PreferredComplexList Is Nothing Then
                For k As Integer = 0 To svcMember.PreferredComplexList.Count - 1
                    pref = New Calrevel.Loyalty.Interpreter.PreferredComplex
                    pref.ComplexID = svcMember.PreferredComplexList(k).ToString
                    pref.IsFavourite = (pref.ComplexID = svcMember.PreferredComplex.ToString)
                    .PreferredComplexList.Add(pref)
                Next
            End If
            Dim fav As Calrevel.Loyalty.Interpreter.Favourite
            'favorites
            If Not svcMember.PreferenceList Is Nothing Then
                For j As Integer = 0 To svcMember.PreferenceList.Count - 1
                    fav = New Calrevel.Loyalty.Interpreter.Favourite
                    fav.FavouriteID = svcMember.PreferenceList(j).ToString
                    .PreferenceList.Add(fav)
                Next
            End If
            Dim genre As Integer
            ' Genres are stored as Favourite entries in GenreList, the same item type as
            ' PreferenceList, with the genre number as text.
            If Not svcMember.PreferredGenres Is Nothing Then
                For Each genre In svcMember.PreferredGenres
                    .GenreList.Add(New Calrevel.Loyalty.Interpreter.Favourite With {.FavouriteID = genre.ToString})
                Next
            End If

            ' Memberships are replaced only when the source has at least one; otherwise the new
            ' member keeps the Memberships it was constructed with.
            If svcMember.Memberships IsNot Nothing AndAlso svcMember.Memberships.Count > 0 Then
                .Memberships = svcMember.Memberships.Select(AddressOf SvcMembershipToWcMembership).ToList()
            End If

            If Not svcMember.CardList Is Nothing Then
                For i As Integer = 0 To svcMember.CardList.Count - 1
                    .CardList.Add(New Calrevel.Loyalty.Interpreter.LoyaltyCard With {.CardNumber = svcMember.CardList(i)})
                Next
            End If


            ' Each balance goes through SvcMemberBalanceToWcMemberBalance, so a Nothing element
            ' becomes a Nothing entry at the same index.
            If svcMember.BalanceList IsNot Nothing AndAlso svcMember.BalanceList.Count > 0 Then
                For i = 0 To svcMember.BalanceList.Count - 1
                    .BalanceList.Add(SvcMemberBalanceToWcMemberBalance(svcMember.BalanceList(i)))
                Next
            End If


            ' Expiry points are mapped one element at a time through AutoMapper, in source order.
            If Not svcMember.ExpiryPointsList Is Nothing AndAlso svcMember.ExpiryPointsList.Count > 0 Then
                For i As Integer = 0 To svcMember.ExpiryPointsList.Count - 1
                    .ExpiryPointsList.Add(SvcExpiryPointsToWcExpiryPoints(svcMember.ExpiryPointsList(i)))
                Next
            End If
        End With
        Return wcMember
    End Function
    ''' <summary>
    ''' The reverse of SVCMemberToWCMember. Balances and expiry points are carried only when
    ''' includeBalances is True. A default date of birth, the engine's unset one, comes back unset.
    ''' </summary>
    Public Shared Function WCMemberToSvcMember(ByVal wcMember As Calrevel.Loyalty.Interpreter.LoyaltyMember, ByVal includeBalances As Boolean) As LoyaltyMember
        Dim svcMember As New LoyaltyMember
        With svcMember
            .CardNumber = wcMember.CardNumber
            .Pin = wcMember.Pin
            .Email = wcMember.Email
            .FirstName = wcMember.FirstName
            .LastName = wcMember.LastName
            .FullName = wcMember.FullName
            .MemberId = wcMember.MemberID
            .MobilePhone = wcMember.MobilePhone
            .HomePhone = wcMember.HomePhone
            .Address1 = wcMember.Address1
            .City = wcMember.City
            .ClubID = wcMember.ClubID
            If wcMember.DateOfBirth <> Date.MinValue Then .DateOfBirth = wcMember.DateOfBirth
            .EducationLevel = wcMember.EducationLevel
            .Gender = wcMember.Gender
            .HouseholdIncome = wcMember.HouseholdIncome
            .MiddleName = wcMember.MiddleName
            .Password = wcMember.Password
            .PersonsInHousehold = wcMember.PersonsInHousehold
            .SendNewsletter = wcMember.SendNewsletter
            .State = wcMember.State
            .Status = wcMember.Status
            .Suburb = wcMember.Suburb
            .UserName = wcMember.UserName
            .ZipCode = wcMember.ZipCode
            .PickupComplex = wcMember.PickupComplex
            .PreferredComplex = wcMember.PreferredComplex
            .WishToReceiveSMS = wcMember.WishToReceiveSMS
            .ContactByThirdParty = wcMember.ContactByThirdParty

            .ClubName = wcMember.ClubName
            .ExpiryDate = wcMember.ExpiryDate

            .WorkZipCode = wcMember.WorkZipCode
            .GiftCard = wcMember.GiftCard
            .GiftCardBalance = wcMember.GiftCardBalance
            ' TryParse writes straight into Occupation, and a non-numeric or empty OccupationId
            ' leaves it at 0 because TryParse sets its result to 0 on failure. For example, "4"
            ' gives 4 and "n/a" gives 0.
            Integer.TryParse(wcMember.OccupationId, .Occupation)
            .MaritalStatus = wcMember.MaritalStatus
            .MailingFrequency = wcMember.MailingFrequency

            .MemberItemId = wcMember.MemberItemId
            .MemberLevelId = wcMember.MemberLevelId
            .MemberLevelName = wcMember.MemberLevelName
            .ExternalID = wcMember.ExternalID
            .NationalID = wcMember.NationalID

            If wcMember.PushToken IsNot Nothing Then
                .PushNotificationSubscription = New PushNotifications.PushNotificationSubscription With {.PushToken = wcMember.PushToken, .Platform = wcMember.PushPlatform}
            End If
            .IsAnonymous = wcMember.IsAnonymous

            ' CInt turns each text ID back into a number, so every complex, preference and genre
            ' ID must be numeric text. "12" gives 12, while a non-numeric value throws
            ' InvalidCastException and ends the whole conversion.
            .PreferredComplexList = wcMember.PreferredComplexList.Select(Function(p) CInt(p.ComplexID)).ToList()
            .PreferenceList = wcMember.PreferenceList.Select(Function(f) CInt(f.FavouriteID)).ToList()
            .PreferredGenres = wcMember.GenreList.Select(Function(f) CInt(f.FavouriteID)).ToList()
            ' These Select calls need the interpreter member's lists to be non-null; empty lists
            ' give empty results.
            .Memberships = wcMember.Memberships.Select(AddressOf WCMembershipToSvcMembership).ToArray()
            .CardList = wcMember.CardList.Select(Function(c) c.CardNumber).ToList()

            If includeBalances Then
                .BalanceList = wcMember.BalanceList.Select(AddressOf WCMemberBalanceToSvcMemberBalance).ToArray()
                .ExpiryPointsList = wcMember.ExpiryPointsList.Select(AddressOf WcExpiryPointsToSvcExpiryPoints).ToArray()
            End If
        End With
        Return svcMember
    End Function
    Private Shared Function WcExpiryPointsToSvcExpiryPoints(ByVal loyaltyExpiryPoints As Calrevel.Loyalty.Interpreter.ExpiryPoints) As ExpiryPoints

        ' CreateMap registers the type pair in AutoMapper's static configuration before Map copies
        ' the members with matching names, so the mapping works whichever direction ran first.
        AutoMapper.Mapper.CreateMap(Of Calrevel.Loyalty.Interpreter.ExpiryPoints, ExpiryPoints)()

        Return AutoMapper.Mapper.Map(Of Calrevel.Loyalty.Interpreter.ExpiryPoints, ExpiryPoints)(loyaltyExpiryPoints)
    End Function
    Private Shared Function SvcExpiryPointsToWcExpiryPoints(ByVal loyaltyExpiryPoints As ExpiryPoints) As Calrevel.Loyalty.Interpreter.ExpiryPoints

        ' Same pattern as the opposite direction, with the source and destination types swapped.
        AutoMapper.Mapper.CreateMap(Of ExpiryPoints, Calrevel.Loyalty.Interpreter.ExpiryPoints)()

        Return AutoMapper.Mapper.Map(Of ExpiryPoints, Calrevel.Loyalty.Interpreter.ExpiryPoints)(loyaltyExpiryPoints)
    End Function

End Class
