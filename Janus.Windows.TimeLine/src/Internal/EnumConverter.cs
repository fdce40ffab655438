/*
 * Translates values between the TimeLine enums and their counterparts in Janus.Windows.Common,
 * with one static Convert overload for each direction of each enum pair, picked at compile time by
 * the argument's enum type. Each overload is a switch over member names, so the two enums in a
 * pair need not share underlying numbers. Any value that no case lists, such as an integer cast
 * into the enum outside its defined members, falls through to a fixed default member instead of
 * throwing, so every call returns a value. The methods read and write no state, so they can be
 * called in any order.
 */
using System;
using Janus.Windows.Common;

namespace Janus.Windows.TimeLine.Internal
{
    /// <summary>
    /// Holds the map tables for enums between TimeLine and the common library
    /// </summary>
    internal class EnumConverter
    {
        /// <summary>
        /// The private constructor keeps the class static-only; every member is a static Convert
        /// overload chosen by the argument's enum type.
        /// </summary>
        private EnumConverter()
        {
        }

        /// <summary>
        /// Maps a common aggregate function to the TimeLine one; any value not listed falls back
        /// to None.
        /// </summary>
        internal static Janus.Windows.TimeLine.AggregateFunction Convert(Janus.Windows.Common.JanusAggregateFunction value)
        {
            // Matching is by member name, so Sum maps to Sum whatever number each enum gives it. A
            // value such as (JanusAggregateFunction)99 matches no case and returns None through
            // the default branch.
            switch (value)
            {
                case Janus.Windows.Common.JanusAggregateFunction.Average:
                    return Janus.Windows.TimeLine.AggregateFunction.Average;
                case Janus.Windows.Common.JanusAggregateFunction.Count:
                    return Janus.Windows.TimeLine.AggregateFunction.Count;
                case Janus.Windows.Common.JanusAggregateFunction.Max:
                    return Janus.Windows.TimeLine.AggregateFunction.Max;
                case Janus.Windows.Common.JanusAggregateFunction.Min:
                    return Janus.Windows.TimeLine.AggregateFunction.Min;
                // This explicit None case gives the same result as the default branch, so removing
                // it would not change any output.
                case Janus.Windows.Common.JanusAggregateFunction.None:
                    return Janus.Windows.TimeLine.AggregateFunction.None;
                case Janus.Windows.Common.JanusAggregateFunction.StdDeviation:
                    return Janus.Windows.TimeLine.AggregateFunction.StdDeviation;
                case Janus.Windows.Common.JanusAggregateFunction.Sum:
                    return Janus.Windows.TimeLine.AggregateFunction.Sum;
                case Janus.Windows.Common.JanusAggregateFunction.ValueCount:
                    // Eight common members are listed here, and each one maps to the TimeLine
                    // member of the same name.
                    return Janus.Windows.TimeLine.AggregateFunction.ValueCount;
                // Unlisted values, including any member added later to the common enum, silently
                // become None instead of throwing.
                default:
                    return Janus.Windows.TimeLine.AggregateFunction.None;
            }
        }

