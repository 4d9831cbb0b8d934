// Stand-in for the CAD host's API (not the host itself): the model objects and a recording
// model kept in a plain text file (see ModelStore).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Tekla.Structures.Geometry3d;

namespace Tekla.Structures.Model
{
    public class ModelInfo
    {
        public string ModelName;
    }

    public class Model
    {
        /// <summary>Also starts the scripted user here: test runners load this assembly in more
        /// than one application domain, and its initializer may have run in another.</summary>
        public Model() { ScriptedUser.Start(); }

        /// <summary>
        /// Always true in this stub, unlike Tekla, where it tells whether a running Tekla
        /// Structures model could be reached.
        /// </summary>
        public bool GetConnectionStatus() { return true; }

        /// <summary>The model's name is its file's name.</summary>
        public ModelInfo GetInfo()
        {
            return new ModelInfo { ModelName = System.IO.Path.GetFileNameWithoutExtension(ModelStore.FilePath) };
        }

        /// <summary>Saves the model file.</summary>
        public bool CommitChanges()
        {
            // In Tekla, CommitChanges passes pending changes to the open model without writing it
            // to disk; this stub writes every stored object to the model file instead.
            ModelStore.Save();
            return true;
        }
    }

    public abstract class ModelObject
    {
        internal int Id;
        internal int Owner;

        public virtual bool Insert()
        {
            if (Id != 0) return false;
            Transform(ModelStore.Plane);
            ModelStore.Add(this);
            return true;
        }

        /// <summary>
        /// This stub writes nothing and only reports whether the object is stored: the stored
        /// object is this same instance, so its changed fields are already in place. Its points are
        /// not moved by the current plane as Insert moves them, whereas Tekla applies a
        /// modification in the current work plane.
        /// </summary>
        public virtual bool Modify() { return Id != 0 && ModelStore.Contains(this); }

        public virtual bool Delete() { return ModelStore.Remove(this); }

        public bool GetReportProperty(string name, ref string value)
        {
            object v;
            if (!ReportProperties().TryGetValue(name, out v) || !(v is string)) return false;
            value = (string)v;
            return true;
        }

        public bool GetReportProperty(string name, ref double value)
        {
            object v;
            if (!ReportProperties().TryGetValue(name, out v) || !(v is double)) return false;
            value = (double)v;
            return true;
        }

        /// <summary>Fills the table with the listed properties of the given kind that the object has.</summary>
        public bool GetStringReportProperties(ArrayList names, ref Hashtable values) { return ReportProperties(names, values, typeof(string)); }
        public bool GetDoubleReportProperties(ArrayList names, ref Hashtable values) { return ReportProperties(names, values, typeof(double)); }
        public bool GetIntegerReportProperties(ArrayList names, ref Hashtable values) { return ReportProperties(names, values, typeof(int)); }

        bool ReportProperties(ArrayList names, Hashtable values, Type kind)
        {
            var all = ReportProperties();
            foreach (string n in names)
                if (all.ContainsKey(n) && all[n].GetType() == kind) values[n] = all[n];
            return true;
        }

        internal virtual Dictionary<string, object> ReportProperties() { return new Dictionary<string, object>(); }

        /// <summary>Moves the object's geometry by the matrix.</summary>
        internal abstract void Transform(Matrix m);

        internal virtual ModelObject CloneObject()
        {
            ModelObject c = (ModelObject)MemberwiseClone();
            c.Id = 0;
            return c;
        }

        internal abstract void Write(List<string> fields);
        internal abstract void Read(Dictionary<string, string> fields);
    }

    public class Profile { public string ProfileString = ""; }
    public class Material { public string MaterialString = ""; }

    public class Position
    {
        public enum DepthEnum { MIDDLE = 0, FRONT = 1, BEHIND = 2 }
        public enum PlaneEnum { MIDDLE = 0, LEFT = 1, RIGHT = 2 }
        public enum RotationEnum { FRONT = 0, TOP = 1, BACK = 2, BELOW = 3 }

