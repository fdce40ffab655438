// Stand-in for the enumerations of the Janus GridEX library (Janus.Windows.GridEX) with the names its callers and the
// designer's layout strings use, and for the ControlStyle settings of the grid and its editors.
namespace Janus.Windows.GridEX
{
    public enum InheritableBoolean { Default, True, False }
    public enum TriState { Empty, True, False }
    public enum TextAlignment { Near, Center, Far }
    public enum RowType { Record, GroupHeader, NewRecord }
    public enum EditType { TextBox, NoEdit, Combo, DropDown, DropDownList, CheckBox, MultiColumnCombo, CalendarCombo }
    public enum ColumnType { Text, CheckBox, Link, Image }
    public enum EditMode { EditOn, EditOff, OnEnter }
    /// <summary>
    /// The library has more operators, such as NotEqual, GreaterThan and Between; here there are
    /// only four, and Equal is handled by the equality test that GridEXFilterCondition.Test falls
    /// back to.
    /// </summary>
    public enum ConditionOperator { Equal, BeginsWith, Contains, NotIsEmpty }
    public enum LogicalOperator { And, Or }
    public enum SortOrder { Ascending, Descending }
    public enum GridArea { Boundary, Cell, ColumnHeader, Record, RecordPlusField, Row, RowHeader }
    public enum SelectionMode { SingleSelection, MultipleSelection }
    public enum BorderStyle { None, Flat, FixedSingle, Sunken, Etched }
    public enum ButtonAppearance { Default, Regular }
    public enum FitColumnsMode { NoFit, SizingColumns, FitPageWidth }
    public enum FocusStyle { None, Solid }
    public enum GridLines { Default, None, Horizontal, Both }
    public enum GroupRowVisualStyle { Default, Outlook2003 }
    public enum HideSelection { Habitual, Highlight, HighlightInactive }
    public enum IncrementalSearchMode { None, FirstCharacter, BeginWith }
    public enum NewRowPosition { BottomRow }
    public enum ScrollBars { Both, None, Vertical }
    public enum VisualStyle { Office2003, Office2007, VS2005 }
    public enum NumericEditFormatMask { Numeric, Number, Amount, Currency, CurrencyFormat, CurrencyGeneral }
    public enum NumericEditMode
    {
        Auto, Value, Decimal, String, AutoAdvance, AutoAllowDBNull, AlwaysEditMode, AlwaysInEdit, CommercialMode, Currency,
        DecimalDigitInsert, DecimalInput, Edit, Editing, EnablePositiveNumberFormatOnly, Limited, Masked, NumericUpDown,
        ReadWriteMode, TextMask, UserEditing
    }
    public enum NumericEditNullBehavior
    {
        AllowDBNull, AcceptNull, DBNullValue, DisplayNullIfEmpty, EmptyString, InitialValue, NoAction, Null,
        NullIfMaxOrMinLimitsAreReached, NullOrEmpty, NullString, NullUnchanged, NullValue, NullWhenNoChanges, ReturnZeroIfNull,
        SetToDBNull, SetToNull, StoreAsNull, Value, ValueChanged, ValueNull, ValueSet, WholeNumbers, WriteNull, Zero, ZeroOnNull, ZeroValue
    }

    /// <summary>Look of buttons in the grid and its editors; it only styles them.</summary>
    public class ControlStyle
    {
        public ButtonAppearance ButtonAppearance { get; set; }
    }
}
