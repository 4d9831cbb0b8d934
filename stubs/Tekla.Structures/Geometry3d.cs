// Stand-in for the CAD host's API (not the host itself): 3D geometry with real math.
using System;
using System.Globalization;

namespace Tekla.Structures.Geometry3d
{
    public class Point
    {
        public double X, Y, Z;

        public Point() { }
        public Point(double x, double y, double z) { X = x; Y = y; Z = z; }
        public Point(Point p) { X = p.X; Y = p.Y; Z = p.Z; }

        public static Point operator +(Point a, Point b) { return new Point(a.X + b.X, a.Y + b.Y, a.Z + b.Z); }
        public static Point operator -(Point a, Point b) { return new Point(a.X - b.X, a.Y - b.Y, a.Z - b.Z); }

        public override string ToString()
        {
            return string.Format(CultureInfo.InvariantCulture, "({0:0.###}, {1:0.###}, {2:0.###})", X, Y, Z);
        }
    }

    public class Vector : Point
    {
        public Vector() { }
        public Vector(double x, double y, double z) : base(x, y, z) { }
        public Vector(Point p) : base(p) { }

        public static Vector operator *(Vector v, double f) { return new Vector(v.X * f, v.Y * f, v.Z * f); }

        internal double Dot(Point v) { return X * v.X + Y * v.Y + Z * v.Z; }
        internal double GetLength() { return Math.Sqrt(Dot(this)); }

        /// <summary>Right-handed cross product: (0,0,1) x (1,0,0) = (0,1,0).</summary>
        public Vector Cross(Vector v)
        {
            return new Vector(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X);
        }

        /// <summary>Scales this vector in place to unit length and returns the new length.</summary>
        public double Normalize() { return Normalize(1.0); }

        /// <summary>Scales this vector in place to the given length (no change for a zero vector).</summary>
        public double Normalize(double length)
        {
            double l = GetLength();
            if (l == 0) return 0;
            X *= length / l; Y *= length / l; Z *= length / l;
            return length;
        }

        public Vector GetNormal()
        {
            Vector n = new Vector(this);
            n.Normalize();
            return n;
        }

        /// <summary>The angle to the other vector in radians, 0 to PI.</summary>
        public double GetAngleBetween(Vector v)
        {
            double d = GetLength() * v.GetLength();
            if (d == 0) return 0;
            return Math.Acos(Math.Max(-1.0, Math.Min(1.0, Dot(v) / d)));
        }
    }

    public class Line
    {
        public Point Origin;
        public Vector Direction;

        public Line(Point p1, Point p2)
        {
            Origin = new Point(p1);
            Direction = new Vector(p2 - p1);
        }
    }

    public class LineSegment
    {
        public Point Point1 { get; set; }
        public Point Point2 { get; set; }

        public LineSegment(Point p1, Point p2) { Point1 = p1; Point2 = p2; }

        public double Length() { return new Vector(Point2 - Point1).GetLength(); }

        /// <summary>Unit vector from Point1 towards Point2.</summary>
        public Vector GetDirectionVector() { return new Vector(Point2 - Point1).GetNormal(); }
    }

    public class GeometricPlane
    {
        public Point Origin;
        public Vector Normal;

        public GeometricPlane(Point origin, Vector normal) { Origin = new Point(origin); Normal = new Vector(normal); }
    }

    public class CoordinateSystem
    {
        public Point Origin;
        public Vector AxisX, AxisY;

        public CoordinateSystem(Point origin, Vector axisX, Vector axisY)
        {
            Origin = new Point(origin); AxisX = new Vector(axisX); AxisY = new Vector(axisY);
        }

        /// <summary>The matrix from this frame's coordinates to the coordinates it is given in: X
        /// normalised, Y made orthogonal to X, Z = X cross Y.</summary>
        internal Matrix ToParent()
        {
            Vector x = AxisX.GetNormal();
            Vector y = new Vector(AxisY - x * x.Dot(AxisY)).GetNormal();
            return Matrix.FromAxes(Origin, x, y, x.Cross(y));
        }
    }

    /// <summary>An affine transform: a 3x3 rotation part and a translation.</summary>
    public class Matrix
    {
        internal double[,] m = new double[3, 4];

        internal static Matrix Identity()
        {
            return FromAxes(new Point(), new Vector(1, 0, 0), new Vector(0, 1, 0), new Vector(0, 0, 1));
        }

