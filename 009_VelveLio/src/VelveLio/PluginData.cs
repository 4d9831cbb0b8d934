/*
 * Holds the input values for a Tekla Structures plugin as public fields, each tagged with
 * StructuresField so the plugin framework can bind it to the attribute with that key. Nineteen
 * leading fields hold settings that belong to no numbered group: catalog, mark and drawing
 * numbers, pipe diameter, five loads, insulation, temperature, three moves, working range, force
 * deviation, preset position and spring rate. The rest form 24 groups, prefixed P01 to P24, and
 * each group has the same twelve fields in the same order. The class has no methods or logic, so
 * the code that receives an instance reads and interprets every value.
 */
using Tekla.Structures;
using Tekla.Structures.Model;
using Tekla.Structures.Plugins;

namespace VelveLio
{
	/// <summary>
	/// Pure data holder with no constructor and no field initializers. Until the framework or a
	/// caller assigns them, strings start as null and numbers as 0, by the usual CLR defaults, so
	/// consuming code should expect those values for any field that was never set.
	/// </summary>
	public class PluginData
	{
		#region Fields
		
		/// <summary>
		/// The framework matches on the string inside StructuresField, not on the C# field name.
		/// For every field in this class the two are spelled the same. Changing a key string
		/// detaches the field from any value stored under the old key, even if the field name stays
		/// the same.
		/// </summary>
		[StructuresField("Catalog")]
		public string Catalog;
		
		/// <summary>
		/// The mark number and both drawing numbers are strings, not numbers, so values that
		/// contain letters, dashes or leading zeros are kept exactly as entered.
		/// </summary>
		[StructuresField("HangerMarkNumber")]
		public string HangerMarkNumber;
		
		[StructuresField("CustomerDrwNumber")]
		public string CustomerDrwNumber;
		
		[StructuresField("VelvavexDrwNumber")]
		public string VelvavexDrwNumber;
		
		/// <summary>
		/// PipeDiameter is a double, so fractional diameters pass through without rounding. Nothing
		/// here checks for zero or negative values; any range rule belongs to the code that reads
		/// it.
		/// </summary>
		[StructuresField("PipeDiameter")]
		public double PipeDiameter;
		
		/// <summary>
		/// The five loads are separate fields, Load1 to Load5, not an array, because each one needs
		/// its own StructuresField key. Code that handles them together must name all five fields,
		/// or build the keys "Load1" through "Load5".
		/// </summary>
		[StructuresField("Load1")]
		public double Load1;
		
		[StructuresField("Load2")]
		public double Load2;
		
		[StructuresField("Load3")]
		public double Load3;
		
		[StructuresField("Load4")]
		public double Load4;
		
		[StructuresField("Load5")]
		public double Load5;
		
		/// <summary>
		/// Insulation is an int rather than a bool, so any whole number can arrive. The reading
		/// code decides which values it accepts and what each one selects.
		/// </summary>
		[StructuresField("Insulation")]
		public int Insulation;
		
		/// <summary>
		/// Temperature is the only shared scalar here that is neither a load, a move nor a
		/// spring-related value. It is a double, so it can hold negative or fractional input
		/// unchanged.
		/// </summary>
		[StructuresField("Temperature")]
		public double Temperature;
		
		/// <summary>
		/// Move1 to Move3 follow the same numbered pattern as the loads: three independent doubles
		/// with keys "Move1" to "Move3".
		/// </summary>
		[StructuresField("Move1")]
		public double Move1;
		
		[StructuresField("Move2")]
		public double Move2;
		
		[StructuresField("Move3")]
		public double Move3;
		
		/// <summary>
		/// WorkingRange, ForceDeviation, PresetPosition and SpringRate close the shared block. They
		/// are plain doubles with no bounds or relations enforced between them.
		/// </summary>
		[StructuresField("WorkingRange")]
		public double WorkingRange;
		
		[StructuresField("ForceDeviation")]
		public double ForceDeviation;
		
		[StructuresField("PresetPosition")]
		public double PresetPosition;
		
		[StructuresField("SpringRate")]
		public double SpringRate;
		