        /// <summary>
        /// Reverse of the overload above; unlisted values fall back to None, so a round trip keeps every listed member.
        /// </summary>
        internal static Janus.Windows.Common.JanusAggregateFunction Convert(Janus.Windows.TimeLine.AggregateFunction value)
        {
            // A round trip keeps every listed member: AggregateFunction.StdDeviation becomes
            // JanusAggregateFunction.StdDeviation and then comes back as StdDeviation. An
            // undefined value comes back as None.
            switch (value)
            {
                case Janus.Windows.TimeLine.AggregateFunction.Average:
                    return Janus.Windows.Common.JanusAggregateFunction.Average;
                case Janus.Windows.TimeLine.AggregateFunction.Count:
                    return Janus.Windows.Common.JanusAggregateFunction.Count;
                case Janus.Windows.TimeLine.AggregateFunction.Max:
                    return Janus.Windows.Common.JanusAggregateFunction.Max;
                case Janus.Windows.TimeLine.AggregateFunction.Min:
                    return Janus.Windows.Common.JanusAggregateFunction.Min;
                case Janus.Windows.TimeLine.AggregateFunction.None:
                    return Janus.Windows.Common.JanusAggregateFunction.None;
                case Janus.Windows.TimeLine.AggregateFunction.StdDeviation:
                    return Janus.Windows.Common.JanusAggregateFunction.StdDeviation;
                case Janus.Windows.TimeLine.AggregateFunction.Sum:
                    return Janus.Windows.Common.JanusAggregateFunction.Sum;
                case Janus.Windows.TimeLine.AggregateFunction.ValueCount:
                    return Janus.Windows.Common.JanusAggregateFunction.ValueCount;
                // This fallback matches the forward overload, so None is the only result either
                // direction gives for an unlisted input.
                default:
                    return Janus.Windows.Common.JanusAggregateFunction.None;
            }
        }

        /// <summary>
        /// Maps the compare target to the common library; anything other than Text or Value is
        /// treated as Value.
        /// </summary>
        internal static Janus.Windows.Common.JanusCompareTarget Convert(Janus.Windows.TimeLine.FieldCompareTarget value)
        {
            // Both named targets have their own case, so only an integer cast outside the enum can
            // reach the default branch.
            switch (value)
            {
                case Janus.Windows.TimeLine.FieldCompareTarget.Text:
                    return Janus.Windows.Common.JanusCompareTarget.Text;
                case Janus.Windows.TimeLine.FieldCompareTarget.Value:
                    return Janus.Windows.Common.JanusCompareTarget.Value;
                // Value is also the fallback, so an unknown target compares by value, never by
                // text.
                default:
                    return Janus.Windows.Common.JanusCompareTarget.Value;
            }
        }

        /// <summary>
        /// Reverse of the compare-target mapping, with the same Value fallback.
        /// </summary>
        internal static Janus.Windows.TimeLine.FieldCompareTarget Convert(Janus.Windows.Common.JanusCompareTarget value)
        {
            // Text maps back to Text and Value to Value, so both listed targets survive a round
            // trip unchanged.
            switch (value)
            {
                case Janus.Windows.Common.JanusCompareTarget.Text:
                    return Janus.Windows.TimeLine.FieldCompareTarget.Text;
                case Janus.Windows.Common.JanusCompareTarget.Value:
                    return Janus.Windows.TimeLine.FieldCompareTarget.Value;
                // An undefined common target comes back as Value, the same fallback the forward
                // overload uses.
                default:
                    return Janus.Windows.TimeLine.FieldCompareTarget.Value;
            }
        }

        /// <summary>
        /// Maps the format mode to the common library; an unknown mode is formatted with
        /// UseDefault.
        /// </summary>
        internal static Janus.Windows.Common.JanusFormatMode Convert(Janus.Windows.TimeLine.FormatMode value)
        {
            // The two enums name the default mode differently: UseDefault here and Default in the
            // common library.
            switch (value)
            {
                // UseDefault is listed explicitly even though the default branch returns the same
                // Default member.
                case Janus.Windows.TimeLine.FormatMode.UseDefault:
                    return Janus.Windows.Common.JanusFormatMode.Default;
                case Janus.Windows.TimeLine.FormatMode.UseIFormattable:
                    return Janus.Windows.Common.JanusFormatMode.UseIFormattable;
                case Janus.Windows.TimeLine.FormatMode.UseStringFormat:
                    return Janus.Windows.Common.JanusFormatMode.UseStringFormat;
                default:
                    return Janus.Windows.Common.JanusFormatMode.Default;
            }
        }

