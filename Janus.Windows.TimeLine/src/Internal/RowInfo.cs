using System.Drawing;

namespace Janus.Windows.TimeLine.Internal
{
    /// <summary>
    /// Keeps row information for painting
    /// </summary>
    internal class RowInfo
    {
        /// <summary>
        /// Set only by the node-based constructor; while null, Visible reports true.
        /// </summary>
        private RowNode node;
        /// <summary>
        /// Null for a row with no parent.
        /// </summary>
        private RowInfo parent = null;
        private TimeLineGroupRow groupRow = null;
        private bool groupRowCollapsed = false;
        private bool groupRowIsOutlook = false;
        private Rectangle groupRowRectangle = Rectangle.Empty;
        private Rectangle groupRowHeaderRectangle = Rectangle.Empty;
        private RowType rowType = RowType.Record;
        private Rectangle topRowRectangle = Rectangle.Empty;
        private string key = "";
        private int nodeIndex = 0;
        /// <summary>
        /// Starts at -1 and is left at -1 by both constructors.
        /// </summary>
        private int categoryIndex = -1;
        /// <summary>
        /// Starts at -1 and is set only by the group-index constructor; node-based rows keep -1.
        /// </summary>
        private int groupIndex = -1;
        private Rectangle bounds = Rectangle.Empty;
        private bool isSelected = false;
        private bool rowIsHot = false;
        private bool pressed = false;
        private int rowCount = 0;

    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="type">Row type of this row</param>
    /// <param name="groupIndex">Group index</param>
    /// <param name="parentRow">parent row</param>
public RowInfo(RowType type, int groupIndex, RowInfo parentRow)
        {
            // Row built from a group index; node stays null, so this row always counts as visible.
            rowType = type;
            this.groupIndex = groupIndex;
            parent = parentRow;
      
        }


    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="type">Row type of this row</param>
    /// <param name="node">Node recordset </param>
    /// <param name="parentRow">parent row</param>
public RowInfo(RowType type, RowNode node, RowInfo parentRow)
        {
            // Row built from a node; its visibility follows the node's Visible flag.
            rowType = type;
            this.node = node;
            parent = parentRow;
      
        }

    /// <summary>
    /// Parent row.
    /// </summary>
        public RowInfo Parent
        {
            get
            {
                return parent;
            }
            set
            {
                parent = value;
            }
        }

    /// <summary>
    /// Node recordset
    /// </summary>
        public RowNode Node
        {
            get
            {
                return node;
            }
            set
            {
                node = value;
            }
        }

    /// <summary>
    /// Group row
    /// </summary>
        public TimeLineGroupRow GroupRow
        {
            get
            {
                return groupRow;
            }
            set
            {
                groupRow = value;
            }
        }

    /// <summary>
    /// True when the group row is displayed as collapsed
    /// </summary>
        public bool GroupRowCollapsed
        {
            get
            {
                return groupRowCollapsed;
            }
            set
            {
                groupRowCollapsed = value;
            }
        }
    /// <summary>
    /// True when the group row is displayed in an outlook section
    /// </summary>
        public bool GroupRowIsOutlook
        {
            get
            {
                return groupRowIsOutlook;
            }
            set
            {
                groupRowIsOutlook = value;
            }
        }
    /// <summary>
    /// Group row rectangle
    /// </summary>
        public Rectangle GroupRowRectangle
        {
            get
            {
                return groupRowRectangle;
            }
            set
            {
                groupRowRectangle = value;
            }
        }

    /// <summary>
    /// Group row header rectangle
    /// </summary>
        public Rectangle GroupRowHeaderRectangle
        {
            get
            {
                return groupRowHeaderRectangle;
            }
            set
            {
                groupRowHeaderRectangle = value;
            }
        }

    /// <summary>
    /// The row type, GroupRow, Record..
    /// </summary>
        internal RowType RowType
        {
            get
            {
                return rowType;
            }
            set
            {
                rowType = value;
            }
        }

        public Rectangle TopRowRectangle
        {
            get
            {
                return topRowRectangle;
            }
            set
            {
                topRowRectangle = value;
            }
        }

        public string Key
        {
            get
            {
                return key;
            }
            set
            {
                key = value;
            }
        }

        public int NodeIndex
        {
            get
            {
                return nodeIndex;
            }
            set
            {
                nodeIndex = value;
            }
        }

    /// <summary>
    /// CategoryIndex.
    /// </summary>
        public int CategoryIndex
        {
            get
            {
                return categoryIndex;
            }
            set
            {
                categoryIndex = value;
            }
        }
    /// <summary>
    /// GroupIndex in TimeLineGroup array.
    /// </summary>
        public int GroupIndex
        {
            get
            {
                return groupIndex;
            }
            set
            {
                groupIndex = value;
            }
        }

    /// <summary>
    /// True when this row is visible
    /// </summary>
        public bool Visible
        {
            get
            {
                // Rows without a node, such as group rows, are always visible; otherwise the node
                // decides.
                return node == null || node.Visible;
            }

        }
    
    /// <summary>
    /// The row's painted area; empty while the row lies outside the view.
    /// </summary>
        public Rectangle Bounds
        {
            get
            {
                return bounds;
            }
            set
            {
                bounds = value;
            }
        }

        internal void SetBounds(Rectangle value)
        {
            bounds = value;
        }

    /// <summary>
    /// True when the row's node is expanded.
    /// </summary>
        public bool Expanded
        {
            get
            {
                return node != null && node.Expanded;
            }
        }

        public bool IsSelected
        {
            get
            {
                return isSelected;
            }
            set
            {
                isSelected = value;
            }
        }

        public bool RowIsHot
        {
            get
            {
                return rowIsHot;
            }
            set
            {
                rowIsHot = value;
            }
        }

        public bool Pressed
        {
            get
            {
                return pressed;
            }
            set
            {
                pressed = value;
            }
        }

    /// <summary>
    /// Number of record rows (lanes) laid out under this row.
    /// </summary>
        public int RowCount
        {
            get
            {
                return rowCount;
            }
            set
            {
                rowCount = value;
            }
        }
}
}