        public DepthEnum Depth = DepthEnum.MIDDLE;
        public PlaneEnum Plane = PlaneEnum.MIDDLE;
        public RotationEnum Rotation = RotationEnum.FRONT;
    }

    public class Chamfer
    {
        public enum ChamferTypeEnum { CHAMFER_NONE = 0, CHAMFER_LINE = 1, CHAMFER_ROUNDING = 2, CHAMFER_ARC_POINT = 3 }

        public double X, Y;
        public ChamferTypeEnum Type;

        public Chamfer(double x, double y, ChamferTypeEnum type) { X = x; Y = y; Type = type; }
    }

    public class ContourPoint : Point
    {
        public Chamfer Chamfer;

        public ContourPoint(Point p, Chamfer chamfer) : base(p) { Chamfer = chamfer; }
    }

    public abstract class Part : ModelObject
    {
        public Profile Profile { get; set; } = new Profile();
        public Material Material { get; set; } = new Material();
        public string Class { get; set; } = "";
        public string Finish { get; set; } = "";
        public Position Position { get; set; } = new Position();

        internal List<ContourPoint> Contour = new List<ContourPoint>();

        internal bool AddToContour(ContourPoint point)
        {
            Contour.Add(new ContourPoint(point, point.Chamfer));
            return true;
        }

        internal virtual List<Point> Points { get { return Contour.Cast<Point>().ToList(); } }

        internal override void Transform(Matrix m)
        {
            foreach (Point p in Points)
            {
                Point t = m.Transform(p);
                p.X = t.X; p.Y = t.Y; p.Z = t.Z;
            }
        }

        internal override ModelObject CloneObject()
        {
            Part c = (Part)base.CloneObject();
            c.Profile = new Profile { ProfileString = Profile.ProfileString };
            c.Material = new Material { MaterialString = Material.MaterialString };
            c.Position = new Position { Depth = Position.Depth, Plane = Position.Plane, Rotation = Position.Rotation };
            c.Contour = Contour.Select(p => new ContourPoint(p, p.Chamfer)).ToList();
            return c;
        }

        /// <summary>Start and end of the part's axis, in the current plane.</summary>
        public ArrayList GetCenterLine(bool withCutsFittings)
        {
            // The withCutsFittings flag is ignored. The stored points are returned, so a plate or
            // poly beam gives all its contour points. Tekla computes the part's centre line and,
            // when the flag is true, takes cuts and fittings into account.
            Matrix toLocal = ModelStore.Plane.InverseRigid();
            return new ArrayList(Points.Select(p => toLocal.Transform(p)).ToList());
        }

        /// <summary>
        /// Only the profile's catalog properties are reported here, and objects other than parts
        /// report none. Tekla also reports template attributes such as LENGTH or WEIGHT.
        /// </summary>
        internal override Dictionary<string, object> ReportProperties()
        {
            return Catalogs.CatalogHandler.ProfileProperties(Profile.ProfileString);
        }

        internal override void Write(List<string> f)
        {
            f.Add("profile=" + Profile.ProfileString);
            f.Add("material=" + Material.MaterialString);
            f.Add("class=" + Class);
            f.Add("finish=" + Finish);
            f.Add("depth=" + Position.Depth);
            f.Add("rotation=" + Position.Rotation);
            f.Add("plane=" + Position.Plane);
            f.Add("points=" + string.Join(";", Points.Select(ModelStore.Format)));
            if (Contour.Any(p => p.Chamfer != null))
                f.Add("chamfers=" + string.Join(";", Contour.Select(p => p.Chamfer == null ? ""
                    : p.Chamfer.Type + "," + ModelStore.Number(p.Chamfer.X) + "," + ModelStore.Number(p.Chamfer.Y))));
        }

