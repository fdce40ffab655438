/*
 * Holds a mutable pairing of any object with a name. ToString returns the name, so anything that
 * shows an ON through ToString displays the name rather than the object.
 */
using System;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using System.Windows.Forms;
using System.Resources;

namespace Janus.Windows.Schedule
{
    public class ON
    {
        private object obj;
        private string name;

        internal ON(object obj, string name)
        {
            this.obj = obj;
            this.name = name;
        }

        public object Object
        {
            get
            {
                return this.obj;
            }
            set
            {
                // For class instances this is a reference comparison, so setting the same instance
                // again leaves the field as it is.
                if (this.obj == value)
                    return;
                this.obj = value;
            }
        }

        public string Name
        {
            get
            {
                return this.name;
            }
            set
            {
                this.name = value;
            }
        }

        public override string ToString()
        {
            // Returns null when no name was given.
            return this.Name;
        }
    }
}