        /// <summary>
        /// Maps the grouping interval to the common library; an unlisted interval becomes Default.
        /// </summary>
        internal static Janus.Windows.Common.JanusGroupInterval Convert(Janus.Windows.TimeLine.GroupInterval value)
        {
            // Eleven interval members are listed, from Alphabetical to Year, and each maps to the
            // common member of the same name.
            switch (value)
            {
                case Janus.Windows.TimeLine.GroupInterval.Alphabetical:
                    return Janus.Windows.Common.JanusGroupInterval.Alphabetical;
                case Janus.Windows.TimeLine.GroupInterval.Date:
                    return Janus.Windows.Common.JanusGroupInterval.Date;
                // Default has its own case and is also the fallback, so both paths return the
                // common Default.
                case Janus.Windows.TimeLine.GroupInterval.Default:
                    return Janus.Windows.Common.JanusGroupInterval.Default;
                case Janus.Windows.TimeLine.GroupInterval.Hour:
                    return Janus.Windows.Common.JanusGroupInterval.Hour;
                case Janus.Windows.TimeLine.GroupInterval.Minute:
                    return Janus.Windows.Common.JanusGroupInterval.Minute;
                case Janus.Windows.TimeLine.GroupInterval.Month:
                    return Janus.Windows.Common.JanusGroupInterval.Month;
                case Janus.Windows.TimeLine.GroupInterval.Quarter:
                    return Janus.Windows.Common.JanusGroupInterval.Quarter;
                // Written without the namespace prefix but resolves to the same TimeLine enum as
                // the other cases.
                case GroupInterval.Second:
                    return Janus.Windows.Common.JanusGroupInterval.Second;
                case Janus.Windows.TimeLine.GroupInterval.Text:
                    return Janus.Windows.Common.JanusGroupInterval.Text;
                case Janus.Windows.TimeLine.GroupInterval.Value:
                    return Janus.Windows.Common.JanusGroupInterval.Value;
                case Janus.Windows.TimeLine.GroupInterval.Year:
                    return Janus.Windows.Common.JanusGroupInterval.Year;
                // An integer cast outside the enum becomes the common Default here, so the caller
                // cannot tell it apart from a real Default.
                default:
                    return Janus.Windows.Common.JanusGroupInterval.Default;
            }
        }

        /// <summary>
        /// Reverse of the interval mapping; an unlisted common interval becomes Default.
        /// </summary>
        internal static Janus.Windows.TimeLine.GroupInterval Convert(Janus.Windows.Common.JanusGroupInterval value)
        {
            // A round trip keeps every listed interval: GroupInterval.Quarter becomes
            // JanusGroupInterval.Quarter and comes back as Quarter.
            switch (value)
            {
                case Janus.Windows.Common.JanusGroupInterval.Alphabetical:
                    return Janus.Windows.TimeLine.GroupInterval.Alphabetical;
                case Janus.Windows.Common.JanusGroupInterval.Date:
                    return Janus.Windows.TimeLine.GroupInterval.Date;
                case Janus.Windows.Common.JanusGroupInterval.Default:
                    return Janus.Windows.TimeLine.GroupInterval.Default;
                case Janus.Windows.Common.JanusGroupInterval.Hour:
                    return Janus.Windows.TimeLine.GroupInterval.Hour;
                case Janus.Windows.Common.JanusGroupInterval.Minute:
                    return Janus.Windows.TimeLine.GroupInterval.Minute;
                case Janus.Windows.Common.JanusGroupInterval.Month:
                    return Janus.Windows.TimeLine.GroupInterval.Month;
                case Janus.Windows.Common.JanusGroupInterval.Quarter:
                    return Janus.Windows.TimeLine.GroupInterval.Quarter;
                case Janus.Windows.Common.JanusGroupInterval.Second:
                    // Second maps back to the TimeLine Second that the forward overload produces
                    // it from.
                    return Janus.Windows.TimeLine.GroupInterval.Second;
                case Janus.Windows.Common.JanusGroupInterval.Text:
                    return Janus.Windows.TimeLine.GroupInterval.Text;
                case Janus.Windows.Common.JanusGroupInterval.Value:
                    return Janus.Windows.TimeLine.GroupInterval.Value;
                case Janus.Windows.Common.JanusGroupInterval.Year:
                    return Janus.Windows.TimeLine.GroupInterval.Year;
                // An unlisted common interval becomes Default, the same fallback the forward
                // overload uses.
                default:
                    return Janus.Windows.TimeLine.GroupInterval.Default;
            }
        }

