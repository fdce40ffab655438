// Stand-in for the enumerations of the Janus GridEX library (Janus.Windows.GridEX): only the names its callers use.
namespace Janus.Windows.GridEX
{
    public enum InheritableBoolean { Default, True, False }
    public enum TriState { Empty, True, False }
    public enum TextAlignment { Empty, Near, Center, Far }
    public enum RowType { Record, GroupHeader, NewRecord, GroupFooter, TotalRow }
    public enum EditType { Default, NoEdit, TextBox, Combo, DropDown, DropDownList, CheckBox, MultiColumnCombo, CalendarCombo, Spin }
    public enum ColumnType { Text, CheckBox, Link, Image, ImageAndText }
    public enum EditMode { EditOn, EditOff }
    public enum ConditionOperator { Equal, NotEqual, GreaterThan, GreaterThanOrEqualTo, LessThan, LessThanOrEqualTo, BeginsWith, EndsWith, Contains, NotContains, Between, IsEmpty, NotIsEmpty, IsNull, NotIsNull }
    public enum LogicalOperator { And, Or }
    public enum SortOrder { None, Ascending, Descending }
    public enum GridArea { Boundary, Cell, ColumnHeader, Record, RecordPlusField, Row, RowHeader, GroupByBox }
    public enum SelectionMode { SingleSelection, MultipleSelection }
    public enum BorderStyle { Default, None, Flat, FixedSingle, Sunken, Etched, Raised, RaisedLight, SunkenLight }
    public enum ButtonAppearance { Default, Regular, Flat }
    public enum ButtonStyle { NoButton, Ellipsis, DropDown, ButtonCell }
    public enum FilterMode { None, Automatic, Manual }
    public enum FitColumnsMode { NoFit, SizingColumns, FitPageWidth, ZoomToPageWidth }
    public enum FocusStyle { None, Solid, Dotted }
    public enum GridLines { Default, None, Horizontal, Vertical, Both }
    public enum GroupRowVisualStyle { Default, Outlook2003, UseRowStyle }
    public enum HideSelection { Habitual, Highlight, HighlightInactive }
    public enum IncrementalSearchMode { None, FirstCharacter, BeginWith, AllCharacters }
    public enum NewRowPosition { TopRow, BottomRow }
    public enum ScrollBars { None, Horizontal, Vertical, Both, Automatic }
    public enum VisualStyle { Standard, Office2003, Office2007, VS2005 }
    public enum NumericEditFormatMask { General, Numeric, Number, Amount, Currency, CurrencyFormat, CurrencyGeneral, Percent }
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
}
namespace Janus.Windows.GridEX
{
    /// <summary>Look of buttons in the grid and its editors; these settings only style them.</summary>
    public class ControlStyle
    {
        public ButtonAppearance ButtonAppearance { get; set; }
        public System.Drawing.Color ButtonBackColor { get; set; }
        public System.Drawing.Color ButtonForeColor { get; set; }
        public System.Drawing.Color WindowColor { get; set; }
    }
}
