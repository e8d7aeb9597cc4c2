/*
 * Checks that the GSXml document and node-list types refuse construction unless the licence held
 * in ModXml grants access, then loads a small feature description and queries it. The test first
 * installs a base licence, under which both constructors throw "Unauthorized!", and then a licence
 * that grants every key. It then reads the root by name, attributes, child lists and a node picked
 * by attribute, and shows that names are matched with case.
 */
using System;
using GSXml;
using Xunit;

namespace GSXmlTests
{
    /// <summary>A licence that grants every key: for these tests only.</summary>
    class GrantingLicense : GSLicense.ClsLicense
    {
        public GrantingLicense() : base("") { }
        /// <summary>
        /// Answers true for every key, so any licence check that consults this method passes.
        /// </summary>
        public override bool get_IsAuthorization(string key) => true;
    }

    // One class: the tests share ModXml's licence holder, so they must not run side by side.
    public class GSXmlJobTests
    {
        const string FeatureXml =
            "<?xml version=\"1.0\"?><RegisterDescription ModelName=\"M1\">" +
            "<Category Name=\"Root\"><pFeature>Width</pFeature><pFeature>Gain</pFeature></Category>" +
            "<Integer Name=\"Width\"><Value>1920</Value></Integer>" +
            "<Float Name=\"Gain\"><Value>1.5</Value></Float></RegisterDescription>";

        [Fact]
        public void FeatureDocument_IsReadByNameAndAttribute_BehindTheLicence()
        {
            ModXml.G_License = new GSLicense.ClsLicense("");
            Assert.Equal("Unauthorized!", Assert.Throws<Exception>(() => new ClsXmlDocument()).Message);
            Assert.Equal("Unauthorized!", Assert.Throws<Exception>(() => new ClsXmlNodeList()).Message);

            ModXml.G_License = new GrantingLicense();
            var doc = new ClsXmlDocument();
            doc.LoadXml(FeatureXml);
            ClsXmlNode regDesc = doc.SelectSingleNode("RegisterDescription");
            Assert.NotNull(regDesc);
            Assert.Equal("M1", regDesc.GetAttribute("ModelName"));
            // An absent attribute reads as an empty string, not null.
            Assert.Equal("", regDesc.GetAttribute("Missing"));
            Assert.Equal("M1", doc.DocumentElement.GetAttribute("ModelName"));

            ClsXmlNodeList integers = regDesc.SelectNodes("Integer");
            Assert.Equal(1, integers.Count);
            // The Float list is filtered by its Name attribute, and Value is then read from the
            // node that matches.
            ClsXmlNode gain = regDesc.SelectNodes("Float").SelectSingleNodeByAttribute("Name", "Gain");
            Assert.Equal("1.5", gain.SelectSingleNode("Value").InnerText);
            // Lowercase "integer" finds nothing, because element names must match case exactly.
            Assert.Null(regDesc.SelectSingleNode("integer"));
            Assert.Equal(2, regDesc.SelectSingleNode("Category").SelectNodes("pFeature").Count);
        }
    }
}