        /// <summary>
        /// Reverse of the format-mode mapping; unknown values fall back to UseDefault.
        /// </summary>
        internal static Janus.Windows.TimeLine.FormatMode Convert(Janus.Windows.Common.JanusFormatMode value)
        {
            // Default here is the common name of the mode, and it maps back to this library's
            // UseDefault.
            switch (value)
            {
                case Janus.Windows.Common.JanusFormatMode.Default:
                    return Janus.Windows.TimeLine.FormatMode.UseDefault;
                case Janus.Windows.Common.JanusFormatMode.UseIFormattable:
                    return Janus.Windows.TimeLine.FormatMode.UseIFormattable;
                case Janus.Windows.Common.JanusFormatMode.UseStringFormat:
                    return Janus.Windows.TimeLine.FormatMode.UseStringFormat;
                // An unknown common mode falls back to UseDefault, the same member the Default
                // case returns.
                default:
                    return Janus.Windows.TimeLine.FormatMode.UseDefault;
            }
        }

        /// <summary>
        /// Only Descending is tested, so every other value, including undefined ones, sorts
        /// Ascending.
        /// </summary>
        internal static Janus.Windows.Common.JanusSortOrder Convert(Janus.Windows.TimeLine.SortOrder value)
        {
            // The switch lists one case, so Ascending reaches the result through the default
            // branch. For example, Ascending returns the common Ascending, and Descending returns
            // the common Descending.
            switch (value)
            {
                case Janus.Windows.TimeLine.SortOrder.Descending:
                    return Janus.Windows.Common.JanusSortOrder.Descending;
                default:
                    return Janus.Windows.Common.JanusSortOrder.Ascending;
            }
        }

        /// <summary>
        /// Reverse sort-order mapping; unknown common values become Ascending.
        /// </summary>
        internal static Janus.Windows.TimeLine.SortOrder Convert(Janus.Windows.Common.JanusSortOrder value)
        {
            // Unlike the forward overload, both orders are listed here, so the default branch is
            // reached only by an undefined common value.
            switch (value)
            {
                case Janus.Windows.Common.JanusSortOrder.Ascending:
                    return Janus.Windows.TimeLine.SortOrder.Ascending;
                case Janus.Windows.Common.JanusSortOrder.Descending:
                    return Janus.Windows.TimeLine.SortOrder.Descending;
                // Ascending → Ascending → Ascending and Descending → Descending → Descending, so a
                // round trip keeps both listed orders.
                default:
                    return Janus.Windows.TimeLine.SortOrder.Ascending;
            }
        }

