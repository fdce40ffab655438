// Stand-in for Janus.Windows.GridEX.GridEX, the Janus data grid control. It is built on a DataGridView in virtual
// mode: the grid reads the rows of its DataSource/DataMember, filters, sorts and groups them as its RootTable says,
// keeps the current row and the selected rows, and raises the grid's events around display and editing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Janus.Windows.GridEX
{
    public partial class GridEX : UserControl, ISupportInitialize
    {
        internal readonly DataGridView view;
        private GridEXTable rootTable;
        private object dataSource;
        private string dataMember = "";
        private IList list;
        private PropertyDescriptorCollection props;
        private List<GridEXRow> rows = new List<GridEXRow>();
        private int current = -1;
        private readonly SortedSet<int> selected = new SortedSet<int>();
        private bool syncing;
        private int suspend;

        public GridEX()
        {
            view = new GridView
            {
                Dock = DockStyle.Fill, VirtualMode = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
                AllowUserToResizeRows = false, SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false,
                AutoGenerateColumns = false, BorderStyle = System.Windows.Forms.BorderStyle.None,
                BackgroundColor = SystemColors.Window, RowHeadersWidth = 24
            };
            ((GridView)view).EnterAdds = () =>
            {
                if (!view.IsCurrentCellInEditMode || GetRow()?.RowType != RowType.NewRecord) return false;
                UpdateData();
                return true;
            };
            // Escape on the new-record row, once its cell's edit is dropped, drops what was typed into the row, as CancelCurrentEdit does.
            ((GridView)view).EscapeDrops = () =>
            {
                if (view.IsCurrentCellInEditMode || GetRow()?.pending == null) return false;
                CancelCurrentEdit();
                return true;
            };
            Controls.Add(view);
            view.CellValueNeeded += View_CellValueNeeded;
            view.CellValuePushed += View_CellValuePushed;
            view.CellBeginEdit += View_CellBeginEdit;
            view.EditingControlShowing += (s, e) =>
            {
                if (!(e.Control is TextBox box)) return;
                var col = ColumnAt(view.CurrentCell?.ColumnIndex ?? -1);
                box.AutoCompleteMode = col != null && col.HasValueList ? AutoCompleteMode.SuggestAppend : AutoCompleteMode.None;
                if (box.AutoCompleteMode == AutoCompleteMode.None) return;
                var texts = new AutoCompleteStringCollection();
                texts.AddRange(col.ValueList.Select(i => i.Text).ToArray());
                box.AutoCompleteCustomSource = texts;
                box.AutoCompleteSource = AutoCompleteSource.CustomSource;
            };
            view.CellContentClick += View_CellContentClick;
            view.CurrentCellDirtyStateChanged += (s, e) => { if (view.CurrentCell is DataGridViewCheckBoxCell) CommitCheckBox(); };
            view.CellFormatting += View_CellFormatting;
            view.RowPrePaint += (s, e) =>
            {
                if (e.RowIndex < 0 || e.RowIndex >= rows.Count || rows[e.RowIndex].formatted) return;
                rows[e.RowIndex].formatted = true;
                OnFormattingRow(new RowLoadEventArgs(rows[e.RowIndex]));
            };
            view.CellPainting += (s, e) =>
            {
                // A group header row shows only its caption, drawn across the row in RowPostPaint.
                if (e.RowIndex < 0 || e.ColumnIndex < 0 || e.RowIndex >= rows.Count || rows[e.RowIndex].RowType != RowType.GroupHeader) return;
                e.PaintBackground(e.CellBounds, false);
                e.Handled = true;
            };
            view.RowPostPaint += (s, e) =>
            {
                if (e.RowIndex >= rows.Count || rows[e.RowIndex].RowType != RowType.GroupHeader) return;
                var b = e.RowBounds; int left = view.RowHeadersVisible ? view.RowHeadersWidth : 0;
                using (var bold = new Font(Font, FontStyle.Bold))
                    TextRenderer.DrawText(e.Graphics, rows[e.RowIndex].GroupCaption, bold, new Rectangle(b.Left + left + 2, b.Top, b.Width - left - 2, b.Height),
                        SystemColors.ControlText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            };
            view.SelectionChanged += View_SelectionChanged;
            view.ColumnHeaderMouseClick += View_ColumnHeaderMouseClick;
            view.RowValidated += (s, e) => { if (e.RowIndex < rows.Count && rows[e.RowIndex].pending != null) CommitNewRecord(); };
            view.DataError += (s, e) => e.ThrowException = false;
            view.Click += (s, e) => OnClick(e);
            view.DoubleClick += (s, e) => OnDoubleClick(e);
            view.MouseDown += (s, e) => OnMouseDown(e);
            view.MouseUp += (s, e) => OnMouseUp(e);
            view.MouseMove += (s, e) => OnMouseMove(e);
            view.KeyDown += (s, e) =>
            {
                OnKeyDown(e);
                if (!e.Handled && e.KeyCode == Keys.Delete && AllowDelete == InheritableBoolean.True && !view.IsCurrentCellInEditMode) { DeleteSelected(); e.Handled = true; }
                // Enter on the new-record row adds the record, as leaving the row or the grid does.
                if (!e.Handled && e.KeyCode == Keys.Enter && rows.Any(r => r.pending != null)) { UpdateData(); e.Handled = true; }
            };
            view.KeyUp += (s, e) => OnKeyUp(e);
            view.KeyPress += (s, e) => { OnKeyPress(e); if (!e.Handled) IncrementalSearch(e.KeyChar); };
            view.Enter += (s, e) => OnEnter(e);
            view.Leave += (s, e) =>
            {
                // Leaving the grid ends its edit and adds what was typed into the new-record row, as leaving that row does.
                if (view.IsCurrentCellInEditMode && !pushing) view.EndEdit();
                if (rows.Any(r => r.pending != null)) CommitNewRecord();
                OnLeave(e);
            };
            RootTable = new GridEXTable();
            Layouts = new GridEXLayoutCollection(this);
            DropDowns = new GridEXDropDownCollection();
            SelectedItems = new GridEXSelectedItemCollection(this);
        }

        /// <summary>The view: Enter that ends an edit in the new-record row adds the record as well (the view takes that Enter
        /// itself, and no KeyDown follows); Escape there drops the record.</summary>
        private sealed class GridView : DataGridView
        {
            internal Func<bool> EnterAdds, EscapeDrops;
            protected override bool ProcessDialogKey(Keys keyData)
            {
                if ((keyData == Keys.Enter && EnterAdds()) || (keyData == Keys.Escape && EscapeDrops())) return true;
                bool editing = IsCurrentCellInEditMode, done = base.ProcessDialogKey(keyData);
                // Mono leaves the keyboard with the hidden editor once Escape has dropped a cell's edit: the view takes it back.
                if (editing && !IsCurrentCellInEditMode && keyData == Keys.Escape) Focus();
                return done;
            }
            // Bound to nothing (the grid gives it its rows), it does not bind again when its form first makes a binding context (the
            // grid's first look at its list's position, maybe as the user clicks): that would drop its current cell.
            protected override void OnBindingContextChanged(EventArgs e) { }
        }

        #region Events
        public event EventHandler SelectionChanged;
        public event EventHandler RowCountChanged;
        public event EventHandler RecordAdded;
        public event EventHandler RecordsDeleted;
        public event EventHandler RecordUpdated;
        public event CancelEventHandler AddingRecord;
        public event EditingCellEventHandler EditingCell;
        public event UpdatingCellEventHandler UpdatingCell;
        public event ParseEditValueEventHandler ParseEditValue;
        public event ColumnActionEventHandler CellUpdated;
        public event ColumnActionEventHandler CellValueChanged;
        public event ColumnActionEventHandler LinkClicked;
        public event RowLoadEventHandler FormattingRow;
        public event RowActionEventHandler RowEditCanceled;
        public event RowActionCancelEventHandler DeletingRecord;

        private void OnSelectionChanged(EventArgs e) { PushPosition(); SelectionChanged?.Invoke(this, e); }
        private void OnFormattingRow(RowLoadEventArgs e) => FormattingRow?.Invoke(this, e);
        #endregion

        /// <summary>Settings made between BeginInit and EndInit (the designer's) take effect together at EndInit.</summary>
        public void BeginInit() => suspend++;
        public void EndInit()
        {
            if (suspend > 0) suspend--;
            if (suspend == 0) { RebuildColumns(); Refetch(); }
        }

        #region Binding and structure
        public GridEXTable RootTable
        {
            get => rootTable;
            set { rootTable = value ?? new GridEXTable(); rootTable.grid = this; RebuildColumns(); Refetch(); }
        }

        [AttributeProvider(typeof(IListSource))]
        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; Bind(); }
        }

        public string DataMember
        {
            get => dataMember;
            set { dataMember = value ?? ""; Bind(); }
        }

        public void SetDataBinding(object dataSource, string dataMember)
        {
            this.dataSource = dataSource; this.dataMember = dataMember ?? ""; Bind();
        }

        private void Bind()
        {
            if (list is IBindingList old) old.ListChanged -= List_ListChanged;
            list = BindingRows.GetList(dataSource, dataMember);
            props = list == null ? null : ListBindingHelper.GetListItemProperties(list);
            if (list is IBindingList bl) bl.ListChanged += List_ListChanged;
            if (list != null && rootTable.Columns.Count == 0) RetrieveStructure();
            else Refetch();
            // The new list's position follows the current record, also when the rebind leaves the current row as it was.
            PushPosition();
        }

        private void List_ListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemChanged) { foreach (var r in rows) r.formatted = false; view.Invalidate(); return; }
            if (e.ListChangedType == ListChangedType.PropertyDescriptorAdded || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted
                || e.ListChangedType == ListChangedType.PropertyDescriptorChanged)
                props = ListBindingHelper.GetListItemProperties(list);
            listChanges++;
            try { Refetch(); } finally { listChanges--; }
        }

        // Set while the bound list tells its listeners of a change: the CurrencyManager, told after the grid, still has the
        // position of the list as it was, and is left to bring it into the changed list itself.
        private int listChanges;

        internal PropertyDescriptor FindProperty(string name) => props?.Find(name, true);

        /// <summary>Makes one column for each field of the bound list, named and captioned as the field.</summary>
        public void RetrieveStructure()
        {
            suspend++;
            try
            {
                rootTable.Columns.Clear();
                rootTable.SortKeys.Clear();
                rootTable.Groups.Clear();
                var table = (list as DataView)?.Table;
                if (table != null && rootTable.Key.Length == 0) { rootTable.Key = table.TableName; rootTable.Caption = table.TableName; }
                if (props != null)
                    foreach (PropertyDescriptor p in props)
                    {
                        if (typeof(IList).IsAssignableFrom(p.PropertyType) && !(p.PropertyType == typeof(byte[]))) continue;
                        var col = new GridEXColumn(p.Name) { Caption = p.DisplayName };
                        if (p.PropertyType == typeof(bool)) { col.ColumnType = ColumnType.CheckBox; col.EditType = EditType.CheckBox; }
                        rootTable.Columns.Add(col);
                    }
            }
            finally { suspend--; }
            RebuildColumns();
            Refetch();
        }

        /// <summary>Removes the columns, sort keys and groups of the root table.</summary>
        public void ClearStructure()
        {
            suspend++;
            try { rootTable.Columns.Clear(); rootTable.SortKeys.Clear(); rootTable.Groups.Clear(); rootTable.FormatConditions.Clear(); }
            finally { suspend--; }
            RebuildColumns();
            Refetch();
        }

        /// <summary>Unbinds the grid and clears its structure.</summary>
        public void Reset()
        {
            if (list is IBindingList old) old.ListChanged -= List_ListChanged;
            dataSource = null; dataMember = ""; list = null; props = null;
            ClearStructure();
        }

        /// <summary>Reads the bound rows again and filters, sorts and groups them.</summary>
        public void Refetch()
        {
            if (suspend > 0 || rootTable == null) return;
            int oldCount = rows.Count, oldCurrent = current;
            rows = BuildRows();
            syncing = true;
            try
            {
                // The view keeps its rows, and its current cell in them, and takes the new count: it may be on its way to
                // another cell with an edit committed on the way (whose handlers refetch), and a row taken from under it
                // leaves it on a cell it no longer holds. Rows it has too many then go once that move is over.
                if (pushing && rows.Count < view.RowCount && IsHandleCreated) BeginInvoke(new Action(() => { if (view.RowCount > rows.Count) Refetch(); }));
                else view.RowCount = rows.Count;
                view.Invalidate();
            }
            finally { syncing = false; }
            current = rows.Count == 0 ? -1 : Math.Max(0, Math.Min(current, rows.Count - 1));
            selected.Clear();
            if (current >= 0) selected.Add(current);
            PushSelection();
            if (rows.Count != oldCount) RowCountChanged?.Invoke(this, EventArgs.Empty);
            if (current != oldCurrent || rows.Count != oldCount) OnSelectionChanged(EventArgs.Empty);
        }

        private List<GridEXRow> BuildRows()
        {
            var result = new List<GridEXRow>();
            if (list == null) return result;
            var records = new List<GridEXRow>();
            foreach (var item in list) records.Add(new GridEXRow(this, RowType.Record, item));
            var filter = rootTable.FilterCondition;
            if (filter != null) records = records.Where(filter.Evaluate).ToList();
            var keys = rootTable.Groups.Where(g => g.Column != null).Select(g => (g.Column, g.SortOrder))
                .Concat(rootTable.SortKeys.Where(k => k.Column != null).Select(k => (k.Column, k.SortOrder))).ToList();
            if (keys.Count > 0)
            {
                var order = records.Select((r, i) => (r, i)).ToList();
                order.Sort((a, b) =>
                {
                    foreach (var (col, so) in keys)
                    {
                        int c = GridEXFilterCondition.Compare(a.r.GetValue(col), b.r.GetValue(col));
                        if (c != 0) return so == SortOrder.Descending ? -c : c;
                    }
                    return a.i.CompareTo(b.i);
                });
                records = order.Select(x => x.r).ToList();
            }
            var groups = rootTable.Groups.Where(g => g.Column != null).ToList();
            object[] last = null;
            foreach (var r in records)
            {
                if (groups.Count > 0)
                {
                    var vals = groups.Select(g => r.GetValue(g.Column)).ToArray();
                    int from = last == null ? 0 : -1;
                    if (last != null) for (int i = 0; i < groups.Count; i++) if (GridEXFilterCondition.Compare(vals[i], last[i]) != 0) { from = i; break; }
                    if (from >= 0)
                        for (int level = from; level < groups.Count; level++)
                        {
                            var g = groups[level];
                            result.Add(new GridEXRow(this, RowType.GroupHeader, null) { GroupCaption = g.Column.Caption + ": " + g.Column.FormatValue(vals[level]) });
                        }
                    last = vals;
                }
                result.Add(r);
            }
            if (AllowAddNew == InheritableBoolean.True) result.Add(new GridEXRow(this, RowType.NewRecord, null));
            for (int i = 0; i < result.Count; i++) result[i].Position = i;
            return result;
        }

        /// <summary>Shows the visible columns of the root table, in Position order.</summary>
        internal void RebuildColumns() => RebuildColumns(false);
        private bool beginning;

        private void RebuildColumns(bool deferred)
        {
            if (suspend > 0 || rootTable == null) return;
            // Not under an edit being committed (a value list filled again by the edit's own events): the columns are made after it.
            if (pushing && IsHandleCreated && !deferred) { BeginInvoke(new Action(() => RebuildColumns(true))); return; }
            var wanted = rootTable.Columns.Where(c => c.Visible).OrderBy(c => c.Position).ThenBy(c => c.Index).ToList();
            // Under the EditingCell of an edit beginning (its handler sets the column's edit type and fills its value list),
            // columns that keep their kind are refreshed in place, so that the edit goes on.
            var made = beginning && wanted.Count == view.Columns.Count ? wanted.Select(NewColumn).ToList() : null;
            if (made != null && made.Select((dc, i) => view.Columns[i].Tag == wanted[i] && view.Columns[i].GetType() == dc.GetType()).All(x => x))
            {
                for (int i = 0; i < wanted.Count; i++)
                {
                    view.Columns[i].ReadOnly = wanted[i].EditType == EditType.NoEdit;
                    if (view.Columns[i] is DataGridViewComboBoxColumn cb) { cb.Items.Clear(); cb.Items.AddRange(((DataGridViewComboBoxColumn)made[i]).Items.Cast<object>().ToArray()); }
                }
                return;
            }
            if (view.IsCurrentCellInEditMode) view.EndEdit();
            syncing = true;
            try
            {
                view.Columns.Clear();
                foreach (var c in wanted)
                {
                    var dc = NewColumn(c);
                    dc.Name = c.Key; dc.HeaderText = c.Caption; dc.Width = Math.Max(c.Width, 5); dc.Tag = c;
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic;
                    dc.ReadOnly = c.EditType == EditType.NoEdit;
                    var so = c.SortOrder;
                    dc.HeaderCell.SortGlyphDirection = so == SortOrder.Ascending ? System.Windows.Forms.SortOrder.Ascending
                        : so == SortOrder.Descending ? System.Windows.Forms.SortOrder.Descending : System.Windows.Forms.SortOrder.None;
                    view.Columns.Add(dc);
                }
                view.ColumnHeadersVisible = ColumnHeaders != InheritableBoolean.False;
                view.ReadOnly = !Editable;
                // Clearing the view's columns cleared its rows as well: they are shown again.
                if (view.Columns.Count > 0 && view.RowCount != rows.Count) view.RowCount = rows.Count;
            }
            finally { syncing = false; }
            PushSelection();
            view.Invalidate();
        }

        // The view's column for a column of the root table, by its kind.
        private static DataGridViewColumn NewColumn(GridEXColumn c)
        {
            DataGridViewColumn dc;
            if (c.ColumnType == ColumnType.CheckBox || c.EditType == EditType.CheckBox) dc = new DataGridViewCheckBoxColumn();
            else if (c.ColumnType == ColumnType.Image) { dc = new DataGridViewImageColumn { ValuesAreIcons = false }; dc.DefaultCellStyle.NullValue = null; }
            else if (c.ColumnType == ColumnType.Link) dc = new DataGridViewLinkColumn();
            // A combo not limited to its list takes typed text (a text column that suggests the list's texts); the others pick from it.
            else if (c.PicksFromList)
            {
                var cb = new DataGridViewComboBoxColumn { DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing };
                foreach (var i in c.ValueList) if (!cb.Items.Contains(i.Text)) cb.Items.Add(i.Text);
                dc = cb;
            }
            else dc = new DataGridViewTextBoxColumn();
            return dc;
        }
        #endregion

        #region Rows, current row and selection
        /// <summary>The rows shown, without the new-record row.</summary>
        public int RowCount => rows.Count(r => r.RowType != RowType.NewRecord);
        public int RecordCount => rows.Count(r => r.RowType == RowType.Record);
        public GridEXRow GetRow() => current >= 0 && current < rows.Count ? rows[current] : null;
        public GridEXRow GetRow(int position) => rows[position];
        public GridEXRow[] GetRows() => rows.ToArray();
        public GridEXSelectedItemCollection SelectedItems { get; }

        /// <summary>Position of the current row; setting it makes that row current and selected.</summary>
        public int Row
        {
            get => current;
            set
            {
                if (value < 0 || value >= rows.Count || (value == current && selected.Count == 1 && selected.Contains(value))) return;
                current = value;
                selected.Clear(); selected.Add(value);
                PushSelection();
                OnSelectionChanged(EventArgs.Empty);
            }
        }

        public GridEXColumn CurrentColumn
        {
            get => view.CurrentCell?.OwningColumn?.Tag as GridEXColumn;
            set { if (value != null && view.Columns.Contains(value.Key) && current >= 0) MoveView(current, view.Columns[value.Key].Index); }
        }

        /// <summary>Position of the current column.</summary>
        public int Col
        {
            get => CurrentColumn?.Position ?? -1;
            set { var c = rootTable.Columns.GetColumnInPosition(value); if (c != null) CurrentColumn = c; }
        }

        public GridEXTable[] Tables => new[] { rootTable };

        /// <summary>The column under a point of the grid, or null.</summary>
        public GridEXColumn ColumnFromPoint(int x, int y) => ColumnAt(view.HitTest(x, y).ColumnIndex);

        internal IEnumerable<int> SelectedPositions() => selected.Where(p => p < rows.Count).ToList();
        internal bool IsSelected(int position) => selected.Contains(position);

        internal void SelectRow(int position)
        {
            if (position < 0 || position >= rows.Count) return;
            if (SelectionMode != SelectionMode.MultipleSelection) selected.Clear();
            selected.Add(position);
            if (current < 0 || !selected.Contains(current)) current = position;
            PushSelection();
            OnSelectionChanged(EventArgs.Empty);
        }

        internal void ClearSelection()
        {
            selected.Clear();
            PushSelection();
            OnSelectionChanged(EventArgs.Empty);
        }

        private void MoveView(int rowIndex, int columnIndex)
        {
            syncing = true;
            try { view.CurrentCell = view[columnIndex, rowIndex]; }
            catch (InvalidOperationException) { }
            finally { syncing = false; }
        }

        /// <summary>Shows the model's current and selected rows in the view.</summary>
        private void PushSelection()
        {
            if (view.RowCount != rows.Count) return;
            syncing = true;
            try
            {
                view.MultiSelect = SelectionMode == SelectionMode.MultipleSelection;
                if (current >= 0 && view.Columns.Count > 0 && view.CurrentCell?.RowIndex != current)
                {
                    int ci = view.CurrentCell?.ColumnIndex ?? view.Columns.Cast<DataGridViewColumn>().First(c => c.Visible).Index;
                    try { view.CurrentCell = view[ci, current]; } catch (InvalidOperationException) { }
                }
                view.ClearSelection();
                foreach (int p in selected) if (p < view.RowCount) view.Rows[p].Selected = true;
            }
            finally { syncing = false; }
        }

        /// <summary>Moves the position of the bound list (its CurrencyManager, which the controls bound to the same data follow) to the current record.
        /// Only on a form: asked earlier, a container would make a binding context of its own and keep it.</summary>
        private void PushPosition()
        {
            var item = GetRow()?.DataRow;
            if (item == null || list == null || listChanges > 0 || FindForm() == null || !(BindingContext[dataSource, dataMember] is CurrencyManager cm)) return;
            var row = (item as DataRowView)?.Row;
            for (int i = 0; i < cm.Count; i++)
                if (Equals(cm.List[i], item) || (row != null && (cm.List[i] as DataRowView)?.Row == row)) { cm.Position = i; return; }
        }

        private void View_SelectionChanged(object sender, EventArgs e)
        {
            if (syncing || view.RowCount != rows.Count) return;
            var now = new SortedSet<int>(view.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index));
            int cur = view.CurrentCell?.RowIndex ?? -1;
            // The view passes through states with no current cell or no selected row while it is shown or moves; those are skipped.
            if ((cur < 0 && rows.Count > 0) || (now.Count == 0 && cur >= 0)) return;
            if (cur == current && now.SetEquals(selected)) return;
            selected.Clear(); selected.UnionWith(now);
            current = cur;
            OnSelectionChanged(EventArgs.Empty);
        }

        private string typed = "";
        private DateTime typedAt;
        private void IncrementalSearch(char c)
        {
            if (IncrementalSearchMode == IncrementalSearchMode.None || SearchColumn == null || char.IsControl(c) || view.IsCurrentCellInEditMode) return;
            typed = IncrementalSearchMode == IncrementalSearchMode.FirstCharacter || (DateTime.Now - typedAt).TotalSeconds > 1 ? c.ToString() : typed + c;
            typedAt = DateTime.Now;
            var row = rows.FirstOrDefault(r => r.RowType == RowType.Record && r.Cells[SearchColumn].Text.StartsWith(typed, StringComparison.CurrentCultureIgnoreCase));
            if (row != null) Row = row.Position;
        }

        public void EnsureVisible(int position)
        {
            if (position < 0 || position >= view.RowCount) return;
            try { if (!view.Rows[position].Displayed) view.FirstDisplayedScrollingRowIndex = position; } catch (InvalidOperationException) { }
        }
        #endregion

        #region Editing
        /// <summary>Set when a cell value is written through the grid; the caller clears it.</summary>
        public bool DataChanged { get; set; }

        private GridEXColumn ColumnAt(int index) => index >= 0 && index < view.Columns.Count ? view.Columns[index].Tag as GridEXColumn : null;

        private void View_CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            if (e.RowIndex >= rows.Count) return;
            var row = rows[e.RowIndex]; var col = ColumnAt(e.ColumnIndex);
            if (col == null) return;
            if (row.RowType == RowType.GroupHeader) { e.Value = e.ColumnIndex == 0 ? row.GroupCaption : null; return; }
            var cell = row.Cells[col];
            if (col.ColumnType == ColumnType.Image)
            {
                e.Value = cell.Image ?? cell.Value as Image
                    ?? (col.ImageIndex >= 0 && ExternalImageList != null && col.ImageIndex < ExternalImageList.Images.Count ? ExternalImageList.Images[col.ImageIndex] : null);
                return;
            }
            var value = cell.Value;
            if (view.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn)
                e.Value = value is bool b ? b : !(value == null || value is DBNull) && Convert.ToBoolean(value);
            else e.Value = cell.Text;
        }

        // Set while an edit's value is written: the caller's handlers of the cell events may call UpdateData, whose end of the
        // edit would write the value again.
        private bool pushing;

        private void View_CellValuePushed(object sender, DataGridViewCellValueEventArgs e)
        {
            pushing = true;
            try { PushValue(e); } finally { pushing = false; }
        }

        private void PushValue(DataGridViewCellValueEventArgs e)
        {
            var row = rows[e.RowIndex]; var col = ColumnAt(e.ColumnIndex);
            if (col == null || row.RowType == RowType.GroupHeader) return;
            object value = e.Value;
            if (col.HasValueList && value is string text)
            {
                var item = col.ValueList.FirstOrDefault(i => i.Text == text);
                if (item != null) value = item.Value;
            }
            if (value is string s && !(view.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn))
            {
                var pe = new ParseEditValueEventArgs(col, s);
                ParseEditValue?.Invoke(this, pe);
                if (pe.ParseException != null) { view.InvalidateCell(e.ColumnIndex, e.RowIndex); return; }
                value = pe.ConvertedValue;
            }
            if (!UpdateCell(row, col, value)) view.InvalidateCell(e.ColumnIndex, e.RowIndex);
            else if (row.RowType == RowType.Record) RecordUpdated?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Writes a value into a cell as an edit does: UpdatingCell may change or cancel it, then CellUpdated and CellValueChanged.</summary>
        internal bool UpdateCell(GridEXRow row, GridEXColumn col, object value)
        {
            var initial = row.GetValue(col);
            var args = new UpdatingCellEventArgs(col, initial, value);
            UpdatingCell?.Invoke(this, args);
            if (args.Cancel) return false;
            // The handler may have added the new-record row (UpdateData): the value goes into the record it became.
            if (row.addedAs != null) row = rows.FirstOrDefault(r => Equals(r.DataRow, row.addedAs)) ?? row;
            try { row.SetValue(col, args.Value); }
            catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is ArgumentException || ex is OverflowException) { return false; }
            DataChanged = true;
            CellUpdated?.Invoke(this, new ColumnActionEventArgs(col));
            CellValueChanged?.Invoke(this, new ColumnActionEventArgs(col));
            return true;
        }

        private void View_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            var row = rows[e.RowIndex]; var col = ColumnAt(e.ColumnIndex);
            if (col == null || row.RowType == RowType.GroupHeader || !Editable) { e.Cancel = true; return; }
            var args = new EditingCellEventArgs(col);
            beginning = true;
            try { EditingCell?.Invoke(this, args); } finally { beginning = false; }
            e.Cancel = args.Cancel;
        }

        private void View_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            var col = ColumnAt(e.ColumnIndex);
            if (col == null || e.RowIndex < 0 || rows[e.RowIndex].RowType == RowType.GroupHeader) return;
            if (current != e.RowIndex) Row = e.RowIndex;
            // a check box is written as it is clicked, as the Janus grid does (its toggle follows the dirty-state event)
            if (view.IsCurrentCellInEditMode && view.CurrentCell is DataGridViewCheckBoxCell) CommitCheckBox();
            if (view.Columns[e.ColumnIndex] is DataGridViewLinkColumn) LinkClicked?.Invoke(this, new ColumnActionEventArgs(col));
        }

        /// <summary>Writes a clicked check box, and its edit is over: left in edit, the view would write the box again when the cell is
        /// left (CellValueChanged once more, the value unchanged), or write back a tick the program has taken away.</summary>
        private void CommitCheckBox()
        {
            view.CommitEdit(DataGridViewDataErrorContexts.Commit);
            if (view.CurrentCell is DataGridViewCheckBoxCell box) { box.EditingCellValueChanged = false; view.CancelEdit(); }
        }

        /// <summary>Drops the edit under way and the values typed into the new-record row.</summary>
        public void CancelCurrentEdit()
        {
            if (view.IsCurrentCellInEditMode) view.CancelEdit();
            var row = rows.FirstOrDefault(r => r.pending != null);
            (GetRow()?.DataRow as IEditableObject)?.CancelEdit();
            if (row != null) { row.pending = null; RowEditCanceled?.Invoke(this, new RowActionEventArgs(row)); }
            view.Invalidate();
        }

        /// <summary>Puts the current cell in edit mode with all its text selected.</summary>
        public void SelectCurrentCellText()
        {
            if (view.CurrentCell == null) return;
            if (!view.IsCurrentCellInEditMode) view.BeginEdit(true);
            (view.EditingControl as TextBox)?.SelectAll();
        }

        /// <summary>Ends the edit under way and writes the new-record row to the bound list.</summary>
        public void UpdateData()
        {
            if (view.IsCurrentCellInEditMode && !pushing) view.EndEdit();
            if (rows.Any(r => r.pending != null)) CommitNewRecord();
            (GetRow()?.DataRow as IEditableObject)?.EndEdit();
        }

        private void CommitNewRecord()
        {
            var row = rows.FirstOrDefault(r => r.pending != null);
            if (row == null || !(list is IBindingList bl)) return;
            var cancel = new CancelEventArgs();
            AddingRecord?.Invoke(this, cancel);
            // Refused, the row keeps what was typed, for the user to correct (Escape or CancelCurrentEdit drops it).
            if (cancel.Cancel) return;
            // The handler may have canceled the row's edit itself (CancelCurrentEdit).
            if (row.pending == null) return;
            var values = row.pending; row.pending = null;
            var item = row.addedAs = bl.AddNew();
            var added = new GridEXRow(this, RowType.Record, item);
            foreach (var kv in values) { var c = rootTable.Columns[kv.Key]; if (c != null) added.SetValue(c, kv.Value); }
            (item as IEditableObject)?.EndEdit();
            DataChanged = true;
            Refetch();
            RecordAdded?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>The Delete key: deletes the selected records from the bound list; DeletingRecord may keep a row.</summary>
        private void DeleteSelected()
        {
            var doomed = SelectedPositions().Select(p => rows[p]).Where(r => r.RowType == RowType.Record).ToList();
            if (doomed.Count == 0) return;
            suspend++;
            try
            {
                foreach (var row in doomed)
                {
                    var args = new RowActionCancelEventArgs(row);
                    DeletingRecord?.Invoke(this, args);
                    if (args.Cancel) continue;
                    if (row.DataRow is DataRowView drv) drv.Delete(); else list.Remove(row.DataRow);
                    DataChanged = true;
                }
            }
            finally { suspend--; }
            Refetch();
            RecordsDeleted?.Invoke(this, EventArgs.Empty);
        }
        #endregion

        #region Display
        private void View_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= rows.Count) return;
            var row = rows[e.RowIndex]; var col = ColumnAt(e.ColumnIndex);
            if (row.RowType == RowType.GroupHeader)
            {
                e.CellStyle.Font = new Font(Font, FontStyle.Bold);
                e.CellStyle.BackColor = SystemColors.Control;
                return;
            }
            if (col == null) return;
            if (row.RowType == RowType.Record)
                foreach (var fc in rootTable.FormatConditions)
                    if (fc.Evaluate(row)) fc.FormatStyle.ApplyTo(e.CellStyle, Font);
            row.Cells[col].FormatStyle?.ApplyTo(e.CellStyle, Font);
        }

        private void View_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            var col = ColumnAt(e.ColumnIndex);
            if (col == null) return;
            if (!AutomaticSort) return;
            var order = col.SortOrder == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending;
            suspend++;
            rootTable.SortKeys.Clear();
            suspend--;
            rootTable.SortKeys.Add(new GridEXSortKey(col, order));
            RebuildColumns();
        }

        /// <summary>Widens each visible column to fit its header and cells.</summary>
        public void AutoSizeColumns()
        {
            // Widths are measured first: setting a column's Width lays the view's columns out again. The texts are measured
            // here, as Mono's DataGridViewColumn.GetPreferredWidth gives a fixed 5 pixels.
            var widths = view.Columns.Cast<DataGridViewColumn>().Where(dc => dc.Tag is GridEXColumn)
                .Select(dc => new { c = (GridEXColumn)dc.Tag, w = rows.Where(r => r.RowType == RowType.Record).Select(r => r.Cells[(GridEXColumn)dc.Tag].Text)
                    .Prepend(dc.HeaderText).Max(t => TextRenderer.MeasureText(t ?? "", Font).Width) + 12 }).ToList();
            foreach (var x in widths) x.c.Width = x.w;
        }

        public void AutoSizeColumns(GridEXTable table) => AutoSizeColumns();

        public GridArea HitTest() => HitTest(PointToClient(Cursor.Position));
        public GridArea HitTest(int x, int y) => HitTest(new Point(x, y));
        private GridArea HitTest(Point p)
        {
            var h = view.HitTest(p.X, p.Y);
            switch (h.Type)
            {
                case DataGridViewHitTestType.Cell: return GridArea.Cell;
                case DataGridViewHitTestType.ColumnHeader: return GridArea.ColumnHeader;
                case DataGridViewHitTestType.RowHeader: return GridArea.RowHeader;
                default: return GridArea.Boundary;
            }
        }
        #endregion

        #region Grid-wide settings that act
        private InheritableBoolean allowEdit = InheritableBoolean.Default;
        public InheritableBoolean AllowEdit { get => allowEdit; set { allowEdit = value; view.ReadOnly = !Editable; } }
        // The root table's own AllowEdit, where set, overrides the grid's.
        private bool Editable => (RootTable != null && RootTable.AllowEdit != InheritableBoolean.Default ? RootTable.AllowEdit : allowEdit) != InheritableBoolean.False;
        private InheritableBoolean allowAddNew = InheritableBoolean.Default;
        public InheritableBoolean AllowAddNew { get => allowAddNew; set { allowAddNew = value; Refetch(); } }
        public InheritableBoolean AllowDelete { get; set; }
        private InheritableBoolean columnHeaders = InheritableBoolean.Default;
        public InheritableBoolean ColumnHeaders { get => columnHeaders; set { columnHeaders = value; view.ColumnHeadersVisible = value != InheritableBoolean.False; } }
        private SelectionMode selectionMode;
        public SelectionMode SelectionMode { get => selectionMode; set { selectionMode = value; view.MultiSelect = value == SelectionMode.MultipleSelection; } }
        private GridLines gridLines;
        public GridLines GridLines
        {
            get => gridLines;
            set
            {
                gridLines = value;
                view.CellBorderStyle = value == GridLines.None ? DataGridViewCellBorderStyle.None
                    : value == GridLines.Horizontal ? DataGridViewCellBorderStyle.SingleHorizontal : DataGridViewCellBorderStyle.Single;
            }
        }
        private bool columnAutoResize;
        public bool ColumnAutoResize
        {
            get => columnAutoResize;
            set { columnAutoResize = value; view.AutoSizeColumnsMode = value ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None; }
        }
        private ScrollBars scrollBars;
        public ScrollBars ScrollBars
        {
            get => scrollBars;
            set
            {
                scrollBars = value;
                view.ScrollBars = value == ScrollBars.None ? System.Windows.Forms.ScrollBars.None : value == ScrollBars.Vertical ? System.Windows.Forms.ScrollBars.Vertical
                    : System.Windows.Forms.ScrollBars.Both;
            }
        }
        /// <summary>Typing in the grid moves to the first row whose SearchColumn text begins with what was typed.</summary>
        public IncrementalSearchMode IncrementalSearchMode { get; set; }
        public GridEXColumn SearchColumn { get; set; }
        /// <summary>A click on a column header sorts by that column.</summary>
        public bool AutomaticSort { get; set; } = true;
        public EditMode EditMode { get; set; }
        public HideSelection HideSelection { get; set; }
        public bool GroupByBoxVisible { get; set; }
        public new BorderStyle BorderStyle { get; set; }
        public VisualStyle VisualStyle { get; set; }
        public ControlStyle ControlStyle { get; } = new ControlStyle();
        public ControlStyle EditorsControlStyle { get; } = new ControlStyle();
        public InheritableBoolean ColumnSetHeaders { get; set; }
        public bool AllowRemoveColumns { get; set; }
        public bool AllowColumnDrag { get; set; }
        public bool AutoEdit { get; set; }
        public bool DelayEditionOnClick { get; set; }
        public bool EmptyRows { get; set; }
        public int FrozenColumns { get; set; }
        public string CardCaptionPrefix { get; set; } = "";
        public FocusStyle FocusStyle { get; set; }
        public GroupRowVisualStyle GroupRowVisualStyle { get; set; }
        public NewRowPosition NewRowPosition { get; set; }
        public ImageList ExternalImageList { get; set; }
        public GridEXLayoutCollection Layouts { get; }
        public GridEXDropDownCollection DropDowns { get; }
        #endregion
    }
}