        internal static Matrix FromAxes(Point origin, Vector x, Vector y, Vector z)
        {
            Matrix r = new Matrix();
            double[][] cols = { new[] { x.X, x.Y, x.Z }, new[] { y.X, y.Y, y.Z }, new[] { z.X, z.Y, z.Z }, new[] { origin.X, origin.Y, origin.Z } };
            for (int c = 0; c < 4; c++)
                for (int i = 0; i < 3; i++)
                    r.m[i, c] = cols[c][i];
            return r;
        }

        public Point Transform(Point p)
        {
            return new Point(
                m[0, 0] * p.X + m[0, 1] * p.Y + m[0, 2] * p.Z + m[0, 3],
                m[1, 0] * p.X + m[1, 1] * p.Y + m[1, 2] * p.Z + m[1, 3],
                m[2, 0] * p.X + m[2, 1] * p.Y + m[2, 2] * p.Z + m[2, 3]);
        }

        /// <summary>Turns a direction: the rotation part only.</summary>
        internal Vector TransformVector(Point v)
        {
            return new Vector(
                m[0, 0] * v.X + m[0, 1] * v.Y + m[0, 2] * v.Z,
                m[1, 0] * v.X + m[1, 1] * v.Y + m[1, 2] * v.Z,
                m[2, 0] * v.X + m[2, 1] * v.Y + m[2, 2] * v.Z);
        }

        /// <summary>this * b: apply b first, then this.</summary>
        internal Matrix Multiply(Matrix b)
        {
            Matrix r = new Matrix();
            for (int i = 0; i < 3; i++)
                for (int j = 0; j < 4; j++)
                {
                    double s = j == 3 ? m[i, 3] : 0;
                    for (int k = 0; k < 3; k++) s += m[i, k] * b.m[k, j];
                    r.m[i, j] = s;
                }
            return r;
        }

        /// <summary>Inverse of a rigid transform (orthonormal rotation part).</summary>
        internal Matrix InverseRigid()
        {
            Matrix r = new Matrix();
            for (int i = 0; i < 3; i++)
                for (int j = 0; j < 3; j++)
                    r.m[i, j] = m[j, i];
            for (int i = 0; i < 3; i++)
                r.m[i, 3] = -(r.m[i, 0] * m[0, 3] + r.m[i, 1] * m[1, 3] + r.m[i, 2] * m[2, 3]);
            return r;
        }
    }

    public static class MatrixFactory
    {
        /// <summary>Rotation about an axis through the origin by the right-hand rule: a positive
        /// angle turns counter-clockwise seen from the axis tip, so PI/2 about Z maps (1,0,0) to
        /// (0,1,0).</summary>
        public static Matrix Rotate(double angle, Vector axis)
        {
            Vector u = axis.GetNormal();
            double c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c;
            Matrix r = new Matrix();
            r.m[0, 0] = t * u.X * u.X + c; r.m[0, 1] = t * u.X * u.Y - s * u.Z; r.m[0, 2] = t * u.X * u.Z + s * u.Y;
            r.m[1, 0] = t * u.X * u.Y + s * u.Z; r.m[1, 1] = t * u.Y * u.Y + c; r.m[1, 2] = t * u.Y * u.Z - s * u.X;
            r.m[2, 0] = t * u.X * u.Z - s * u.Y; r.m[2, 1] = t * u.Y * u.Z + s * u.X; r.m[2, 2] = t * u.Z * u.Z + c;
            return r;
        }
    }

    public static class Intersection
    {
        const double Eps = 1e-9;

        /// <summary>The shortest segment between two infinite lines, Point1 on line1 and Point2 on
        /// line2; null when they are parallel.</summary>
        public static LineSegment LineToLine(Line line1, Line line2)
        {
            Vector d1 = line1.Direction, d2 = line2.Direction;
            Vector w = new Vector(line1.Origin - line2.Origin);
            double a = d1.Dot(d1), b = d1.Dot(d2), c = d2.Dot(d2), d = d1.Dot(w), e = d2.Dot(w);
            double den = a * c - b * b;
            if (Math.Abs(den) <= Eps * a * c) return null;
            double s = (b * e - c * d) / den, t = (a * e - b * d) / den;
            return new LineSegment(line1.Origin + d1 * s, line2.Origin + d2 * t);
        }

        /// <summary>Where the infinite line crosses the plane; null when they are parallel.</summary>
        public static Point LineToPlane(Line line, GeometricPlane plane)
        {
            double den = plane.Normal.Dot(line.Direction);
            if (Math.Abs(den) <= Eps * plane.Normal.GetLength() * line.Direction.GetLength()) return null;
            double t = plane.Normal.Dot(plane.Origin - line.Origin) / den;
            return line.Origin + line.Direction * t;
        }
    }
}