		/// <summary>
		/// First of the 24 numbered groups. Each group holds twelve fields in the same order:
		/// PartNumber, Edim, BlockPos, Width, Rot90, Ori, pipe, Xoff, Yoff, Zoff, BotCon and
		/// Material. The key is the two-digit prefix, an underscore, then the suffix, so group 1's
		/// part number uses the key "P01_PartNumber".
		/// </summary>
		[StructuresField("P01_PartNumber")]
		public string P01_PartNumber;
		
		/// <summary>
		/// Edim, BlockPos and Width are doubles, so fractional values are kept exactly as entered.
		/// </summary>
		[StructuresField("P01_Edim")]
		public double P01_Edim;
		
		[StructuresField("P01_BlockPos")]
		public double P01_BlockPos;
		
		[StructuresField("P01_Width")]
		public double P01_Width;
		
		/// <summary>
		/// Rot90, Ori and BotCon are ints, so they hold whole-number selections, not measurements.
		/// Their accepted values are defined wherever a group is consumed.
		/// </summary>
		[StructuresField("P01_Rot90")]
		public int P01_Rot90;
		
		[StructuresField("P01_Ori")]
		public int P01_Ori;
		
		/// <summary>
		/// In every group this key uses a lower-case "pipe" suffix, unlike the capitalised suffixes
		/// around it. Code or dialog definitions that build or refer to these keys must use that
		/// exact spelling, such as "P01_pipe".
		/// </summary>
		[StructuresField("P01_pipe")]
		public double P01_pipe;
		
		/// <summary>
		/// Xoff, Yoff and Zoff give the three offsets of a group as separate doubles. Each axis has
		/// its own key, so one axis can be set without touching the other two.
		/// </summary>
		[StructuresField("P01_Xoff")]
		public double P01_Xoff;
		
		[StructuresField("P01_Yoff")]
		public double P01_Yoff;
		
		[StructuresField("P01_Zoff")]
		public double P01_Zoff;
		
		[StructuresField("P01_BotCon")]
		public int P01_BotCon;
		
		/// <summary>
		/// Material is kept as free text per group. The class does not check it against any list,
		/// so an empty or null value is passed through as it is.
		/// </summary>
		[StructuresField("P01_Material")]
		public string P01_Material;
		
		/// <summary>
		/// P02 repeats P01's twelve-field layout exactly. No code here links one group to another,
		/// so any order or dependency between groups is defined by the consumer.
		/// </summary>
		[StructuresField("P02_PartNumber")]
		public string P02_PartNumber;
		
		[StructuresField("P02_Edim")]
		public double P02_Edim;
		
		[StructuresField("P02_BlockPos")]
		public double P02_BlockPos;
		
		[StructuresField("P02_Width")]
		public double P02_Width;
		
		[StructuresField("P02_Rot90")]
		public int P02_Rot90;
		
		[StructuresField("P02_Ori")]
		public int P02_Ori;
		
		[StructuresField("P02_pipe")]
		public double P02_pipe;
		
		[StructuresField("P02_Xoff")]
		public double P02_Xoff;
		
		[StructuresField("P02_Yoff")]
		public double P02_Yoff;
		
		[StructuresField("P02_Zoff")]
		public double P02_Zoff;
		
		[StructuresField("P02_BotCon")]
		public int P02_BotCon;
		
		[StructuresField("P02_Material")]
		public string P02_Material;
		
		/// <summary>
		/// P03 follows the same pattern. Because the groups share suffixes, a change to one suffix
		/// (for example renaming Edim) must be made in all 24 groups, or the groups will no longer
		/// line up.
		/// </summary>
		[StructuresField("P03_PartNumber")]
		public string P03_PartNumber;
		
		[StructuresField("P03_Edim")]
		public double P03_Edim;
		
		[StructuresField("P03_BlockPos")]
		public double P03_BlockPos;
		
		[StructuresField("P03_Width")]
		public double P03_Width;
		
		[StructuresField("P03_Rot90")]
		public int P03_Rot90;
		
		[StructuresField("P03_Ori")]
		public int P03_Ori;
		
		[StructuresField("P03_pipe")]
		public double P03_pipe;
		
		[StructuresField("P03_Xoff")]
		public double P03_Xoff;
		
		[StructuresField("P03_Yoff")]
		public double P03_Yoff;
		
		[StructuresField("P03_Zoff")]
		public double P03_Zoff;
		
		[StructuresField("P03_BotCon")]
		public int P03_BotCon;
		
