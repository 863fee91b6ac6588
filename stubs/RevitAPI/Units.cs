// Stand-in for Revit's API (RevitAPI.dll, Autodesk.Revit.DB): unit identifiers and conversion to and from Revit's internal units (feet, radians).
using System;
using System.Collections.Generic;

namespace Autodesk.Revit.DB
{
    public partial class ForgeTypeId : IEquatable<ForgeTypeId>
    {
        public ForgeTypeId() : this(string.Empty) { }
        public ForgeTypeId(string typeId) { TypeId = typeId ?? string.Empty; }
        public string TypeId { get; }
        public bool Equals(ForgeTypeId other) => !(other is null) && other.TypeId == TypeId;
        public override bool Equals(object obj) => Equals(obj as ForgeTypeId);
        public override int GetHashCode() => TypeId.GetHashCode();
        public static bool operator ==(ForgeTypeId a, ForgeTypeId b) => a is null ? b is null : a.Equals(b);
        public static bool operator !=(ForgeTypeId a, ForgeTypeId b) => !(a == b);
        public override string ToString() => TypeId;
    }

    public static partial class UnitTypeId
    {
        public static ForgeTypeId Feet => new ForgeTypeId("autodesk.unit.unit:feet-1.0.1");
        public static ForgeTypeId Millimeters => new ForgeTypeId("autodesk.unit.unit:millimeters-1.0.1");
        public static ForgeTypeId Centimeters => new ForgeTypeId("autodesk.unit.unit:centimeters-1.0.1");
        public static ForgeTypeId Meters => new ForgeTypeId("autodesk.unit.unit:meters-1.0.1");
    }

    public static partial class SpecTypeId
    {
        public static ForgeTypeId Length => new ForgeTypeId("autodesk.spec.aec:length-2.0.0");
        public static ForgeTypeId Angle => new ForgeTypeId("autodesk.spec.aec:angle-2.0.0");
        public static ForgeTypeId Number => new ForgeTypeId("autodesk.spec:number-2.0.0");
    }

    public static partial class UnitUtils
    {
        /// <summary>How many of each unit make one internal unit (one foot for lengths).</summary>
        private static readonly Dictionary<string, double> PerInternal = new Dictionary<string, double>
        {
            [UnitTypeId.Feet.TypeId] = 1.0,
            [UnitTypeId.Millimeters.TypeId] = 304.8,
            [UnitTypeId.Centimeters.TypeId] = 30.48,
            [UnitTypeId.Meters.TypeId] = 0.3048,
        };
        /// <summary>
        /// Only feet, millimetres, centimetres and metres convert here, and any other unit, degrees
        /// for example, throws; Revit converts every unit it defines. For example, 2 internal feet
        /// convert to 2 × 304.8 = 609.6 millimetres, and back again by dividing.
        /// </summary>
        private static double Factor(ForgeTypeId unitTypeId)
        {
            if (unitTypeId is null || !PerInternal.TryGetValue(unitTypeId.TypeId, out var f))
                throw new Exceptions.ArgumentException("The unit is not a valid unit: " + unitTypeId);
            return f;
        }
        public static double ConvertFromInternalUnits(double value, ForgeTypeId unitTypeId) => value * Factor(unitTypeId);
        public static double ConvertToInternalUnits(double value, ForgeTypeId unitTypeId) => value / Factor(unitTypeId);
    }

    public partial class FormatOptions
    {
        private ForgeTypeId _unit;
        public FormatOptions(ForgeTypeId unitTypeId) { _unit = unitTypeId; }
        public ForgeTypeId GetUnitTypeId() => _unit;
        public void SetUnitTypeId(ForgeTypeId unitTypeId) { _unit = unitTypeId; }
    }

    /// <summary>A document's display units; lengths show in feet until set otherwise.</summary>
    public partial class Units
    {
        internal readonly Dictionary<ForgeTypeId, FormatOptions> Options = new Dictionary<ForgeTypeId, FormatOptions>();
        public FormatOptions GetFormatOptions(ForgeTypeId specTypeId) =>
            Options.TryGetValue(specTypeId, out var f) ? f : new FormatOptions(UnitTypeId.Feet);
        public void SetFormatOptions(ForgeTypeId specTypeId, FormatOptions options) { Options[specTypeId] = options; }
    }
}
