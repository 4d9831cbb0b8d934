/*
 * Turns a part number, and in some cases a catalog value, into a plugin name string. The first two
 * characters of the part number pick a branch of one large switch. A few branches also read later
 * fixed positions, or check whether the catalog equals "2010", to choose between variants. A "-IP"
 * marker at positions 6 to 8 then overrides whatever the switch chose. A non-empty result gets the
 * "DRALAVIK_CATALOG_" prefix, and an unmatched prefix gives an empty string.
 */
using System;

namespace DRALAVIK
{
    public static class PluginSelector
    {
        /// <summary>
        /// Matching is ordinal and case-sensitive, so "3l" does not hit the "3L" case. A null
        /// PartNumber, or one shorter than two characters, throws before any branch runs. Branches
        /// that read further positions throw ArgumentOutOfRangeException when the string is too
        /// short for them: "16" and "79" need six characters, "19" and "29" need five, and "20" and
        /// "42" need four. Catalog is dereferenced only in the "16" and "29" branches, so a null
        /// catalog fails only there.
        /// </summary>
        public static string PluginNameFromPartNumber(string Catalog, string PartNumber)
        {
            // The empty string is the "no match" marker, and the final check at the end of the
            // method relies on it.
            string
               PART__TYPE = "";

            // The two-character prefix is the primary key, and most cases map one prefix to one
            // fixed suffix.
            switch (PartNumber.Substring(0, 2))
            {
                case "11":
                    PART__TYPE = "PART__TYPE_11";
                    break;
                // Prefixes "12", "13" and "14" share a single result through C# case fall-through
                // on empty labels.
                case "12":
                case "13":
                case "14":
                    PART__TYPE = "PART__TYPE_12";
                    break;
                case "16":
                    // IDENTIFIER1 is the pair of characters at indices 4 and 5, and IDENTIFIER2 is
                    // the single character at index 2.
                    string PART__TYPE__IDENTIFIER1 = PartNumber.Substring(4, 2);
                    string PART__TYPE__IDENTIFIER2 = PartNumber.Substring(2, 1);

                    // A value of "19" or "29" counts only when the character at index 2 is "D".
                    // For example, "16D019" gives IDENTIFIER2 "D" and IDENTIFIER1 "19", so it
                    // takes this branch, while "16A019" falls through to the final else.
                    if (PART__TYPE__IDENTIFIER1.Equals("15")
                        || PART__TYPE__IDENTIFIER1.Equals("55")
                        || PART__TYPE__IDENTIFIER1.Equals("59")
                        || (PART__TYPE__IDENTIFIER1.Equals("19") && PART__TYPE__IDENTIFIER2.Equals("D")))
                    {
                        // With catalog "2010", both the 15-group and the 25-group collapse to the
                        // same "PART__TYPE_16". Only other catalogs tell the two groups apart.
                        if (Catalog.Equals("2010")) {
                            PART__TYPE = "PART__TYPE_16";
                        } else {
                            PART__TYPE = "PART__TYPE_16_15";
                        }
                    } else if (PART__TYPE__IDENTIFIER1.Equals("25")
                        || PART__TYPE__IDENTIFIER1.Equals("65")
                        || PART__TYPE__IDENTIFIER1.Equals("69")
                        || (PART__TYPE__IDENTIFIER1.Equals("29") && PART__TYPE__IDENTIFIER2.Equals("D")))
                    {
                        if (Catalog.Equals("2010"))
                        {
                            PART__TYPE = "PART__TYPE_16";
                        }
                        else
                        {
                            PART__TYPE = "PART__TYPE_16_25";
                        }
                    }
                    else
                    {
                        // This is the catch-all for every other "16" part, whatever the catalog
                        // is.
                        PART__TYPE = "PART__TYPE_16_9";
                    }
                    break;

                case "18":
                    PART__TYPE = "PART__TYPE_18";
                    break;
                case "19":
                    // The branch looks only at the character at index 4. For "19AB2X", that
                    // character is "2", which gives "PART__TYPE_19_17", while "19AB3X" gives
                    // "PART__TYPE_19_37".
                    string PART__TYPE__IDENTIFIER3 = PartNumber.Substring(4, 1);

                    if (PART__TYPE__IDENTIFIER3.Equals("1")
                        || PART__TYPE__IDENTIFIER3.Equals("2")
                        || PART__TYPE__IDENTIFIER3.Equals("5")
                        || PART__TYPE__IDENTIFIER3.Equals("6"))
                    {
                        PART__TYPE = "PART__TYPE_19_17";
                    }
                    else
                    {
                        PART__TYPE = "PART__TYPE_19_37";
                    }
                    break;
                // The branch tests the character at index 3. For "20A2", that character is "2",
                // which gives "PART__TYPE_202". Any other character gives "PART__TYPE_209".
                case "20":
                    if (PartNumber.Substring(3, 1).Equals("2"))
                    {
                        PART__TYPE = "PART__TYPE_202";
                    }
                    else
                    {
                        PART__TYPE = "PART__TYPE_209";
                    }
                    break;
                case "21":
                    PART__TYPE = "PART__TYPE_21";
                    break;
                case "22":
                    PART__TYPE = "PART__TYPE_22";
                    break;
                case "25":
                    PART__TYPE = "PART__TYPE_25";
                    break;
                case "26":
                    PART__TYPE = "PART__TYPE_26";
                    break;
                case "27":
                    PART__TYPE = "PART__TYPE_27";
                    break;
                case "28":
                    PART__TYPE = "PART__TYPE_28";
                    break;
                // Catalog "2010" ignores the rest of the part number. Other catalogs split on
                // whether the character at index 4 is "1".
                case "29":
                    if (Catalog.Equals("2010"))
                    {
                        PART__TYPE = "PART__TYPE_29";
                    }
                    else
                    {
                        if (PartNumber.Substring(4, 1).Equals("1"))
                        {
                            PART__TYPE = "PART__TYPE_29_1";
                        }
                        else
                        {
                            PART__TYPE = "PART__TYPE_29_2";
                        }
                    }
                    break;
                case "30":
                    PART__TYPE = "PART__TYPE_30";
                    break;
                case "32":
                    PART__TYPE = "PART__TYPE_32";
                    break;
                case "33":
                    PART__TYPE = "PART__TYPE_33";
                    break;
                case "34":
                    PART__TYPE = "PART__TYPE_34";
                    break;
                case "35":
                    PART__TYPE = "PART__TYPE_35";
                    break;
                case "36":
                    PART__TYPE = "PART__TYPE_36";
                    break;
                case "37":
                    PART__TYPE = "PART__TYPE_37";
                    break;
                case "39":
                    PART__TYPE = "PART__TYPE_39";
                    break;
                // This is the only case whose prefix contains a letter.
                case "3L":
                    PART__TYPE = "PART__TYPE_3L";
                    break;
                case "40":
                    PART__TYPE = "PART__TYPE_40";
                    break;
                case "41":
                    PART__TYPE = "PART__TYPE_41";
                    break;
                // The branch checks the characters at indices 2 and 3 together. "4200xx" gives
                // "PART__TYPE_4200", while "4201xx" gives "PART__TYPE_42".
                case "42":
                    if (PartNumber.Substring(2, 2).Equals("00"))
                    {
                        PART__TYPE = "PART__TYPE_4200";
                    }
                    else
                    {
                        PART__TYPE = "PART__TYPE_42";
                    }
                    break;
                case "43":
                    PART__TYPE = "PART__TYPE_43";
                    break;
                case "44":
                    PART__TYPE = "PART__TYPE_44";
                    break;
                case "45":
                    PART__TYPE = "PART__TYPE_45";
                    break;
                case "46":
                    PART__TYPE = "PART__TYPE_46";
                    break;
                case "48":
                    PART__TYPE = "PART__TYPE_48";
                    break;
                case "49":
                    PART__TYPE = "PART__TYPE_49";
                    break;
                case "51":
                    PART__TYPE = "PART__TYPE_51";
                    break;
                case "52":
                    PART__TYPE = "PART__TYPE_52";
                    break;
                case "53":
                    PART__TYPE = "PART__TYPE_53";
                    break;
                case "54":
                    PART__TYPE = "PART__TYPE_54";
                    break;
                case "56":
                    PART__TYPE = "PART__TYPE_56";
                    break;
                case "57":
                    PART__TYPE = "PART__TYPE_57";
                    break;
                case "58":
                    PART__TYPE = "PART__TYPE_58";
                    break;
                case "60":
                    PART__TYPE = "PART__TYPE_60";
                    break;
                case "61":
                    PART__TYPE = "PART__TYPE_61";
                    break;
                case "62":
                    PART__TYPE = "PART__TYPE_62";
                    break;
                case "63":
                    PART__TYPE = "PART__TYPE_63";
                    break;
                case "64":
                    PART__TYPE = "PART__TYPE_64";
                    break;
                // Prefixes "65", "66" and "67" all share the "PART__TYPE_65" result.
                case "65":
                case "66":
                case "67":
                    PART__TYPE = "PART__TYPE_65";
                    break;
                case "70":
                    PART__TYPE = "PART__TYPE_70";
                    break;
                case "71":
                    PART__TYPE = "PART__TYPE_71";
                    break;
                case "72":
                    PART__TYPE = "PART__TYPE_72";
                    break;
                case "73":
                    PART__TYPE = "PART__TYPE_73";
                    break;
                case "74":
                    PART__TYPE = "PART__TYPE_74";
                    break;
                case "75":
                    PART__TYPE = "PART__TYPE_75";
                    break;
                case "76":
                    PART__TYPE = "PART__TYPE_76";
                    break;
                case "77":
                    PART__TYPE = "PART__TYPE_77";
                    break;
                case "78":
                    PART__TYPE = "PART__TYPE_78";
                    break;
                case "79":
                    // The character at index 5 selects the variant. For "9" and "7", the character
                    // at index 4 refines the choice further.
                    string PART__TYPE__IDENTIFIER4 = PartNumber.Substring(5, 1);

                    switch (PART__TYPE__IDENTIFIER4)
                    {
                        case "1":
                            PART__TYPE = "PART__TYPE_79_11";
                            break;
                        case "4":
                            PART__TYPE = "PART__TYPE_79_34_39";
                            break;
                        case "9":
                            // A "3" or "8" at index 4 sends a "9" part to the same result as a "4"
                            // part. For example, "79AB39" gives "PART__TYPE_79_34_39", while
                            // "79AB19" gives "PART__TYPE_79_19".
                            if (PartNumber.Substring(4, 1).Equals("3") || PartNumber.Substring(4, 1).Equals("8"))
                            {
                                PART__TYPE = "PART__TYPE_79_34_39";
                            }
                            else
                            {
                                PART__TYPE = "PART__TYPE_79_19";
                            }
                            break;
                        case "5":
                            PART__TYPE = "PART__TYPE_79_15";
                            break;
                        case "7":
                            if (PartNumber.Substring(4, 1).Equals("3") || PartNumber.Substring(4, 1).Equals("8"))
                            {
                                PART__TYPE = "PART__TYPE_79_37";
                            }
                            else
                            {
                                PART__TYPE = "PART__TYPE_79_17";
                            }
                            break;
                        // This is the only place where the method throws for a recognized prefix.
                        // Because it throws here, a "79" part with an unlisted sixth character
                        // never reaches the "-IP" check below.
                        default: throw new Exception(string.Format("unknown type {0}, plugin not found", PartNumber));
                    }
                    break;

                // Unlisted prefixes leave the marker empty, but the "-IP" check can still assign a
                // result afterward.
                default:
                    break;
            }

            // The length guard keeps Substring(6, 3) in range. This check overrides any switch
            // result. For example, "110000-IP" has "-IP" at indices 6 to 8, so it yields
            // "PART__TYPE__IP" instead of "PART__TYPE_11".
            if (PartNumber.Length >= 9 && PartNumber.Substring(6, 3).Equals("-IP"))
            {
                PART__TYPE = "PART__TYPE__IP";
            }

            // The prefix is added only to a real match, so callers get an empty string when
            // nothing matched, not the bare prefix.
            if (!PART__TYPE.Equals(""))
            {
                return "DRALAVIK_CATALOG_" + PART__TYPE;
            } else {
                return "";
            }
        }
    }
}
