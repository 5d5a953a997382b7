/*
 * Checks the member and password-reset maps that the host's mapper setup configures, using the
 * static Mapper. A sample member is mapped to the interpreter's member type and back again, and
 * nulls map to null in both directions. A reset request and its reply are mapped into fresh
 * instances of the other side's types.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AutoMapper;
using Calrevel.Connect.Loyalty;
using Xunit;
using Connect = Calrevel.Connect.Services;
using Contracts = DrataLin.ServiceContracts;
using DataTypes = DrataLin.DataTypes;
using Engine = Calrevel.Loyalty.Interpreter;

namespace ServiceProxy.Tests
{
    // J21, the profile side: the member maps of ConnectApiMapperProfile as the host loads it.
    public class MemberMapTests
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so the host mapper setup runs before every
        /// test that uses the static Mapper.
        /// </summary>
        public MemberMapTests() => Host.ConfigureMapper();

        /// <summary>
        /// Every list is set, even the empty ones, and there is one membership, balance and
        /// expiring-points entry each, so the round trip has data to carry back.
        /// </summary>
        private static DataTypes.LoyaltyMember NewMember() => new DataTypes.LoyaltyMember
        {
            MemberId = "M1", UserName = "ann", ClubID = "C1", Occupation = 4, CardList = new List<string> { "CARD1" },
            PreferredComplexList = new List<int> { 2 }, PreferenceList = new List<int>(), PreferredGenres = new List<int>(),
            Memberships = new[] { new DataTypes.LoyaltyMembership { Id = "MS1", ClubId = "C1", ClubName = "Gold" } },
            BalanceList = new[] { new DataTypes.MemberBalance { BalanceTypeID = "B1", Name = "Points", PointsRemaining = 120m } },
            ExpiryPointsList = new[] { new DataTypes.ExpiryPoints { PointsExpiring = 20m, BalanceTypeId = 1 } }
        };

        [Fact]
        public void MemberMapsToTheEngineMemberAndBackWithBalances()
        {
            var engine = Mapper.Map<DataTypes.LoyaltyMember, Engine.LoyaltyMember>(NewMember());
            Assert.Equal("M1", engine.MemberID);
            // The integer occupation 4 becomes the string "4" on the engine side and is parsed
            // back to 4 below.
            Assert.Equal("4", engine.OccupationId);
            Assert.Equal("Gold", engine.Memberships.Single().ClubName);

            var back = Mapper.Map<Engine.LoyaltyMember, DataTypes.LoyaltyMember>(engine);
            Assert.Equal("ann", back.UserName);
            Assert.Equal(4, back.Occupation);
            Assert.Equal(new[] { "CARD1" }, back.CardList);
            Assert.Equal(120m, back.BalanceList.Single().PointsRemaining);
            Assert.Equal(20m, back.ExpiryPointsList.Single().PointsExpiring);

            // A null source gives null, not an empty object, in both directions.
            Assert.Null(Mapper.Map<DataTypes.LoyaltyMember, Engine.LoyaltyMember>(null));
            Assert.Null(Mapper.Map<Engine.LoyaltyMember, DataTypes.LoyaltyMember>(null));
        }

        [Fact]
        public void PasswordResetMapsOutAndBack()
        {
            var request = new Connect.Requests.LoyaltyMemberPasswordReset.InitiatePasswordResetRequest
            {
                Username = "ann",
                EmailData = new LoyaltyMemberPasswordResetEmailData { InternetTicketingHomeUrl = "https://tickets.example/" }
            };
            // This overload maps into the given new instance and returns it.
            var contract = Mapper.Map(request, new Contracts.InitiatePasswordResetRequest());
            Assert.Equal("ann", contract.Username);
            Assert.Equal("https://tickets.example/", contract.EmailData.InternetTicketingHomeUrl);

            var code = Guid.NewGuid();
            var reply = new Contracts.InitiatePasswordResetResponse
            {
                PasswordResetCode = new DataTypes.LoyaltyMemberPasswordResetCode { MembershipId = "MS1", ResetCode = code },
                Member = NewMember(),
                UniqueMemberCannotBeIdentified = true
            };
            var response = Mapper.Map(reply, new Connect.Responses.LoyaltyMemberPasswordReset.InitiatePasswordResetResponse());
            Assert.Equal(code, response.PasswordResetCode.ResetCode);
            Assert.Equal("M1", response.Member.MemberID);
            Assert.True(response.UniqueMemberCannotBeIdentified);
            // MemberNotFound is never set on the reply, so it must still be false after mapping.
            Assert.False(response.MemberNotFound);
        }
    }
}
