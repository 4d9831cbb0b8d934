/*
 * Tests that pin down which plug-in name PluginSelector.PluginNameFromPartNumber returns for a
 * catalogue edition and a part number. The expected names show that the family in the part number
 * picks the plug-in, and that edition 2020 splits some families that 2010 keeps whole. Later
 * characters choose variants, an "-IP" ending overrides everything, and an unknown family gives an
 * empty name where an unknown family-79 variant throws.
 */
using System;
using Xunit;

namespace DRALAVIK.Tests
{
    public class PluginSelectorTests
    {
        /// <summary>
        /// The cases show that the first two digits do not map one-to-one: 421706 gives TYPE_42 but
        /// 420006 gives TYPE_4200, 670612 gives TYPE_65, and 200206 and 200906 give TYPE_202 and
        /// TYPE_209.
        /// </summary>
        [Theory]
        [InlineData("2020", "112115", "DRALAVIK_CATALOG_PART__TYPE_11")]
        [InlineData("2020", "130615", "DRALAVIK_CATALOG_PART__TYPE_12")]
        [InlineData("2020", "421706", "DRALAVIK_CATALOG_PART__TYPE_42")]
        [InlineData("2020", "420006", "DRALAVIK_CATALOG_PART__TYPE_4200")]
        [InlineData("2020", "670612", "DRALAVIK_CATALOG_PART__TYPE_65")]
        [InlineData("2020", "200206", "DRALAVIK_CATALOG_PART__TYPE_202")]
        [InlineData("2020", "200906", "DRALAVIK_CATALOG_PART__TYPE_209")]
        public void FamilyCodeSelectsPlugin(string catalog, string partNumber, string plugin)
        {
            Assert.Equal(plugin, PluginSelector.PluginNameFromPartNumber(catalog, partNumber));
        }

        /// <summary>
        /// The same part number can give different names by edition: 16A015 is plain TYPE_16 under
        /// 2010 but TYPE_16_15 under 2020. Both the letter and the last digits count, since 16D019
        /// gives _16_15 while 16A019 gives _16_9.
        /// </summary>
        [Theory]
        [InlineData("2010", "16A015", "DRALAVIK_CATALOG_PART__TYPE_16")]
        [InlineData("2020", "16A015", "DRALAVIK_CATALOG_PART__TYPE_16_15")]
        [InlineData("2020", "16A065", "DRALAVIK_CATALOG_PART__TYPE_16_25")]
        [InlineData("2020", "16D019", "DRALAVIK_CATALOG_PART__TYPE_16_15")]
        [InlineData("2020", "16A019", "DRALAVIK_CATALOG_PART__TYPE_16_9")]
        [InlineData("2010", "290016", "DRALAVIK_CATALOG_PART__TYPE_29")]
        [InlineData("2020", "290016", "DRALAVIK_CATALOG_PART__TYPE_29_1")]
        [InlineData("2020", "290026", "DRALAVIK_CATALOG_PART__TYPE_29_2")]
        public void CatalogEditionSplitsFamilies(string catalog, string partNumber, string plugin)
        {
            Assert.Equal(plugin, PluginSelector.PluginNameFromPartNumber(catalog, partNumber));
        }

        /// <summary>
        /// All cases run under edition 2020. For family 79, 790634 and 790639 share one plug-in,
        /// while every other ending listed has its own.
        /// </summary>
        [Theory]
        [InlineData("190615", "DRALAVIK_CATALOG_PART__TYPE_19_17")]
        [InlineData("190635", "DRALAVIK_CATALOG_PART__TYPE_19_37")]
        [InlineData("790611", "DRALAVIK_CATALOG_PART__TYPE_79_11")]
        [InlineData("790634", "DRALAVIK_CATALOG_PART__TYPE_79_34_39")]
        [InlineData("790639", "DRALAVIK_CATALOG_PART__TYPE_79_34_39")]
        [InlineData("790619", "DRALAVIK_CATALOG_PART__TYPE_79_19")]
        [InlineData("790615", "DRALAVIK_CATALOG_PART__TYPE_79_15")]
        [InlineData("790637", "DRALAVIK_CATALOG_PART__TYPE_79_37")]
        [InlineData("790617", "DRALAVIK_CATALOG_PART__TYPE_79_17")]
        public void VariantCharactersSelectPlugin(string partNumber, string plugin)
        {
            Assert.Equal(plugin, PluginSelector.PluginNameFromPartNumber("2020", partNumber));
        }

        [Fact]
        public void IpEndingOverridesFamily()
        {
            // The ending wins over a known family (11) and an unknown one (99) alike.
            Assert.Equal("DRALAVIK_CATALOG_PART__TYPE__IP", PluginSelector.PluginNameFromPartNumber("2020", "112115-IP"));
            Assert.Equal("DRALAVIK_CATALOG_PART__TYPE__IP", PluginSelector.PluginNameFromPartNumber("2020", "990000-IP"));
        }

        [Fact]
        public void UnknownFamilyGivesEmptyName()
        {
            // An unknown family without "-IP" gives an empty string rather than an exception.
            Assert.Equal("", PluginSelector.PluginNameFromPartNumber("2020", "990000"));
        }

        [Fact]
        public void UnknownVariantOfFamily79Throws()
        {
            // Assert.Throws requires the exact type Exception, so a subclass such as
            // ArgumentException would fail this test.
            Assert.Throws<Exception>(() => PluginSelector.PluginNameFromPartNumber("2020", "790610"));
        }
    }
}