		[StructuresField("P03_Material")]
		public string P03_Material;
		
		[StructuresField("P04_PartNumber")]
		public string P04_PartNumber;
		
		[StructuresField("P04_Edim")]
		public double P04_Edim;
		
		[StructuresField("P04_BlockPos")]
		public double P04_BlockPos;
		
		[StructuresField("P04_Width")]
		public double P04_Width;
		
		[StructuresField("P04_Rot90")]
		public int P04_Rot90;
		
		[StructuresField("P04_Ori")]
		public int P04_Ori;
		
		[StructuresField("P04_pipe")]
		public double P04_pipe;
		
		[StructuresField("P04_Xoff")]
		public double P04_Xoff;
		
		[StructuresField("P04_Yoff")]
		public double P04_Yoff;
		
		[StructuresField("P04_Zoff")]
		public double P04_Zoff;
		
		[StructuresField("P04_BotCon")]
		public int P04_BotCon;
		
		[StructuresField("P04_Material")]
		public string P04_Material;
		
		[StructuresField("P05_PartNumber")]
		public string P05_PartNumber;
		
		[StructuresField("P05_Edim")]
		public double P05_Edim;
		
		[StructuresField("P05_BlockPos")]
		public double P05_BlockPos;
		
		[StructuresField("P05_Width")]
		public double P05_Width;
		
		[StructuresField("P05_Rot90")]
		public int P05_Rot90;
		
		[StructuresField("P05_Ori")]
		public int P05_Ori;
		
		[StructuresField("P05_pipe")]
		public double P05_pipe;
		
		[StructuresField("P05_Xoff")]
		public double P05_Xoff;
		
		[StructuresField("P05_Yoff")]
		public double P05_Yoff;
		
		[StructuresField("P05_Zoff")]
		public double P05_Zoff;
		
		[StructuresField("P05_BotCon")]
		public int P05_BotCon;
		
		[StructuresField("P05_Material")]
		public string P05_Material;
		
		[StructuresField("P06_PartNumber")]
		public string P06_PartNumber;
		
		[StructuresField("P06_Edim")]
		public double P06_Edim;
		
		[StructuresField("P06_BlockPos")]
		public double P06_BlockPos;
		
		[StructuresField("P06_Width")]
		public double P06_Width;
		
		[StructuresField("P06_Rot90")]
		public int P06_Rot90;
		
		[StructuresField("P06_Ori")]
		public int P06_Ori;
		
		[StructuresField("P06_pipe")]
		public double P06_pipe;
		
		[StructuresField("P06_Xoff")]
		public double P06_Xoff;
		
		[StructuresField("P06_Yoff")]
		public double P06_Yoff;
		
		[StructuresField("P06_Zoff")]
		public double P06_Zoff;
		
		[StructuresField("P06_BotCon")]
		public int P06_BotCon;
		
		[StructuresField("P06_Material")]
		public string P06_Material;
		
		[StructuresField("P07_PartNumber")]
		public string P07_PartNumber;
		
		[StructuresField("P07_Edim")]
		public double P07_Edim;
		
		[StructuresField("P07_BlockPos")]
		public double P07_BlockPos;
		
		[StructuresField("P07_Width")]
		public double P07_Width;
		
		[StructuresField("P07_Rot90")]
		public int P07_Rot90;
		
		[StructuresField("P07_Ori")]
		public int P07_Ori;
		
		[StructuresField("P07_pipe")]
		public double P07_pipe;
		
		[StructuresField("P07_Xoff")]
		public double P07_Xoff;
		
		[StructuresField("P07_Yoff")]
		public double P07_Yoff;
		
		[StructuresField("P07_Zoff")]
		public double P07_Zoff;
		
		[StructuresField("P07_BotCon")]
		public int P07_BotCon;
		
		[StructuresField("P07_Material")]
		public string P07_Material;
		
		[StructuresField("P08_PartNumber")]
		public string P08_PartNumber;
		
		[StructuresField("P08_Edim")]
		public double P08_Edim;
		
		[StructuresField("P08_BlockPos")]
		public double P08_BlockPos;
		
		[StructuresField("P08_Width")]
		public double P08_Width;
		
		[StructuresField("P08_Rot90")]
		public int P08_Rot90;
		
