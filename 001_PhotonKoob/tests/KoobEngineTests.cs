/*
 * xUnit tests that check the KoobEnums parameter table, the kind and image size a Parameter
 * reports for a given book size, and how Page splits its title and tag strings into lists.
 */
using System;
using System.Drawing;
using System.Linq;
using Xunit;

namespace Photon.Koob
{
    public class KoobEngineTests
    {
        [Fact]
        public void EveryParameterRoundTripsThroughItsName()
        {
            // Every enum value must be counted by ParameterCount and must map back to itself
            // through its name and MakeParameterObject.
            var all = Enum.GetValues(typeof(KoobEnums.Parameters)).Cast<KoobEnums.Parameters>().ToList();
            Assert.Equal(all.Count, KoobEnums.ParameterCount);
            foreach (var p in all)
                Assert.Equal(p, KoobEnums.MakeParameterObject(KoobEnums.GetParmName(p)).ParameterName);
            Assert.Equal(10, KoobEnums.PrimaryElementCount);
        }

        [Fact]
        public void UnknownNamesGiveNoParameter()
        {
            // The lookup returns null instead of throwing for an unknown name or a null name.
            Assert.Null(KoobEnums.MakeParameterObject("SHOWTHANKSPAGE"));
            // A lower-case spelling of a real name also gives null, so the lookup is
            // case-sensitive.
            Assert.Null(KoobEnums.MakeParameterObject("frontcover"));
            Assert.Null(KoobEnums.MakeParameterObject(null));
        }

        [Theory]
        [InlineData(KoobEnums.Parameters.FRONTCOVER, KoobEnums.ParameterType.Image, 768, 558)]
        [InlineData(KoobEnums.Parameters.BACKINNER, KoobEnums.ParameterType.Image, 738, 598)]
        [InlineData(KoobEnums.Parameters.PAGEBOTTOMIMAGE, KoobEnums.ParameterType.Image, 338, 60)]
        [InlineData(KoobEnums.Parameters.NEXTIMAGE, KoobEnums.ParameterType.Image, 60, 30)]
        [InlineData(KoobEnums.Parameters.GOTOIMAGE, KoobEnums.ParameterType.Image, 20, 20)]
        [InlineData(KoobEnums.Parameters.SHOWPAGENO, KoobEnums.ParameterType.Character, 0, 0)]
        [InlineData(KoobEnums.Parameters.BACKCOVERDETAILS, KoobEnums.ParameterType.StringData, 0, 0)]
        public void KindAndImageSizeOnAn800By600Book(KoobEnums.Parameters p, KoobEnums.ParameterType kind, int width, int height)
        {
            var parm = new Parameter(p);
            Assert.Equal(kind, parm.ParameterDataType);
            // The indexer takes the book's width and height; the non-image kinds report a 0 by 0
            // size.
            Assert.Equal(new Size(width, height), parm[800, 600]);
        }

        [Fact]
        public void PageTitlesAndTagsSplitIntoLists()
        {
            // Empty strings give empty collections, not a single empty entry.
            var page = new Page { Title = "", Tags = "" };
            Assert.Equal(0, page.PageTitleCollection.Count);
            Assert.Equal(0, page.TagCollection.Count);
            // Titles split on semicolons and tags on commas, in order, and the collections reflect
            // values set after construction.
            page.Title = "Start;Middle";
            page.Tags = "sea,ship,storm";
            Assert.Equal(new object[] { "Start", "Middle" }, page.PageTitleCollection.Cast<object>());
            Assert.Equal(new object[] { "sea", "ship", "storm" }, page.TagCollection.Cast<object>());
        }
    }
}
