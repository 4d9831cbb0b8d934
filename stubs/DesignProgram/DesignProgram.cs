// Stand-in for the external support design program (not the program itself): the classes its
// automation interface offers under "velvavex<catalogue>.<Class>", with the members the
// RunVelvavex program calls. GenerateSupport designs a plain hanger support: a rod hanger from
// the building connection point down to a pipe clamp round the pipe.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DesignProgram
{
    [ProgId("velvavex2020.Point")]
    public class Point
    {
        public double X, Y, Z;

        internal double Length() { return Math.Sqrt(X * X + Y * Y + Z * Z); }
    }

    public class Orientation
    {
        public Point xDir = new Point(), yDir = new Point(), zDir = new Point();
    }

    [ProgId("velvavex2020.ConnectionPointCollection")]
    public class ConnectionPointCollection
    {
        readonly List<Point> points = new List<Point>();

        public void Add(double x, double y, double z) { points.Add(new Point { X = x, Y = y, Z = z }); }
        public int ItemCount { get { return points.Count; } }
        public Point Item(int index) { return points[index]; }
    }

    [ProgId("velvavex2020.Pipe")]
    public class Pipe
    {
        public double X, Y, Z, Diameter;
        public Orientation Orientation = new Orientation();
        public object Load, Insulation, Temperature;
        public bool IsHotLoad;
        public Point Movement = new Point();
    }

    [ProgId("velvavex2020.SupportInputData")]
    public class SupportInputData
    {
        public string HangerMarkNo, VelvavexDrwNo, CustomerDrwNo;
        public int ConfigurationNumber;
        public ConnectionPointCollection BuildingConnectionPoints;
        public Pipe Pipe;
        public double Trapeze2ZOffset;
        public Point SupportxDirection;
    }

    /// <summary>One part of the support: catalogue part number, E, turns, and its place below the
    /// building connection point (L3D_Z downwards).</summary>
    public class SupportPart
    {
        public string PartNo, Material = "S235";
        public double E_Dim, L3D_X, L3D_Y, L3D_Z;
        public int L3D_KIPP, L3D_DREH90;
    }

    public class PartList
    {
        internal readonly List<SupportPart> Parts = new List<SupportPart>();

        public int ItemCount { get { return Parts.Count; } }
        public SupportPart Item(int index) { return Parts[index]; }
    }

    public class Support
    {
        public string HangerMarkNo, VelvavexDrwNo, CustomerDrawingNumber;
        public int ConfigurationNumber;
        public double Height, Width, InputLoad, HotLoad, ColdLoad, PresetLoad, WorkingRange, ForceDeviation, PresetPosition;
        public double DYN_LOAD_Hnormal, DYN_LOAD_Hfaulted, DYN_LOAD_Hemergency, DYN_WEG_POS, DYN_WEG_NEG;
        public Pipe Pipe;
        public ConnectionPointCollection BuildingConnectionPoints;
        public Point zDirection;
        public PartList PartList = new PartList();
    }

    [ProgId("velvavex2020.Application")]
    public class Application
    {
        const double ClampDrop = 100;
        static int drawings;

        /// <summary>Designs the support between the pipe and the first building connection point:
        /// its height is their distance, the rod hanger (spring size by load) takes that height
        /// less the clamp's drop, the clamp fits the pipe diameter. Null when the points coincide.</summary>
        public Support GenerateSupport(SupportInputData input)
        {
            Pipe pipe = input.Pipe;
            Point top = input.BuildingConnectionPoints.Item(0);
            var up = new Point { X = top.X - pipe.X, Y = top.Y - pipe.Y, Z = top.Z - pipe.Z };
            double height = up.Length();
            if (height <= ClampDrop) return null;

            // Weight of a water-filled steel pipe span of 6 m, in N.
            double load = Math.Round(pipe.Diameter * pipe.Diameter * 0.0471, 1);
            double move = pipe.Movement.Z;
            var support = new Support
            {
                HangerMarkNo = input.HangerMarkNo,
                VelvavexDrwNo = string.IsNullOrEmpty(input.VelvavexDrwNo) ? string.Format("CFG{0}-{1:000}", input.ConfigurationNumber, ++drawings) : input.VelvavexDrwNo,
                CustomerDrawingNumber = input.CustomerDrwNo,
                ConfigurationNumber = input.ConfigurationNumber,
                Height = height,
                InputLoad = load, HotLoad = load, ColdLoad = load, PresetLoad = load,
                DYN_LOAD_Hnormal = load, DYN_LOAD_Hfaulted = 1.5 * load, DYN_LOAD_Hemergency = 2 * load,
                DYN_WEG_POS = Math.Max(move, 0), DYN_WEG_NEG = Math.Min(move, 0),
                Pipe = pipe,
                BuildingConnectionPoints = input.BuildingConnectionPoints,
                zDirection = new Point { X = up.X / height, Y = up.Y / height, Z = up.Z / height },
            };
            support.PartList.Parts.Add(new SupportPart { PartNo = load < 5000 ? "212215" : "213315", E_Dim = height - ClampDrop });
            support.PartList.Parts.Add(new SupportPart { PartNo = pipe.Diameter <= 150 ? "451115" : "452215", L3D_Z = height });
            return support;
        }
    }

    // The same program as installed for catalogue 2010.
    [ProgId("velvavex2010.Point")] public class Point2010 : Point { }
    [ProgId("velvavex2010.ConnectionPointCollection")] public class ConnectionPointCollection2010 : ConnectionPointCollection { }
    [ProgId("velvavex2010.Pipe")] public class Pipe2010 : Pipe { }
    [ProgId("velvavex2010.SupportInputData")] public class SupportInputData2010 : SupportInputData { }
    [ProgId("velvavex2010.Application")] public class Application2010 : Application { }
}