		[StructuresField("P08_Ori")]
		public int P08_Ori;
		
		[StructuresField("P08_pipe")]
		public double P08_pipe;
		
		[StructuresField("P08_Xoff")]
		public double P08_Xoff;
		
		[StructuresField("P08_Yoff")]
		public double P08_Yoff;
		
		[StructuresField("P08_Zoff")]
		public double P08_Zoff;
		
		[StructuresField("P08_BotCon")]
		public int P08_BotCon;
		
		[StructuresField("P08_Material")]
		public string P08_Material;
		
		/// <summary>
		/// P09 shows why the prefix is zero-padded to two digits. Code that builds keys from a
		/// group index must format 9 as "P09" and 10 as "P10". Writing "P9_Edim" would match no
		/// field.
		/// </summary>
		[StructuresField("P09_PartNumber")]
		public string P09_PartNumber;
		
		[StructuresField("P09_Edim")]
		public double P09_Edim;
		
		[StructuresField("P09_BlockPos")]
		public double P09_BlockPos;
		
		[StructuresField("P09_Width")]
		public double P09_Width;
		
		[StructuresField("P09_Rot90")]
		public int P09_Rot90;
		
		[StructuresField("P09_Ori")]
		public int P09_Ori;
		
		[StructuresField("P09_pipe")]
		public double P09_pipe;
		
		[StructuresField("P09_Xoff")]
		public double P09_Xoff;
		
		[StructuresField("P09_Yoff")]
		public double P09_Yoff;
		
		[StructuresField("P09_Zoff")]
		public double P09_Zoff;
		
		[StructuresField("P09_BotCon")]
		public int P09_BotCon;
		
		[StructuresField("P09_Material")]
		public string P09_Material;
		
		/// <summary>
		/// P10 is the first group whose number needs both digits. Zero-padding also makes the keys
		/// sort correctly as text, so "P09_…" comes before "P10_…" rather than after "P1…".
		/// </summary>
		[StructuresField("P10_PartNumber")]
		public string P10_PartNumber;
		
		[StructuresField("P10_Edim")]
		public double P10_Edim;
		
		[StructuresField("P10_BlockPos")]
		public double P10_BlockPos;
		
		[StructuresField("P10_Width")]
		public double P10_Width;
		
		[StructuresField("P10_Rot90")]
		public int P10_Rot90;
		
		[StructuresField("P10_Ori")]
		public int P10_Ori;
		
		[StructuresField("P10_pipe")]
		public double P10_pipe;
		
		[StructuresField("P10_Xoff")]
		public double P10_Xoff;
		
		[StructuresField("P10_Yoff")]
		public double P10_Yoff;
		
		[StructuresField("P10_Zoff")]
		public double P10_Zoff;
		
		[StructuresField("P10_BotCon")]
		public int P10_BotCon;
		
		[StructuresField("P10_Material")]
		public string P10_Material;
		
		[StructuresField("P11_PartNumber")]
		public string P11_PartNumber;
		
		[StructuresField("P11_Edim")]
		public double P11_Edim;
		
		[StructuresField("P11_BlockPos")]
		public double P11_BlockPos;
		
		[StructuresField("P11_Width")]
		public double P11_Width;
		
		[StructuresField("P11_Rot90")]
		public int P11_Rot90;
		
		[StructuresField("P11_Ori")]
		public int P11_Ori;
		
		[StructuresField("P11_pipe")]
		public double P11_pipe;
		
		[StructuresField("P11_Xoff")]
		public double P11_Xoff;
		
		[StructuresField("P11_Yoff")]
		public double P11_Yoff;
		
		[StructuresField("P11_Zoff")]
		public double P11_Zoff;
		
		[StructuresField("P11_BotCon")]
		public int P11_BotCon;
		
		[StructuresField("P11_Material")]
		public string P11_Material;
		
		/// <summary>
		/// P12 sits at the midpoint of the 24 groups. Its keys follow the same prefix-and-suffix
		/// rule, so the full key can be derived from the group number and suffix alone, for example
		/// "P12_Zoff".
		/// </summary>
		[StructuresField("P12_PartNumber")]
		public string P12_PartNumber;
		
		[StructuresField("P12_Edim")]
		public double P12_Edim;
		
		[StructuresField("P12_BlockPos")]
		public double P12_BlockPos;
		