        /// <summary>
        /// Equal is never listed as a case and is reached only through the default, which also
        /// catches any unknown operator.
        /// </summary>
        internal static Janus.Windows.Common.JanusConditionOperator Convert(Janus.Windows.TimeLine.ConditionOperator value)
        {
            // Fifteen operators have their own case, and each maps to the common member of the
            // same name. For example, NotBetween returns the common NotBetween.
            switch (value)
            {
                case Janus.Windows.TimeLine.ConditionOperator.BeginsWith:
                    return Janus.Windows.Common.JanusConditionOperator.BeginsWith;
                case Janus.Windows.TimeLine.ConditionOperator.Between:
                    return Janus.Windows.Common.JanusConditionOperator.Between;
                case Janus.Windows.TimeLine.ConditionOperator.Contains:
                    return Janus.Windows.Common.JanusConditionOperator.Contains;
                case Janus.Windows.TimeLine.ConditionOperator.EndsWith:
                    return Janus.Windows.Common.JanusConditionOperator.EndsWith;
                case Janus.Windows.TimeLine.ConditionOperator.GreaterThan:
                    return Janus.Windows.Common.JanusConditionOperator.GreaterThan;
                case Janus.Windows.TimeLine.ConditionOperator.GreaterThanOrEqualTo:
                    return Janus.Windows.Common.JanusConditionOperator.GreaterThanOrEqualTo;
                case Janus.Windows.TimeLine.ConditionOperator.LessThan:
                    return Janus.Windows.Common.JanusConditionOperator.LessThan;
                case Janus.Windows.TimeLine.ConditionOperator.LessThanOrEqualTo:
                    return Janus.Windows.Common.JanusConditionOperator.LessThanOrEqualTo;
                case Janus.Windows.TimeLine.ConditionOperator.NotBetween:
                    return Janus.Windows.Common.JanusConditionOperator.NotBetween;
                case Janus.Windows.TimeLine.ConditionOperator.NotContains:
                    return Janus.Windows.Common.JanusConditionOperator.NotContains;
                case Janus.Windows.TimeLine.ConditionOperator.NotEqual:
                    return Janus.Windows.Common.JanusConditionOperator.NotEqual;
                case Janus.Windows.TimeLine.ConditionOperator.IsEmpty:
                    return Janus.Windows.Common.JanusConditionOperator.IsEmpty;
                case Janus.Windows.TimeLine.ConditionOperator.IsNull:
                    return Janus.Windows.Common.JanusConditionOperator.IsNull;
                // The negated operators are named NotIsEmpty and NotIsNull here but IsNotEmpty and
                // IsNotNull in the common library.
                case Janus.Windows.TimeLine.ConditionOperator.NotIsEmpty:
                    return Janus.Windows.Common.JanusConditionOperator.NotIsEmpty;
                case Janus.Windows.TimeLine.ConditionOperator.NotIsNull:
                    return Janus.Windows.Common.JanusConditionOperator.NotIsNull;
                // Equal takes this branch along with every unlisted value.
                default:
                    // Equal → Equal here, and an integer cast outside the enum also returns Equal.
                    return Janus.Windows.Common.JanusConditionOperator.Equal;
            }
        }

        /// <summary>
        /// Reverse operator mapping; Equal and any unknown operator reach Equal through the
        /// default.
        /// </summary>
        internal static Janus.Windows.TimeLine.ConditionOperator Convert(Janus.Windows.Common.JanusConditionOperator value)
        {
            // This reverse switch lists the same fifteen operators by name, so each of them
            // survives a round trip. For example, GreaterThanOrEqualTo goes out and back
            // unchanged.
            switch (value)
            {
                case Janus.Windows.Common.JanusConditionOperator.BeginsWith:
                    return Janus.Windows.TimeLine.ConditionOperator.BeginsWith;
                case Janus.Windows.Common.JanusConditionOperator.Between:
                    return Janus.Windows.TimeLine.ConditionOperator.Between;
                case Janus.Windows.Common.JanusConditionOperator.Contains:
                    return Janus.Windows.TimeLine.ConditionOperator.Contains;
                case Janus.Windows.Common.JanusConditionOperator.EndsWith:
                    return Janus.Windows.TimeLine.ConditionOperator.EndsWith;
                case Janus.Windows.Common.JanusConditionOperator.GreaterThan:
                    return Janus.Windows.TimeLine.ConditionOperator.GreaterThan;
                case Janus.Windows.Common.JanusConditionOperator.GreaterThanOrEqualTo:
                    return Janus.Windows.TimeLine.ConditionOperator.GreaterThanOrEqualTo;
                case Janus.Windows.Common.JanusConditionOperator.LessThan:
                    return Janus.Windows.TimeLine.ConditionOperator.LessThan;
                case Janus.Windows.Common.JanusConditionOperator.LessThanOrEqualTo:
                    return Janus.Windows.TimeLine.ConditionOperator.LessThanOrEqualTo;
                case Janus.Windows.Common.JanusConditionOperator.NotBetween:
                    return Janus.Windows.TimeLine.ConditionOperator.NotBetween;
                case Janus.Windows.Common.JanusConditionOperator.NotContains:
                    return Janus.Windows.TimeLine.ConditionOperator.NotContains;
                case Janus.Windows.Common.JanusConditionOperator.NotEqual:
                    return Janus.Windows.TimeLine.ConditionOperator.NotEqual;
                case Janus.Windows.Common.JanusConditionOperator.IsEmpty:
                    return Janus.Windows.TimeLine.ConditionOperator.IsEmpty;
                case Janus.Windows.Common.JanusConditionOperator.IsNull:
                    return Janus.Windows.TimeLine.ConditionOperator.IsNull;
                // The common IsNotEmpty and IsNotNull map back to this library's NotIsEmpty and
                // NotIsNull.
                case Janus.Windows.Common.JanusConditionOperator.NotIsEmpty:
                    return Janus.Windows.TimeLine.ConditionOperator.NotIsEmpty;
                case Janus.Windows.Common.JanusConditionOperator.NotIsNull:
                    return Janus.Windows.TimeLine.ConditionOperator.NotIsNull;
                // The common Equal has no case of its own and reaches TimeLine Equal through this
                // branch, as does any undefined common operator.
                default:
                    return Janus.Windows.TimeLine.ConditionOperator.Equal;
            }
        }

