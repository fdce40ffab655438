using System;
using System.Collections.Generic;
using Janus.Windows.Common.Layouts;
using System.Collections;


namespace Janus.Windows.ExplorerBar
{
    /// <summary>
    /// Represents a collection of <see cref="ExplorerBarLayout"/> objects.
    /// </summary>
    /// <remarks>
    /// This collection is used both on the <see cref="ExplorerBar"/> level and on the <see cref="ExplorerBarLayout"/> level.
    /// For the purpose of being serialized, it implements the 
    /// <see cref="IJanusXmlLayoutsSupport"/> interface.
    /// </remarks>
    /// <seealso cref="IJanusXmlLayoutsSupport"/>
    public class ExplorerBarLayoutCollection : CollectionBase, IJanusXmlLayoutsSupport
    {
        #region Data members

        /// <summary>
        /// Set only when this collection belongs to an ExplorerBarLayout; it stays null for the
        /// bar's own collection.
        /// </summary>
        private ExplorerBarLayout _parentLayout;
        /// <summary>
        /// Set only when this collection belongs to the ExplorerBar itself; GetExplorerBar relies
        /// on exactly one of the two parents being set.
        /// </summary>
        private ExplorerBar _parent;

        #endregion
        #region IJanusXmlLayoutsSupport Members

        string IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                // A null identifier with IsCollection true makes the layout writer treat this
                // object as a list of entries rather than a named element.
                return null;
            }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Rebuilds the collection from entries named "ExplorerBarLayout0", "ExplorerBarLayout1",
        /// and so on. Reading stops at the first missing index, so a gap in the numbering drops
        /// every later layout.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
        {
            // Clear runs OnClear first, which detaches the old layouts from this collection before
            // the loaded ones are added.
            this.Clear();
            int i = 0;
            ExplorerBarLayout layout;
            PropertyValue v = info["ExplorerBarLayout0"];
            while ( v != null )
            {
                layout = new ExplorerBarLayout();
                // The layout is filled before it is added, so OnInsert sees its loaded StandAlone
                // and ParentLayout values.
                v.DeserializeObject( layout );
                this.Add( layout );

                i++;
                v = info["ExplorerBarLayout" + i];
            }

            // This pass runs only after every layout is added, so the layout marked IsCurrent is
            // already in the collection when it becomes current. If several are marked, the last
            // one wins.
            foreach ( ExplorerBarLayout lay in this )
            {
                if ( lay.isCurrentLayout )
                {
                    // ParentExplorerBar is null for a collection owned by a layout, so this line
                    // assumes a layout marked IsCurrent appears only in the bar's own collection.
                    this.ParentExplorerBar.CurrentLayout = lay;
                }
            }
        }

        /// <summary>
        /// Writes each layout under its position index, matching the "ExplorerBarLayout" + i names
        /// that Deserialize reads. With three layouts this writes ExplorerBarLayout0 to
        /// ExplorerBarLayout2.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
        {
            int i = 0;
            foreach ( ExplorerBarLayout layout in this )
            {
                info.AddValue("ExplorerBarLayout" + i, layout);
                i++;
            }
        }

        #endregion
        #region Construction

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <remarks>Used by the <see cref="ExplorerBar"/> object.</remarks>
        internal ExplorerBarLayoutCollection(ExplorerBar expBar)
        {
            this._parent = expBar;
        }

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <remarks>Used by the <see cref="ExplorerBarLayout"/> object.</remarks>
        internal ExplorerBarLayoutCollection(ExplorerBarLayout parentLayout)
        {
            this._parentLayout = parentLayout;
        }

        #endregion
        #region Operations

        /// <summary>
        /// Gets a reference to the <see cref="ExplorerBarLayout"/> to which this collection belongs.
        /// </summary>
        internal ExplorerBarLayout ParentLayout
        {
            get
            {
                return _parentLayout;
            }
        }

        /// <summary>
        /// Gets a reference to the <see cref="ExplorerBar"/> object that owns this collection.
        /// </summary>
        /// <remarks>
        /// If this collection belongs to an <see cref="ExplorerBarLayout"/> object, then this function will recursively retrieve
        /// the parent up to the root.
        /// If this collection belongs to the ExplorerBar itself, then this method
        /// will return the same value as <see cref="ParentExplorerBar"/>.
        /// </remarks>
        internal ExplorerBar GetExplorerBar()
        {
            // A collection owned by a layout walks up through its parent layouts until it reaches
            // the collection held by the bar.
            if (_parentLayout == null)
            {
                return _parent;
            }
            return _parentLayout.GetExplorerBar();
        }

        /// <summary>
        /// Gets a reference to the <see cref="ExplorerBar"/> object to which this collection belongs.
        /// </summary>
        internal ExplorerBar ParentExplorerBar
        {
            get
            {
                return _parent;
            }
        }
        
        /// <summary>
        /// Adds an <see cref="ExplorerBarLayout"/> to this collection.
        /// </summary>
        /// <param name="layout">The <see cref="ExplorerBarLayout"/> object to add to the collection.</param>
        public void Add(ExplorerBarLayout layout)
        {
            List.Add(layout);
        }

        /// <summary>
        /// Adds a list of <see cref="ExplorerBarLayout"/> objects to this collection.
        /// </summary>
        /// <param name="layouts">An array of <see cref="ExplorerBarLayout"/> objects.</param>
        public void AddRange(ExplorerBarLayout[] layouts)
        {
            foreach (ExplorerBarLayout layout in layouts)
            {
                Add(layout);
            }
        }