		[StructuresField("P12_Width")]
		public double P12_Width;
		
		[StructuresField("P12_Rot90")]
		public int P12_Rot90;
		
		[StructuresField("P12_Ori")]
		public int P12_Ori;
		
		[StructuresField("P12_pipe")]
		public double P12_pipe;
		
		[StructuresField("P12_Xoff")]
		public double P12_Xoff;
		
		[StructuresField("P12_Yoff")]
		public double P12_Yoff;
		
		[StructuresField("P12_Zoff")]
		public double P12_Zoff;
		
		[StructuresField("P12_BotCon")]
		public int P12_BotCon;
		
		[StructuresField("P12_Material")]
		public string P12_Material;
		
		[StructuresField("P13_PartNumber")]
		public string P13_PartNumber;
		
		[StructuresField("P13_Edim")]
		public double P13_Edim;
		
		[StructuresField("P13_BlockPos")]
		public double P13_BlockPos;
		
		[StructuresField("P13_Width")]
		public double P13_Width;
		
		[StructuresField("P13_Rot90")]
		public int P13_Rot90;
		
		[StructuresField("P13_Ori")]
		public int P13_Ori;
		
		[StructuresField("P13_pipe")]
		public double P13_pipe;
		
		[StructuresField("P13_Xoff")]
		public double P13_Xoff;
		
		[StructuresField("P13_Yoff")]
		public double P13_Yoff;
		
		[StructuresField("P13_Zoff")]
		public double P13_Zoff;
		
		[StructuresField("P13_BotCon")]
		public int P13_BotCon;
		
		[StructuresField("P13_Material")]
		public string P13_Material;
		
		[StructuresField("P14_PartNumber")]
		public string P14_PartNumber;
		
		[StructuresField("P14_Edim")]
		public double P14_Edim;
		
		[StructuresField("P14_BlockPos")]
		public double P14_BlockPos;
		
		[StructuresField("P14_Width")]
		public double P14_Width;
		
		[StructuresField("P14_Rot90")]
		public int P14_Rot90;
		
		[StructuresField("P14_Ori")]
		public int P14_Ori;
		
		[StructuresField("P14_pipe")]
		public double P14_pipe;
		
		[StructuresField("P14_Xoff")]
		public double P14_Xoff;
		
		[StructuresField("P14_Yoff")]
		public double P14_Yoff;
		
		[StructuresField("P14_Zoff")]
		public double P14_Zoff;
		
		[StructuresField("P14_BotCon")]
		public int P14_BotCon;
		
		[StructuresField("P14_Material")]
		public string P14_Material;
		
		[StructuresField("P15_PartNumber")]
		public string P15_PartNumber;
		
		[StructuresField("P15_Edim")]
		public double P15_Edim;
		
		[StructuresField("P15_BlockPos")]
		public double P15_BlockPos;
		
		[StructuresField("P15_Width")]
		public double P15_Width;
		
		[StructuresField("P15_Rot90")]
		public int P15_Rot90;
		
		[StructuresField("P15_Ori")]
		public int P15_Ori;
		
		[StructuresField("P15_pipe")]
		public double P15_pipe;
		
		[StructuresField("P15_Xoff")]
		public double P15_Xoff;
		
		[StructuresField("P15_Yoff")]
		public double P15_Yoff;
		
		[StructuresField("P15_Zoff")]
		public double P15_Zoff;
		
		[StructuresField("P15_BotCon")]
		public int P15_BotCon;
		
		[StructuresField("P15_Material")]
		public string P15_Material;
		
		/// <summary>
		/// P16 starts the last third of the groups. Like every group, its twelve fields each need
		/// their own key, because the framework binds each field by its own name string.
		/// </summary>
		[StructuresField("P16_PartNumber")]
		public string P16_PartNumber;
		
		[StructuresField("P16_Edim")]
		public double P16_Edim;
		
		[StructuresField("P16_BlockPos")]
		public double P16_BlockPos;
		
		[StructuresField("P16_Width")]
		public double P16_Width;
		
		[StructuresField("P16_Rot90")]
		public int P16_Rot90;
		
		[StructuresField("P16_Ori")]
		public int P16_Ori;
		
		[StructuresField("P16_pipe")]
		public double P16_pipe;
		