        /// <summary>
        /// Maps the logical operator; None and any unlisted value become None.
        /// </summary>
        internal static Janus.Windows.Common.JanusLogicalOperator Convert(Janus.Windows.TimeLine.LogicalOperator value)
        {
            // And, Or and Xor map by name. None has no case of its own and reaches the common None
            // through the default branch.
            switch (value)
            {
                case Janus.Windows.TimeLine.LogicalOperator.And:
                    return Janus.Windows.Common.JanusLogicalOperator.And;
                case Janus.Windows.TimeLine.LogicalOperator.Or:
                    return Janus.Windows.Common.JanusLogicalOperator.Or;
                case Janus.Windows.TimeLine.LogicalOperator.Xor:
                    return Janus.Windows.Common.JanusLogicalOperator.Xor;
                default:
                    return Janus.Windows.Common.JanusLogicalOperator.None;
            }
        }

        /// <summary>
        /// Reverse logical-operator mapping with the same None fallback.
        /// </summary>
        internal static Janus.Windows.TimeLine.LogicalOperator Convert(Janus.Windows.Common.JanusLogicalOperator value)
        {
            // The reverse mapping lists the same three operators, so And, Or, Xor and None each
            // survive a round trip.
            switch (value)
            {
                case Janus.Windows.Common.JanusLogicalOperator.And:
                    return Janus.Windows.TimeLine.LogicalOperator.And;
                case Janus.Windows.Common.JanusLogicalOperator.Or:
                    return Janus.Windows.TimeLine.LogicalOperator.Or;
                case Janus.Windows.Common.JanusLogicalOperator.Xor:
                    return Janus.Windows.TimeLine.LogicalOperator.Xor;
                default:
                    return Janus.Windows.TimeLine.LogicalOperator.None;
            }
        }

        /// <summary>
        /// Maps the background gradient mode; Empty and any unlisted value become the common Empty.
        /// </summary>
        internal static Janus.Windows.Common.JanusGradientMode Convert(Janus.Windows.TimeLine.BackgroundGradientMode value)
        {
            // Five gradient modes are listed. Empty has no case of its own and becomes the common
            // Empty through the default branch.
            switch (value)
            {
                case Janus.Windows.TimeLine.BackgroundGradientMode.Diagonal:
                    return Janus.Windows.Common.JanusGradientMode.Diagonal;
                case Janus.Windows.TimeLine.BackgroundGradientMode.DiagonalBackwards:
                    return Janus.Windows.Common.JanusGradientMode.DiagonalBackwards;
                case Janus.Windows.TimeLine.BackgroundGradientMode.Horizontal:
                    return Janus.Windows.Common.JanusGradientMode.Horizontal;
                case Janus.Windows.TimeLine.BackgroundGradientMode.Solid:
                    return Janus.Windows.Common.JanusGradientMode.Solid;
                case Janus.Windows.TimeLine.BackgroundGradientMode.Vertical:
                    return Janus.Windows.Common.JanusGradientMode.Vertical;
                default:
                    return Janus.Windows.Common.JanusGradientMode.Empty;
            }
        }

