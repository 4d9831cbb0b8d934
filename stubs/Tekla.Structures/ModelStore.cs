// Stand-in for the CAD host (not the host itself): the model it keeps. One object a line in a
// plain text file, loaded at start and saved by Model.CommitChanges:
//   <id> <Type> key=value key=value ...
// e.g. "1 Beam profile=RO114.3*6 material=S235 points=0,0,3000;6000,0,3000". Points are x,y,z
// in global coordinates, separated by ';'; owner=<id> names the component an object belongs to.
// A space or % inside a value is written %20 or %25. The file is $HOST_MODEL_FILE, else model.txt
// in the current folder.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using Tekla.Structures.Geometry3d;

namespace Tekla.Structures.Model
{
    internal static class ModelStore
    {
        internal static readonly string FilePath = Environment.GetEnvironmentVariable("HOST_MODEL_FILE") ?? Path.Combine(Environment.CurrentDirectory, "model.txt");
        internal static readonly List<ModelObject> Objects = new List<ModelObject>();
        static int lastId;

        /// <summary>The current plane (local to global) and owner: a running plug-in's component.</summary>
        internal static Matrix Plane = Matrix.Identity();
        internal static int Owner;

        static ModelStore()
        {
            if (File.Exists(FilePath)) Load(File.ReadAllLines(FilePath));
        }

        internal static void Add(ModelObject o)
        {
            o.Id = ++lastId;
            o.Owner = Owner;
            Objects.Add(o);
        }

        internal static bool Contains(ModelObject o) { return Objects.Contains(o); }

        internal static ModelObject Find(int id) { return Objects.FirstOrDefault(o => o.Id == id); }

        internal static List<ModelObject> Children(ModelObject o)
        {
            return o.Id == 0 ? new List<ModelObject>() : Objects.Where(c => c.Owner == o.Id).ToList();
        }

        /// <summary>Removes the object and everything it owns.</summary>
        internal static bool Remove(ModelObject o)
        {
            if (!Objects.Remove(o)) return false;
            foreach (ModelObject c in Children(o)) Remove(c);
            return true;
        }

        /// <summary>Moves the object and everything it owns.</summary>
        internal static void Transform(ModelObject o, Matrix m)
        {
            o.Transform(m);
            foreach (ModelObject c in Children(o)) Transform(c, m);
        }

        /// <summary>Adds a moved copy of the object and of everything it owns; same owner as the
        /// original. A copied boolean part whose father was copied with it points at that copy.</summary>
        internal static ModelObject Copy(ModelObject o, Matrix m, int owner)
        {
            var copies = new Dictionary<ModelObject, ModelObject>();
            ModelObject c = Copy(o, m, owner, copies);
            foreach (BooleanPart b in copies.Values.OfType<BooleanPart>())
                if (b.Father != null && copies.ContainsKey(b.Father)) b.Father = copies[b.Father];
            return c;
        }

        static ModelObject Copy(ModelObject o, Matrix m, int owner, Dictionary<ModelObject, ModelObject> copies)
        {
            ModelObject c = o.CloneObject();
            c.Transform(m);
            int saved = Owner;
            Owner = owner;
            Add(c);
            Owner = saved;
            copies[o] = c;
            foreach (ModelObject child in Children(o)) Copy(child, m, c.Id, copies);
            return c;
        }

        internal static ModelObject Create(string type)
        {
            switch (type)
            {
                case "Beam": return new Beam();
                case "PolyBeam": return new PolyBeam();
                case "ContourPlate": return new ContourPlate();
                case "BooleanPart": return new BooleanPart();
                case "Component": return new Component();
                default: throw new FormatException("Unknown object type " + type);
            }
        }

        internal static string Line(ModelObject o)
        {
            var fields = new List<string> { o.Id.ToString(), o.GetType().Name };
            if (o.Owner != 0) fields.Add("owner=" + o.Owner);
            var rest = new List<string>();
            o.Write(rest);
            fields.AddRange(rest.Select(f => f.Replace("%", "%25").Replace(" ", "%20")));
            return string.Join(" ", fields);
        }

        internal static void Save()
        {
            File.WriteAllLines(FilePath, Objects.OrderBy(o => o.Id).Select(Line));
        }

        static void Load(string[] lines)
        {
            foreach (string raw in lines)
            {
                string line = raw.Trim();
                if (line == "" || line.StartsWith("#")) continue;
                string[] parts = line.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                var f = parts.Skip(2).Select(p => p.Split(new[] { '=' }, 2))
                    .ToDictionary(kv => kv[0], kv => kv.Length > 1 ? kv[1].Replace("%20", " ").Replace("%25", "%") : "");
                ModelObject o = Create(parts[1]);
                o.Id = int.Parse(parts[0]);
                o.Owner = f.ContainsKey("owner") ? int.Parse(f["owner"]) : 0;
                o.Read(f);
                Objects.Add(o);
                lastId = Math.Max(lastId, o.Id);
            }
        }

        internal static string Number(double d) { return d.ToString("0.###", CultureInfo.InvariantCulture); }

        internal static string Format(Point p) { return Number(p.X) + "," + Number(p.Y) + "," + Number(p.Z); }

        internal static double Parse(string s) { return double.Parse(s, CultureInfo.InvariantCulture); }

        internal static List<Point> ParsePoints(string s)
        {
            return s.Split(';').Select(p => p.Split(',')).Select(a => new Point(Parse(a[0]), Parse(a[1]), Parse(a[2]))).ToList();
        }
    }
}