		[StructuresField("P16_Xoff")]
		public double P16_Xoff;
		
		[StructuresField("P16_Yoff")]
		public double P16_Yoff;
		
		[StructuresField("P16_Zoff")]
		public double P16_Zoff;
		
		[StructuresField("P16_BotCon")]
		public int P16_BotCon;
		
		[StructuresField("P16_Material")]
		public string P16_Material;
		
		[StructuresField("P17_PartNumber")]
		public string P17_PartNumber;
		
		[StructuresField("P17_Edim")]
		public double P17_Edim;
		
		[StructuresField("P17_BlockPos")]
		public double P17_BlockPos;
		
		[StructuresField("P17_Width")]
		public double P17_Width;
		
		[StructuresField("P17_Rot90")]
		public int P17_Rot90;
		
		[StructuresField("P17_Ori")]
		public int P17_Ori;
		
		[StructuresField("P17_pipe")]
		public double P17_pipe;
		
		[StructuresField("P17_Xoff")]
		public double P17_Xoff;
		
		[StructuresField("P17_Yoff")]
		public double P17_Yoff;
		
		[StructuresField("P17_Zoff")]
		public double P17_Zoff;
		
		[StructuresField("P17_BotCon")]
		public int P17_BotCon;
		
		[StructuresField("P17_Material")]
		public string P17_Material;
		
		[StructuresField("P18_PartNumber")]
		public string P18_PartNumber;
		
		[StructuresField("P18_Edim")]
		public double P18_Edim;
		
		[StructuresField("P18_BlockPos")]
		public double P18_BlockPos;
		
		[StructuresField("P18_Width")]
		public double P18_Width;
		
		[StructuresField("P18_Rot90")]
		public int P18_Rot90;
		
		[StructuresField("P18_Ori")]
		public int P18_Ori;
		
		[StructuresField("P18_pipe")]
		public double P18_pipe;
		
		[StructuresField("P18_Xoff")]
		public double P18_Xoff;
		
		[StructuresField("P18_Yoff")]
		public double P18_Yoff;
		
		[StructuresField("P18_Zoff")]
		public double P18_Zoff;
		
		[StructuresField("P18_BotCon")]
		public int P18_BotCon;
		
		[StructuresField("P18_Material")]
		public string P18_Material;
		
		[StructuresField("P19_PartNumber")]
		public string P19_PartNumber;
		
		[StructuresField("P19_Edim")]
		public double P19_Edim;
		
		[StructuresField("P19_BlockPos")]
		public double P19_BlockPos;
		
		[StructuresField("P19_Width")]
		public double P19_Width;
		
		[StructuresField("P19_Rot90")]
		public int P19_Rot90;
		
		[StructuresField("P19_Ori")]
		public int P19_Ori;
		
		[StructuresField("P19_pipe")]
		public double P19_pipe;
		
		[StructuresField("P19_Xoff")]
		public double P19_Xoff;
		
		[StructuresField("P19_Yoff")]
		public double P19_Yoff;
		
		[StructuresField("P19_Zoff")]
		public double P19_Zoff;
		
		[StructuresField("P19_BotCon")]
		public int P19_BotCon;
		
		[StructuresField("P19_Material")]
		public string P19_Material;
		
		/// <summary>
		/// P20 follows the same layout. A consumer that loops over groups by index finds these
		/// fields under the prefix "P20", twelve fields after P19's last one.
		/// </summary>
		[StructuresField("P20_PartNumber")]
		public string P20_PartNumber;
		
		[StructuresField("P20_Edim")]
		public double P20_Edim;
		
		[StructuresField("P20_BlockPos")]
		public double P20_BlockPos;
		
		[StructuresField("P20_Width")]
		public double P20_Width;
		
		[StructuresField("P20_Rot90")]
		public int P20_Rot90;
		
		[StructuresField("P20_Ori")]
		public int P20_Ori;
		
		[StructuresField("P20_pipe")]
		public double P20_pipe;
		
		[StructuresField("P20_Xoff")]
		public double P20_Xoff;
		
		[StructuresField("P20_Yoff")]
		public double P20_Yoff;
		
		[StructuresField("P20_Zoff")]
		public double P20_Zoff;
		
		[StructuresField("P20_BotCon")]
		public int P20_BotCon;
		