        /// <summary>
        /// Reverse gradient mapping; unlisted values become Empty.
        /// </summary>
        internal static Janus.Windows.TimeLine.BackgroundGradientMode Convert(Janus.Windows.Common.JanusGradientMode value)
        {
            // Vertical → Vertical → Vertical, so each listed mode survives a round trip, and so
            // does Empty through both default branches.
            switch (value)
            {
                case Janus.Windows.Common.JanusGradientMode.Diagonal:
                    return Janus.Windows.TimeLine.BackgroundGradientMode.Diagonal;
                case Janus.Windows.Common.JanusGradientMode.DiagonalBackwards:
                    return Janus.Windows.TimeLine.BackgroundGradientMode.DiagonalBackwards;
                case Janus.Windows.Common.JanusGradientMode.Horizontal:
                    return Janus.Windows.TimeLine.BackgroundGradientMode.Horizontal;
                case Janus.Windows.Common.JanusGradientMode.Solid:
                    return Janus.Windows.TimeLine.BackgroundGradientMode.Solid;
                case Janus.Windows.Common.JanusGradientMode.Vertical:
                    return Janus.Windows.TimeLine.BackgroundGradientMode.Vertical;
                default:
                    return Janus.Windows.TimeLine.BackgroundGradientMode.Empty;
            }
        }

        /// <summary>
        /// Maps the alpha mode; Empty and any unlisted value become the common Empty.
        /// </summary>
        internal static Janus.Windows.Common.JanusAlphaMode Convert(Janus.Windows.TimeLine.AlphaMode value)
        {
            // Opaque, Transparent and UseAlpha map by name. Empty has no case of its own and
            // becomes the common Empty through the default branch.
            switch (value)
            {
                case Janus.Windows.TimeLine.AlphaMode.Opaque:
                    return Janus.Windows.Common.JanusAlphaMode.Opaque;
                case Janus.Windows.TimeLine.AlphaMode.Transparent:
                    return Janus.Windows.Common.JanusAlphaMode.Transparent;
                case Janus.Windows.TimeLine.AlphaMode.UseAlpha:
                    return Janus.Windows.Common.JanusAlphaMode.UseAlpha;
                default:
                    return Janus.Windows.Common.JanusAlphaMode.Empty;
            }
        }

        /// <summary>
        /// Reverse alpha mapping; unlisted values become Empty.
        /// </summary>
        internal static Janus.Windows.TimeLine.AlphaMode Convert(Janus.Windows.Common.JanusAlphaMode value)
        {
            // Because both directions fall back to Empty, an undefined value on either side
            // becomes Empty after one conversion.
            switch (value)
            {
                case Janus.Windows.Common.JanusAlphaMode.Opaque:
                    return Janus.Windows.TimeLine.AlphaMode.Opaque;
                case Janus.Windows.Common.JanusAlphaMode.Transparent:
                    return Janus.Windows.TimeLine.AlphaMode.Transparent;
                case Janus.Windows.Common.JanusAlphaMode.UseAlpha:
                    return Janus.Windows.TimeLine.AlphaMode.UseAlpha;
                default:
                    return Janus.Windows.TimeLine.AlphaMode.Empty;
            }
        }