        internal override void Read(Dictionary<string, string> f)
        {
            string v;
            if (f.TryGetValue("profile", out v)) Profile.ProfileString = v;
            if (f.TryGetValue("material", out v)) Material.MaterialString = v;
            if (f.TryGetValue("class", out v)) Class = v;
            if (f.TryGetValue("finish", out v)) Finish = v;
            if (f.TryGetValue("depth", out v)) Position.Depth = (Position.DepthEnum)Enum.Parse(typeof(Position.DepthEnum), v);
            if (f.TryGetValue("rotation", out v)) Position.Rotation = (Position.RotationEnum)Enum.Parse(typeof(Position.RotationEnum), v);
            if (f.TryGetValue("plane", out v)) Position.Plane = (Position.PlaneEnum)Enum.Parse(typeof(Position.PlaneEnum), v);
            string[] ch = f.ContainsKey("chamfers") ? f["chamfers"].Split(';') : null;
            var pts = ModelStore.ParsePoints(f["points"]);
            for (int i = 0; i < pts.Count; i++)
            {
                Chamfer c = null;
                if (ch != null && i < ch.Length && ch[i] != "")
                {
                    string[] a = ch[i].Split(',');
                    c = new Chamfer(ModelStore.Parse(a[1]), ModelStore.Parse(a[2]), (Chamfer.ChamferTypeEnum)Enum.Parse(typeof(Chamfer.ChamferTypeEnum), a[0]));
                }
                Contour.Add(new ContourPoint(pts[i], c));
            }
        }
    }

    public class Beam : Part
    {
        public Point StartPoint { get; set; }
        public Point EndPoint { get; set; }

        public Beam() { StartPoint = new Point(); EndPoint = new Point(); }
        public Beam(Point startPoint, Point endPoint) { StartPoint = new Point(startPoint); EndPoint = new Point(endPoint); }

        internal override List<Point> Points { get { return new List<Point> { StartPoint, EndPoint }; } }

        internal override ModelObject CloneObject()
        {
            Beam c = (Beam)base.CloneObject();
            c.StartPoint = new Point(StartPoint); c.EndPoint = new Point(EndPoint);
            return c;
        }

        internal override void Read(Dictionary<string, string> f)
        {
            base.Read(f);
            StartPoint = Contour[0]; EndPoint = Contour[1];
            Contour.Clear();
        }
    }

    public class PolyBeam : Part
    {
        public bool AddContourPoint(ContourPoint point) { return AddToContour(point); }
    }

    public class ContourPlate : Part
    {
        public bool AddContourPoint(ContourPoint point) { return AddToContour(point); }
    }

    public class BooleanPart : ModelObject
    {
        public enum BooleanTypeEnum { BOOLEAN_ADD = 0, BOOLEAN_CUT = 1, BOOLEAN_WELDPREP = 2 }

        public ModelObject Father { get; set; }
        public BooleanTypeEnum Type { get; set; }
        internal Part OperativePart;

        public bool SetOperativePart(Part part)
        {
            OperativePart = part;
            return true;
        }

        /// <summary>The operative part is kept as a copy, so deleting the original leaves it here.</summary>
        public override bool Insert()
        {
            if (Id != 0) return false;
            if (OperativePart != null)
            {
                bool inModel = OperativePart.Id != 0;
                OperativePart = (Part)OperativePart.CloneObject();
                if (!inModel) OperativePart.Transform(ModelStore.Plane);
            }
            ModelStore.Add(this);
            return true;
        }

        internal override void Transform(Matrix m)
        {
            if (OperativePart != null) OperativePart.Transform(m);
        }

        internal override ModelObject CloneObject()
        {
            BooleanPart c = (BooleanPart)base.CloneObject();
            if (OperativePart != null) c.OperativePart = (Part)OperativePart.CloneObject();
            return c;
        }

        internal override void Write(List<string> f)
        {
            f.Add("type=" + Type);
            f.Add("father=" + (Father == null ? 0 : Father.Id));
            if (OperativePart != null)
            {
                f.Add("operative=" + OperativePart.GetType().Name);
                var op = new List<string>();
                OperativePart.Write(op);
                f.AddRange(op.Select(s => "operative." + s));
            }
        }