		[StructuresField("P20_Material")]
		public string P20_Material;
		
		[StructuresField("P21_PartNumber")]
		public string P21_PartNumber;
		
		[StructuresField("P21_Edim")]
		public double P21_Edim;
		
		[StructuresField("P21_BlockPos")]
		public double P21_BlockPos;
		
		[StructuresField("P21_Width")]
		public double P21_Width;
		
		[StructuresField("P21_Rot90")]
		public int P21_Rot90;
		
		[StructuresField("P21_Ori")]
		public int P21_Ori;
		
		[StructuresField("P21_pipe")]
		public double P21_pipe;
		
		[StructuresField("P21_Xoff")]
		public double P21_Xoff;
		
		[StructuresField("P21_Yoff")]
		public double P21_Yoff;
		
		[StructuresField("P21_Zoff")]
		public double P21_Zoff;
		
		[StructuresField("P21_BotCon")]
		public int P21_BotCon;
		
		[StructuresField("P21_Material")]
		public string P21_Material;
		
		[StructuresField("P22_PartNumber")]
		public string P22_PartNumber;
		
		[StructuresField("P22_Edim")]
		public double P22_Edim;
		
		[StructuresField("P22_BlockPos")]
		public double P22_BlockPos;
		
		[StructuresField("P22_Width")]
		public double P22_Width;
		
		[StructuresField("P22_Rot90")]
		public int P22_Rot90;
		
		[StructuresField("P22_Ori")]
		public int P22_Ori;
		
		[StructuresField("P22_pipe")]
		public double P22_pipe;
		
		[StructuresField("P22_Xoff")]
		public double P22_Xoff;
		
		[StructuresField("P22_Yoff")]
		public double P22_Yoff;
		
		[StructuresField("P22_Zoff")]
		public double P22_Zoff;
		
		[StructuresField("P22_BotCon")]
		public int P22_BotCon;
		
		[StructuresField("P22_Material")]
		public string P22_Material;
		
		[StructuresField("P23_PartNumber")]
		public string P23_PartNumber;
		
		[StructuresField("P23_Edim")]
		public double P23_Edim;
		
		[StructuresField("P23_BlockPos")]
		public double P23_BlockPos;
		
		[StructuresField("P23_Width")]
		public double P23_Width;
		
		[StructuresField("P23_Rot90")]
		public int P23_Rot90;
		
		[StructuresField("P23_Ori")]
		public int P23_Ori;
		
		[StructuresField("P23_pipe")]
		public double P23_pipe;
		
		[StructuresField("P23_Xoff")]
		public double P23_Xoff;
		
		[StructuresField("P23_Yoff")]
		public double P23_Yoff;
		
		[StructuresField("P23_Zoff")]
		public double P23_Zoff;
		
		[StructuresField("P23_BotCon")]
		public int P23_BotCon;
		
		[StructuresField("P23_Material")]
		public string P23_Material;
		
		/// <summary>
		/// P24 is the last group, so the largest valid index is 24. A loop that builds "P25_…" keys
		/// would find no matching field. Adding a group means adding all twelve fields with
		/// matching key strings.
		/// </summary>
		[StructuresField("P24_PartNumber")]
		public string P24_PartNumber;
		
		[StructuresField("P24_Edim")]
		public double P24_Edim;
		
		[StructuresField("P24_BlockPos")]
		public double P24_BlockPos;
		
		[StructuresField("P24_Width")]
		public double P24_Width;
		
		[StructuresField("P24_Rot90")]
		public int P24_Rot90;
		
		[StructuresField("P24_Ori")]
		public int P24_Ori;
		
		[StructuresField("P24_pipe")]
		public double P24_pipe;
		
		[StructuresField("P24_Xoff")]
		public double P24_Xoff;
		
		[StructuresField("P24_Yoff")]
		public double P24_Yoff;
		
		[StructuresField("P24_Zoff")]
		public double P24_Zoff;
		
		[StructuresField("P24_BotCon")]
		public int P24_BotCon;
		
		/// <summary>
		/// Final field of the class. In total there are 307 bound fields: the 19 shared ones plus
		/// 24 groups of 12 (19 + 288).
		/// </summary>
		[StructuresField("P24_Material")]
		public string P24_Material;
		
		#endregion
	}
}