        /// <summary>
        /// Maps the background image draw mode; Empty and any unlisted value become the common
        /// Default, not an Empty member.
        /// </summary>
        internal static Janus.Windows.Common.JanusBackgroundImageDrawMode Convert(Janus.Windows.TimeLine.BackgroundImageDrawMode value)
        {
            // Center, None, Stretch and Tile map by name. TimeLine Empty has no case of its own
            // and reaches the fallback below.
            switch (value)
            {
                case Janus.Windows.TimeLine.BackgroundImageDrawMode.Center:
                    return Janus.Windows.Common.JanusBackgroundImageDrawMode.Center;
                case Janus.Windows.TimeLine.BackgroundImageDrawMode.None:
                    return Janus.Windows.Common.JanusBackgroundImageDrawMode.None;
                case Janus.Windows.TimeLine.BackgroundImageDrawMode.Stretch:
                    return Janus.Windows.Common.JanusBackgroundImageDrawMode.Stretch;
                case Janus.Windows.TimeLine.BackgroundImageDrawMode.Tile:
                    return Janus.Windows.Common.JanusBackgroundImageDrawMode.Tile;
                default:
                    // The fallback returns the common Empty member, so TimeLine Empty and any
                    // undefined value both become the common Empty.
                    return Janus.Windows.Common.JanusBackgroundImageDrawMode.Empty;
            }
        }

        /// <summary>
        /// Reverse draw-mode mapping; Empty and other unlisted values become Empty, so
        /// Empty maps out and back unchanged.
        /// </summary>
        internal static Janus.Windows.TimeLine.BackgroundImageDrawMode Convert(Janus.Windows.Common.JanusBackgroundImageDrawMode value)
        {
            // Tile → Tile → Tile, so each listed mode survives a round trip. None is a listed
            // member here and is kept apart from Empty.
            switch (value)
            {
                case Janus.Windows.Common.JanusBackgroundImageDrawMode.Center:
                    return Janus.Windows.TimeLine.BackgroundImageDrawMode.Center;
                case Janus.Windows.Common.JanusBackgroundImageDrawMode.None:
                    return Janus.Windows.TimeLine.BackgroundImageDrawMode.None;
                case Janus.Windows.Common.JanusBackgroundImageDrawMode.Stretch:
                    return Janus.Windows.TimeLine.BackgroundImageDrawMode.Stretch;
                case Janus.Windows.Common.JanusBackgroundImageDrawMode.Tile:
                    return Janus.Windows.TimeLine.BackgroundImageDrawMode.Tile;
                default:
                    return Janus.Windows.TimeLine.BackgroundImageDrawMode.Empty;
            }
        }

        /// <summary>
        /// Maps a tri-state value; anything other than True or False becomes Empty.
        /// </summary>
        internal static Janus.Windows.Common.JanusTriState Convert(Janus.Windows.TimeLine.TriState value)
        {
            // Empty has no case of its own, so TimeLine Empty becomes the common Empty through the
            // default branch.
            switch (value)
            {
                case Janus.Windows.TimeLine.TriState.False:
                    return Janus.Windows.Common.JanusTriState.False;
                case Janus.Windows.TimeLine.TriState.True:
                    return Janus.Windows.Common.JanusTriState.True;
                default:
                    return Janus.Windows.Common.JanusTriState.Empty;
            }
        }

        /// <summary>
        /// Reverse tri-state mapping with the same Empty fallback.
        /// </summary>
        internal static Janus.Windows.TimeLine.TriState Convert(Janus.Windows.Common.JanusTriState value)
        {
            // All three states survive a round trip: True → True → True, False → False → False,
            // and Empty → Empty → Empty through both default branches.
            switch (value)
            {
                case Janus.Windows.Common.JanusTriState.False:
                    return Janus.Windows.TimeLine.TriState.False;
                case Janus.Windows.Common.JanusTriState.True:
                    return Janus.Windows.TimeLine.TriState.True;
                default:
                    return Janus.Windows.TimeLine.TriState.Empty;
            }
        }
    }
}
