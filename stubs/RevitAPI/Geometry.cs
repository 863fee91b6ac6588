// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB): geometry types with real vector arithmetic.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Autodesk.Revit.DB
{
    public partial class XYZ
    {
        public XYZ() { }
        public XYZ(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double X { get; }
        public double Y { get; }
        public double Z { get; }
        public double this[int idx] => idx == 0 ? X : idx == 1 ? Y : idx == 2 ? Z : throw new ArgumentOutOfRangeException(nameof(idx));
        public static XYZ Zero => new XYZ(0, 0, 0);
        public static XYZ BasisX => new XYZ(1, 0, 0);
        public static XYZ BasisY => new XYZ(0, 1, 0);
        public static XYZ BasisZ => new XYZ(0, 0, 1);
        public double GetLength() => Math.Sqrt(X * X + Y * Y + Z * Z);
        /// <summary>The unit vector, or zero when the vector is almost zero (IsZeroLength).</summary>
        public XYZ Normalize() { var l = GetLength(); return IsZeroLength() ? Zero : new XYZ(X / l, Y / l, Z / l); }
        public XYZ Negate() => new XYZ(-X, -Y, -Z);
        public XYZ Add(XYZ s) => new XYZ(X + s.X, Y + s.Y, Z + s.Z);
        public XYZ Subtract(XYZ s) => new XYZ(X - s.X, Y - s.Y, Z - s.Z);
        public XYZ Multiply(double v) => new XYZ(X * v, Y * v, Z * v);
        public XYZ Divide(double v) => new XYZ(X / v, Y / v, Z / v);
        public double DotProduct(XYZ s) => X * s.X + Y * s.Y + Z * s.Z;
        public XYZ CrossProduct(XYZ s) => new XYZ(Y * s.Z - Z * s.Y, Z * s.X - X * s.Z, X * s.Y - Y * s.X);
        public double TripleProduct(XYZ m, XYZ n) => DotProduct(m.CrossProduct(n));
        public double DistanceTo(XYZ s) => Subtract(s).GetLength();
        public double AngleOnPlaneTo(XYZ right, XYZ normal)
        {
            var a = Subtract(normal.Multiply(DotProduct(normal)));
            var b = right.Subtract(normal.Multiply(right.DotProduct(normal)));
            var ang = Math.Atan2(normal.DotProduct(a.CrossProduct(b)), a.DotProduct(b));
            return ang < 0 ? ang + 2 * Math.PI : ang;
        }
        public double AngleTo(XYZ s)
        {
            var d = GetLength() * s.GetLength();
            if (d == 0) return 0;
            return Math.Acos(Math.Max(-1, Math.Min(1, DotProduct(s) / d)));
        }
        public bool IsZeroLength() => GetLength() < 1e-9;
        public bool IsAlmostEqualTo(XYZ s) => IsAlmostEqualTo(s, 1e-9);
        public bool IsAlmostEqualTo(XYZ s, double tolerance) => DistanceTo(s) <= tolerance;
        public static XYZ operator +(XYZ a, XYZ b) => a.Add(b);
        public static XYZ operator -(XYZ a, XYZ b) => a.Subtract(b);
        public static XYZ operator -(XYZ a) => a.Negate();
        public static XYZ operator *(XYZ a, double v) => a.Multiply(v);
        public static XYZ operator *(double v, XYZ a) => a.Multiply(v);
        public static XYZ operator /(XYZ a, double v) => a.Divide(v);
        public override string ToString() => $"({X:0.000000000}, {Y:0.000000000}, {Z:0.000000000})";
    }

    public partial class UV
    {
        public UV() { }
        public UV(double u, double v) { U = u; V = v; }
        public double U { get; }
        public double V { get; }
        public override string ToString() => $"({U:0.000000000}, {V:0.000000000})";
    }

    public partial class Transform
    {
        public Transform() : this(Identity) { }
        public Transform(Transform source)
        {
            Origin = source.Origin; BasisX = source.BasisX; BasisY = source.BasisY; BasisZ = source.BasisZ;
        }
        private Transform(XYZ o, XYZ x, XYZ y, XYZ z) { Origin = o; BasisX = x; BasisY = y; BasisZ = z; }
        public static Transform Identity => new Transform(XYZ.Zero, XYZ.BasisX, XYZ.BasisY, XYZ.BasisZ);
        public XYZ Origin { get; set; }
        public XYZ BasisX { get; set; }
        public XYZ BasisY { get; set; }
        public XYZ BasisZ { get; set; }
        public static Transform CreateTranslation(XYZ v) => new Transform(v, XYZ.BasisX, XYZ.BasisY, XYZ.BasisZ);
        public static Transform CreateRotationAtPoint(XYZ axis, double angle, XYZ origin)
        {
            var r = new Transform(XYZ.Zero, Rotate(XYZ.BasisX, axis, angle), Rotate(XYZ.BasisY, axis, angle), Rotate(XYZ.BasisZ, axis, angle));
            r.Origin = origin - r.OfVector(origin);
            return r;
        }
        private static XYZ Rotate(XYZ v, XYZ axis, double angle)
        {
            var k = axis.Normalize();
            return v * Math.Cos(angle) + k.CrossProduct(v) * Math.Sin(angle) + k * (k.DotProduct(v) * (1 - Math.Cos(angle)));
        }
        public XYZ OfPoint(XYZ p) => Origin + OfVector(p);
        public XYZ OfVector(XYZ v) => BasisX * v.X + BasisY * v.Y + BasisZ * v.Z;
        public Transform Multiply(Transform right) =>
            new Transform(OfPoint(right.Origin), OfVector(right.BasisX), OfVector(right.BasisY), OfVector(right.BasisZ));
        public static Transform operator *(Transform left, Transform right) => left.Multiply(right);
        public Transform Inverse
        {
            get
            {
                // Rows of the inverse of the 3x3 basis matrix (columns BasisX, BasisY, BasisZ).
                var det = BasisX.TripleProduct(BasisY, BasisZ);
                var r0 = BasisY.CrossProduct(BasisZ) / det;
                var r1 = BasisZ.CrossProduct(BasisX) / det;
                var r2 = BasisX.CrossProduct(BasisY) / det;
                var bx = new XYZ(r0.X, r1.X, r2.X);
                var by = new XYZ(r0.Y, r1.Y, r2.Y);
                var bz = new XYZ(r0.Z, r1.Z, r2.Z);
                var t = new Transform(XYZ.Zero, bx, by, bz);
                t.Origin = t.OfVector(Origin).Negate();
                return t;
            }
        }
    }

    public abstract partial class APIObject : IDisposable
    {
        public virtual bool IsReadOnly => false;
        public void Dispose() { }
    }

    public abstract partial class GeometryObject : APIObject
    {
    }

    public abstract partial class Curve : GeometryObject
    {
        public abstract XYZ GetEndPoint(int index);
        public abstract double Length { get; }
        public Reference Reference { get; set; }
        /// <summary>
        /// This always returns a Line between the transformed end points, unlike Revit, which
        /// transforms the curve itself, so an arc or spline would come back as a straight chord
        /// here.
        /// </summary>
        public Curve CreateTransformed(Transform t) => Line.CreateBound(t.OfPoint(GetEndPoint(0)), t.OfPoint(GetEndPoint(1)));
    }

    public partial class Line : Curve
    {
        private readonly XYZ _p0, _p1;
        private Line(XYZ p0, XYZ p1) { _p0 = p0; _p1 = p1; }
        /// <summary>
        /// No length check is made, so coincident or very close end points give a zero-length line,
        /// where Revit throws for a curve shorter than its tolerance.
        /// </summary>
        public static Line CreateBound(XYZ endpoint1, XYZ endpoint2) => new Line(endpoint1, endpoint2);
        public XYZ Origin => _p0;
        public XYZ Direction => (_p1 - _p0).Normalize();
        public override XYZ GetEndPoint(int index) => index == 0 ? _p0 : _p1;
        public override double Length => _p0.DistanceTo(_p1);
    }

    public enum SetComparisonResult { LeftEmpty = 1, RightEmpty = 2, BothEmpty = 3, Disjoint = 4, Overlap = 8, Subset = 16, Superset = 32, Equal = 64 }

    public partial class Plane : GeometryObject
    {
        private Plane(XYZ normal, XYZ origin, XYZ x, XYZ y) { Normal = normal; Origin = origin; XVec = x; YVec = y; }
        public XYZ Normal { get; }
        public XYZ Origin { get; }
        public XYZ XVec { get; }
        public XYZ YVec { get; }
        public static Plane CreateByNormalAndOrigin(XYZ normal, XYZ origin)
        {
            var n = normal.Normalize();
            var x = (Math.Abs(n.Z) < 0.9 ? XYZ.BasisZ : XYZ.BasisX).CrossProduct(n).Normalize();
            return new Plane(n, origin, x, n.CrossProduct(x));
        }
    }

    public abstract partial class Face : GeometryObject
    {
        public Reference Reference { get; set; }
        public double Area { get; set; }
        public EdgeArrayArray EdgeLoops { get; } = new EdgeArrayArray();
        /// <summary>
        /// This always answers Disjoint, whatever the curve, unlike Revit, which intersects the
        /// curve with the face; Area above is likewise just the value a test sets, not one computed
        /// from the face.
        /// </summary>
        public SetComparisonResult Intersect(Curve curve) => SetComparisonResult.Disjoint;
    }

    public partial class PlanarFace : Face
    {
        public XYZ FaceNormal { get; set; } = XYZ.BasisZ;
        public XYZ Origin { get; set; } = XYZ.Zero;
    }

    public partial class CylindricalFace : Face
    {
        public XYZ Axis { get; set; } = XYZ.BasisZ;
    }

    public partial class Edge : GeometryObject
    {
        public Curve Curve { get; set; }
        public Reference Reference { get; set; }
    }

    /// <summary>Revit's array wrappers: hold their items in a list.</summary>
    public partial class APIObjectList<T> : APIObject, IEnumerable<T>
    {
        protected readonly List<T> Items = new List<T>();
        public int Size => Items.Count;
        public T this[int index] { get => Items[index]; set => Items[index] = value; }
        public void Append(T item) => Items.Add(item);
        public IEnumerator<T> GetEnumerator() => Items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => Items.GetEnumerator();
    }

    public partial class FaceArray : APIObjectList<Face> { }
    public partial class EdgeArray : APIObjectList<Edge> { }
    public partial class EdgeArrayArray : APIObjectList<EdgeArray> { }

    public partial class Solid : GeometryObject
    {
        public FaceArray Faces { get; } = new FaceArray();
    }

    public partial class GeometryInstance : GeometryObject
    {
        public Transform Transform { get; set; } = Transform.Identity;
        public GeometryElement SymbolGeometry { get; set; } = new GeometryElement();
        /// <summary>
        /// This returns the symbol geometry as it is and never applies Transform, unlike Revit,
        /// whose instance geometry lies in the instance's placed position.
        /// </summary>
        public GeometryElement GetInstanceGeometry() => SymbolGeometry;
        public GeometryElement GetSymbolGeometry() => SymbolGeometry;
    }

    /// <summary>Holds the geometry objects set on it (Revit computes them; here a test may add them).</summary>
    public partial class GeometryElement : GeometryObject, IEnumerable<GeometryObject>
    {
        public List<GeometryObject> Objects { get; } = new List<GeometryObject>();
        public IEnumerator<GeometryObject> GetEnumerator() => Objects.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => Objects.GetEnumerator();
    }

    public partial class Options : APIObject
    {
        public bool ComputeReferences { get; set; }
        public bool IncludeNonVisibleObjects { get; set; }
        public ViewDetailLevel DetailLevel { get; set; } = ViewDetailLevel.Undefined;
    }

    public enum ViewDetailLevel { Undefined = 0, Coarse = 1, Medium = 2, Fine = 3 }
}