        internal override void Read(Dictionary<string, string> f)
        {
            Type = (BooleanTypeEnum)Enum.Parse(typeof(BooleanTypeEnum), f["type"]);
            Father = ModelStore.Find(int.Parse(f["father"]));
            if (f.ContainsKey("operative"))
            {
                OperativePart = (Part)ModelStore.Create(f["operative"]);
                OperativePart.Read(f.Where(kv => kv.Key.StartsWith("operative.")).ToDictionary(kv => kv.Key.Substring(10), kv => kv.Value));
            }
        }
    }

    public class ComponentInput
    {
        internal Point Position;

        public bool AddOneInputPosition(Point point)
        {
            Position = new Point(point);
            return true;
        }
    }

    /// <summary>A plug-in component: Insert runs the plug-in named by Name (see PluginRunner), whose
    /// objects then belong to the component and move with it.</summary>
    public class Component : ModelObject
    {
        public string Name { get; set; } = "";
        public int Number { get; set; }
        internal Dictionary<string, object> Attributes = new Dictionary<string, object>();
        internal ComponentInput Input;
        /// <summary>The component's frame in global coordinates; its origin is the input point.</summary>
        internal Matrix Frame = Matrix.Identity();

        public void SetAttribute(string name, string value) { Attributes[name] = value; }
        public void SetAttribute(string name, int value) { Attributes[name] = value; }
        public void SetAttribute(string name, double value) { Attributes[name] = value; }

        public bool GetAttribute(string name, ref string value)
        {
            object v;
            if (!Attributes.TryGetValue(name, out v)) return false;
            value = Convert.ToString(v, CultureInfo.InvariantCulture);
            return true;
        }

        public bool SetComponentInput(ComponentInput input)
        {
            Input = input;
            return true;
        }

        public override bool Insert()
        {
            if (Id != 0 || Input == null || Input.Position == null) return false;
            Matrix plane = ModelStore.Plane;
            Point origin = plane.Transform(Input.Position);
            // Multiplying by the identity yields a separate copy of the current plane. Setting the
            // translation on this copy therefore leaves ModelStore.Plane unchanged.
            Frame = plane.Multiply(Matrix.Identity());
            Frame.m[0, 3] = origin.X; Frame.m[1, 3] = origin.Y; Frame.m[2, 3] = origin.Z;
            ModelStore.Add(this);
            if (!Plugins.PluginRunner.Run(this))
            {
                ModelStore.Remove(this);
                return false;
            }
            return true;
        }

        internal override void Transform(Matrix m)
        {
            // Only the component's frame moves here. Its owned objects are moved separately by
            // ModelStore.Transform.
            Frame = m.Multiply(Frame);
        }

        internal override ModelObject CloneObject()
        {
            Component c = (Component)base.CloneObject();
            c.Attributes = new Dictionary<string, object>(Attributes);
            c.Frame = Frame.Multiply(Matrix.Identity());
            return c;
        }

        internal override void Write(List<string> f)
        {
            f.Add("name=" + Name);
            f.Add("number=" + Number);
            Matrix m = Frame;
            f.Add("frame=" + string.Join(";", Enumerable.Range(0, 4).Select(c => ModelStore.Format(new Point(m.m[0, c], m.m[1, c], m.m[2, c])))));
            foreach (var kv in Attributes)
                f.Add("attr." + kv.Key + "=" + (kv.Value is string ? "s:" : kv.Value is int ? "i:" : "d:") + Convert.ToString(kv.Value, CultureInfo.InvariantCulture));
        }

        internal override void Read(Dictionary<string, string> f)
        {
            Name = f["name"];
            Number = int.Parse(f["number"]);
            if (f.ContainsKey("frame"))
            {
                var p = ModelStore.ParsePoints(f["frame"]);
                Frame = Matrix.FromAxes(p[3], new Vector(p[0]), new Vector(p[1]), new Vector(p[2]));
            }
            foreach (var kv in f.Where(kv => kv.Key.StartsWith("attr.")))
            {
                string v = kv.Value.Substring(2);
                object o = kv.Value.StartsWith("i:") ? (object)int.Parse(v) : kv.Value.StartsWith("d:") ? (object)ModelStore.Parse(v) : v;
                Attributes[kv.Key.Substring(5)] = o;
            }
        }
    }
}
