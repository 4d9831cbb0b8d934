/*
 * Integration tests that insert the VelveLio component at a point in the host model and check the
 * catalogue components it creates: their plug-in names, typed attributes and frames. The model is
 * read back from the text file named by HOST_MODEL_FILE after a commit, with one object a line as
 * id, kind and key=value fields. InsertSupport notes the highest id before inserting, so only
 * objects added by that insert are counted. Tests run one at a time because they all share that
 * file and that environment variable.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using Tekla.Structures.Geometry3d;
using Tekla.Structures.Model;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace VelveLio.Tests
{
    public class VelveLioTests
    {
        /// <summary>
        /// The static initialiser runs before any test uses the model, so the variable is set and
        /// stale content is gone first.
        /// </summary>
        static readonly string ModelFile = InitModelFile();

        static string InitModelFile()
        {
            string path = Path.Combine(Path.GetTempPath(), "velvelio-test-model.txt");
            // File.Delete does nothing when the file is missing; deleting it keeps objects from
            // earlier runs from being read back.
            File.Delete(path);
            Environment.SetEnvironmentVariable("HOST_MODEL_FILE", path);
            return path;
        }

        static List<Dictionary<string, string>> Objects()
        {
            // The commit comes before reading, so the file reflects the model's latest state.
            new Model().CommitChanges();
            return File.ReadAllLines(ModelFile).Select(line =>
            {
                string[] parts = line.Split(' ');
                // Each field splits on its first '=' only, so values may contain '='. A field
                // without '=' fails on kv[1], and a repeated key makes ToDictionary throw.
                var fields = parts.Skip(2).Select(p => p.Split(new[] { '=' }, 2)).ToDictionary(kv => kv[0], kv => kv[1]);
                fields["id"] = parts[0];
                fields["kind"] = parts[1];
                return fields;
            }).ToList();
        }

        /// <summary>One slot's attributes: part number, E, offsets, Ori and Rot90.</summary>
        static object[] Slot(string slot, string partNumber, double edim, double x, double y, double z, int ori, int rot90)
        {
            // The result is a flat list of name/value pairs for InsertSupport. Doubles and ints
            // keep their boxed type, so the matching SetAttribute overload is chosen.
            return new object[] { slot + "_PartNumber", partNumber, slot + "_Edim", edim, slot + "_Xoff", x, slot + "_Yoff", y,
                slot + "_Zoff", z, slot + "_Ori", ori, slot + "_Rot90", rot90 };
        }

        /// <summary>Inserts VelveLio at the point and returns the catalogue components it made.</summary>
        static List<Dictionary<string, string>> InsertSupport(Point at, params object[] attributes)
        {
            // DefaultIfEmpty(0) lets Max work on an empty model.
            int before = Objects().Select(o => int.Parse(o["id"])).DefaultIfEmpty(0).Max();
            var support = new Component { Name = "VelveLio", Number = -100000 };
            support.SetAttribute("Catalog", "2020");
            for (int i = 0; i < attributes.Length; i += 2)
            {
                // Pairs are read two at a time, so the array must have even length. Any value that
                // is not a double or an int is cast to string, which throws for other types.
                if (attributes[i + 1] is double) support.SetAttribute((string)attributes[i], (double)attributes[i + 1]);
                else if (attributes[i + 1] is int) support.SetAttribute((string)attributes[i], (int)attributes[i + 1]);
                else support.SetAttribute((string)attributes[i], (string)attributes[i + 1]);
            }
            var input = new ComponentInput();
            input.AddOneInputPosition(at);
            support.SetComponentInput(input);
            Assert.True(support.Insert());
            var added = Objects().Where(o => int.Parse(o["id"]) > before).ToList();
            // The first new Component is taken as the support, and its parts are the components
            // whose owner field names it. They stay in file order, which the tests' parts[0] and
            // parts[1] rely on.
            string supportId = added.First(o => o["kind"] == "Component")["id"];
            return added.Where(o => o["kind"] == "Component" && o.ContainsKey("owner") && o["owner"] == supportId).ToList();
        }

        /// <summary>The frame's axes X, Y, Z and origin.</summary>
        static double[][] Frame(Dictionary<string, string> component)
        {
            // The frame is four ';'-separated triples. The invariant culture reads '.' decimals
            // the same on any machine.
            return component["frame"].Split(';').Select(p => p.Split(',').Select(v => double.Parse(v, CultureInfo.InvariantCulture)).ToArray()).ToArray();
        }

        [Fact]
        public void FilledSlotsAreInsertedAtTheirOffsets()
        {
            var parts = InsertSupport(new Point(1000, 2000, 3000),
                Slot("P01", "212215", 500, 0, 0, 100, 0, 0).Concat(Slot("P02", "451115", 0, 50, 0, -200, 0, 0))
                    .Concat(new object[] { "P02_BlockPos", 30.0 }).ToArray());

            // A slot with the unknown family would give no part here, so only these two names
            // appear in slot order.
            Assert.Equal(new[] { "DRALAVIK_CATALOG_PART__TYPE_21", "DRALAVIK_CATALOG_PART__TYPE_45" }, parts.Select(p => p["name"]));
            // The prefix records the value's type as written: d: for a double here, s: for a
            // string below.
            Assert.Equal("d:30", parts[1]["attr.blockpos"]);
            Assert.Equal(new[] { 1000.0, 2000, 3100 }, Frame(parts[0])[3]);
            // P02's offsets (50, 0, -200) are added to the point (1000, 2000, 3000), giving (1050,
            // 2000, 2800).
            Assert.Equal(new[] { 1050.0, 2000, 2800 }, Frame(parts[1])[3]);
            Assert.Equal("s:212215", parts[0]["attr.partno"]);
            Assert.Equal("d:500", parts[0]["attr.edim"]);
        }

        [Fact]
        public void OriFlipsAboutXAndLowersByERot90TurnsAboutZ()
        {
            var parts = InsertSupport(new Point(0, 0, 0),
                Slot("P01", "212215", 500, 0, 0, 100, 1, 0).Concat(Slot("P02", "451115", 0, 0, 0, 0, 0, 1)).ToArray());

            // Ori 1: half a turn about X, then down by E (100 - 500).
            Assert.Equal(new[] { 1.0, 0, 0 }, Frame(parts[0])[0]);
            // The half turn keeps the X axis and negates Y, so Y goes from (0, 1, 0) to (0, -1,
            // 0).
            Assert.Equal(new[] { 0.0, -1, 0 }, Frame(parts[0])[1]);
            // Z offset 100 lowered by Edim 500 gives -400 at the origin (0, 0, 0).
            Assert.Equal(new[] { 0.0, 0, -400 }, Frame(parts[0])[3]);
            // Rot90 1: a quarter turn about Z takes X to Y.
            Assert.Equal(new[] { 0.0, 1, 0 }, Frame(parts[1])[0].Select(v => Math.Round(v, 9)));
        }

        [Fact]
        public void EmptyAndUnknownSlotsAreSkipped()
        {
            var parts = InsertSupport(new Point(0, 0, 0),
                Slot("P01", "", 0, 0, 0, 0, 0, 0).Concat(Slot("P02", "990000", 0, 0, 0, 0, 0, 0)).Concat(Slot("P03", "212215", 500, 0, 0, 0, 0, 0)).ToArray());

            // P01's empty part number and P02's unknown family 990000 both give no component, so
            // only P03 remains.
            Assert.Equal(new[] { "DRALAVIK_CATALOG_PART__TYPE_21" }, parts.Select(p => p["name"]));
        }
    }
}