        /// <summary>
        /// Called when the <see cref="Add(ExplorerBarLayout)">Add</see> method is used to add a new <see cref="ExplorerBarLayout"/>.
        /// </summary>
        /// <param name="index">The index.</param>
        /// <param name="value">The <see cref="ExplorerBarLayout"/> to be inserted.</param>
        protected override void OnInsert(int index, object value)
        {
            // OnInsert runs before the item is stored, so any exception here leaves the collection
            // unchanged.
            if (value == null)
                throw new ArgumentNullException();

            //Allow only ExplorerBarLayout objects to be added to the collection....
            if ( value.GetType() != typeof( ExplorerBarLayout ) )
                throw new ArgumentException();

            // The exact-type check above makes this cast always succeed; subclasses of
            // ExplorerBarLayout are rejected.
            ExplorerBarLayout layout = ( ExplorerBarLayout ) value;
            // A layout that already has a parent layout cannot be added here as well.
            if ( layout.ParentLayout != null )
                throw new InvalidOperationException();

            //Check to see if it does not violate the rule of where this layout can be...
            if ( this._parentLayout == null && layout.StandAlone == false )
                throw new InvalidOperationException("You can only add StandAlone ExplorerBarLayout layouts in the ExplorerBar.Layouts collection. This one is not" +
                    "flagged for StandAlone.");
        }

        /// <summary>
        /// Returns the normal layout.
        /// </summary>
        /// <returns>Null if no normal layout is found.</returns>
        internal ExplorerBarLayout GetNormalLayout()
        {
            // Returns the first normal layout found, searching the layouts in collection order and
            // each one's own subtree.
            foreach ( ExplorerBarLayout layout in this )
            {
                ExplorerBarLayout normalLayout = layout.FindCurrentLayout();
                if ( normalLayout != null )
                {
                    return normalLayout;
                }
            }
            return null;
        }

        /// <summary>
        /// Called when the <see cref="Add(ExplorerBarLayout)">Add</see> method is used to add a new <see cref="ExplorerBarLayout"/>.
        /// </summary>
        /// <param name="index">The index.</param>
        /// <param name="value">The <see cref="ExplorerBarLayout"/> to be inserted.</param>
        protected override void OnInsertComplete(int index, object value)
        {
            ((ExplorerBarLayout) value).ParentCollection = this;
            ((ExplorerBarLayout)value).EnsureIncrementalLayout();
        }

        /// <summary>
        /// Removes an <see cref="ExplorerBarLayout"/> from this collection.
        /// </summary>
        /// <param name="layout">The <see cref="ExplorerBarLayout"/> object to remove.</param>
        public void Remove(ExplorerBarLayout layout)
        {
            List.Remove(layout);
        }

        /// <summary>
        /// Called after the Remove() method has already removed the item from the collection.
        /// </summary>
        /// <param name="index"></param>
        /// <param name="value"></param>
        protected override void OnRemoveComplete(int index, object value)
        {
            //If the current layout is being removed we need to nullify it from the ExplorerBar...
            ExplorerBar expBar = GetExplorerBar();
            // Only the bar's current layout is reset. Removing the current layout's parent, or
            // clearing the collection, leaves CurrentLayout as it was.
            if ( expBar != null && expBar.CurrentLayout == (ExplorerBarLayout)value )
            {
                expBar.CurrentLayout = null;
            }

            ((ExplorerBarLayout) value).ParentCollection = null;
        }

        /// <summary>
        /// Called before the Clear() method empties the collection.
        /// </summary>
        protected override void OnClear()
        {
            // OnClear runs before the items are removed, so enumerating here still sees every
            // layout.
            foreach ( ExplorerBarLayout layout in this )
            {
                layout.ParentCollection = null;
            }
        }

        /// <summary>
        /// Returns the index of the specified <see cref="ExplorerBarLayout"/> object.
        /// </summary>
        /// <param name="layout">The <see cref="ExplorerBarLayout"/> object to retrieve the index of</param>
        /// <returns>The index of the searched <see cref="ExplorerBarLayout"/> object, -1 if not exists.</returns>
        public int IndexOf(ExplorerBarLayout layout)
        {
            return List.IndexOf(layout);
        }

        #endregion
        #region Indexers

        /// <summary>
        /// Gets the <see cref="ExplorerBarLayout"/> object at the specified index.
        /// </summary>
        public ExplorerBarLayout this[int index]
        {
            get
            {
                return (ExplorerBarLayout) List[index];
            }
        }

        /// <summary>
        /// Gets the <see cref="ExplorerBarLayout"/> object at the specified key..
        /// </summary>
        public ExplorerBarLayout this[string key]
        {
            get
            {
                foreach ( ExplorerBarLayout layout in this )
                {
                    // The key lookup ignores case: "Main" and "MAIN" match the same layout. With
                    // duplicate keys, the first one in collection order is returned.
                    if ( string.Compare( layout.Key, key, true ) == 0 )
                    {
                        return layout;
                    }
                }
                // A missing key throws instead of returning null, so callers should test
                // Contains(string) first.
                throw new ArgumentOutOfRangeException();
            }
        }
        #endregion

        /// <summary>
        /// Determines whether the collection contains the supplied layout.
        /// </summary>
        /// <param name="layout"></param>
        /// <returns></returns>
        public bool Contains(ExplorerBarLayout layout)
        {
            return List.Contains(layout);
        }

        /// <summary>
        /// Determines whether the collection contains the layout with the supplied key.
        /// The search is not case sensitive.
        /// </summary>
        public bool Contains(string layoutKey)
        {
            foreach ( ExplorerBarLayout layout in this )
            {
                if ( string.Compare( layout.Key, layoutKey, true ) == 0 )
                {
                    return true;
                }
            }
            return false;
        }
    }
}
