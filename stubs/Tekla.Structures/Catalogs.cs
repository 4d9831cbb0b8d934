// Stand-in for the CAD host's API (not the host itself): a small profile catalogue.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;

namespace Tekla.Structures.Catalogs
{
    public class ProfileItem
    {
        /// <summary>
        /// These enums define only PROFILE_UNKNOWN, so the numbers cast from Parametric have no
        /// names here. In Tekla Structures the enums name each profile type.
        /// </summary>
        public enum ProfileItemTypeEnum { PROFILE_UNKNOWN = 0 }
        public enum ProfileItemSubTypeEnum { PROFILE_UNKNOWN = 0 }

        public ProfileItemTypeEnum ProfileItemType { get; internal set; }
        public ProfileItemSubTypeEnum ProfileItemSubType { get; internal set; }
    }

    public class ProfileItemParameter
    {
        public string Property { get; internal set; }
        public double Value { get; internal set; }
    }

    public class LibraryProfileItem : ProfileItem
    {
        public string ProfileName { get; internal set; }
        public ArrayList aProfileItemParameters { get; internal set; }
    }

    public class ParametricProfileItem : ProfileItem
    {
        public string ProfilePrefix { get; internal set; }
    }

    public class ProfileItemEnumerator
    {
        readonly IList items;
        int index = -1;

        internal ProfileItemEnumerator(IList items) { this.items = items; }

        public object Current { get { return items[index]; } }
        public bool MoveNext() { return ++index < items.Count; }
    }

    public class CatalogHandler
    {
        /// <summary>I-sections: name, height, width, flange thickness.</summary>
        static readonly object[][] Library =
        {
            new object[] { "HEA200", 190.0, 200.0, 10.0 },
            new object[] { "HEB200", 200.0, 200.0, 15.0 },
            new object[] { "HEB300", 300.0, 300.0, 19.0 },
            new object[] { "IPE200", 200.0, 100.0, 8.5 },
            new object[] { "IPE300", 300.0, 150.0, 10.7 },
        };

        /// <summary>Plates (BL), round bars (D) and tapered rods (ROD).</summary>
        static readonly object[][] Parametric = { new object[] { "BL", 6, 6001 }, new object[] { "D", 7, 7003 }, new object[] { "ROD", 5, 5001 } };

        /// <summary>
        /// This always returns true in the stub, while in Tekla Structures it tells whether a
        /// running Tekla Structures can be reached.
        /// </summary>
        public bool GetConnectionStatus() { return true; }

        /// <summary>
        /// Library profiles come from the fixed five-row table above, not from the model's profile
        /// catalogue as in Tekla Structures.
        /// </summary>
        public ProfileItemEnumerator GetLibraryProfileItems()
        {
            return new ProfileItemEnumerator(Library.Select(r => new LibraryProfileItem
            {
                ProfileName = (string)r[0],
                aProfileItemParameters = new ArrayList
                {
                    new ProfileItemParameter { Property = "HEIGHT", Value = (double)r[1] },
                    new ProfileItemParameter { Property = "WIDTH", Value = (double)r[2] },
                    new ProfileItemParameter { Property = "FLANGE_THICKNESS", Value = (double)r[3] },
                },
            }).ToList());
        }

        public ProfileItemEnumerator GetParametricProfileItems()
        {
            return new ProfileItemEnumerator(Parametric.Select(r => new ParametricProfileItem
            {
                ProfilePrefix = (string)r[0],
                ProfileItemType = (ProfileItem.ProfileItemTypeEnum)(int)r[1],
                ProfileItemSubType = (ProfileItem.ProfileItemSubTypeEnum)(int)r[2],
            }).ToList());
        }

        /// <summary>The report properties of a profile: round tubes (RO) and bars (D, RU) give
        /// their diameter, library I-sections their height, width and flange thickness.</summary>
        internal static Dictionary<string, object> ProfileProperties(string profile)
        {
            var r = new Dictionary<string, object>();
            Match m = Regex.Match(profile ?? "", @"^(RO|RU|D)([0-9.]+)");
            if (m.Success)
            {
                r["PROFILE_TYPE"] = m.Groups[1].Value == "RO" ? "RO" : "RU";
                r["PROFILE.DIAMETER"] = double.Parse(m.Groups[2].Value, CultureInfo.InvariantCulture);
                return r;
            }
            object[] row = Library.FirstOrDefault(l => (string)l[0] == profile);
            if (row != null)
            {
                r["PROFILE_TYPE"] = "I";
                r["HEIGHT"] = row[1];
                r["WIDTH"] = row[2];
                r["PROFILE.FLANGE_THICKNESS"] = row[3];
            }
            return r;
        }
    }
}
