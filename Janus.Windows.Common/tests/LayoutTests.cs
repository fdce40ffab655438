/*
 * Round-trip tests for the layout persistence types. Values written through JanusLayoutWriter are
 * parsed back with JanusLayoutReader and compared. Custom property collections are checked for
 * case-insensitive names and for single ownership of a property. JanusLayoutMerger is checked on
 * XML strings, both for merging an incremental child over a parent and for building such an
 * increment. Two small nested classes supply the serialized object and the layout that these calls
 * need.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows.Forms;
using System.Xml;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Xunit;

namespace Janus.Windows.Common.Tests
{
    public class LayoutTests
    {
        /// <summary>
        /// Writes one value of each kind the reader must convert back: string, int, bool, DateTime,
        /// Color, enum, char and TimeSpan. On reading it only keeps the reader, so the test can
        /// query it afterwards.
        /// </summary>
        class Sample : IJanusXmlLayoutsSupport
        {
            public JanusLayoutReader Read;
            public void Serialize(JanusLayoutWriter w)
            {
                // The '<' has to be escaped in the XML and restored on reading, which the string
                // assertion checks.
                w.AddValue("Text", "a < b");
                w.AddValue("Count", 42);
                w.AddValue("Visible", true);
                w.AddValue("When", new DateTime(2026, 12, 14, 9, 30, 0));
                w.AddValue("Back", Color.FromArgb(10, 20, 30));
                w.AddValue("Align", JanusTextAlignment.Far);
                w.AddValue("Letter", 'x');
                w.AddValue("Span", TimeSpan.FromMinutes(90));
            }
            public void Deserialize(JanusLayoutReader r) { Read = r; }
            public string Identifier { get { return null; } }
            public bool IsCollection { get { return false; } }
        }

        /// <summary>
        /// Minimal layout: GetXmlString returns LayoutString, and LayoutString and LayoutReferences
        /// are the only members the tests set or read; the other members do nothing.
        /// </summary>
        class Layout : IJanusLayout
        {
            public string LayoutString { get; set; }
            public JanusLayoutReferenceCollection LayoutReferences { get; } = new JanusLayoutReferenceCollection();
            public IJanusControl Owner { get { return null; } }
            public string Key { get; set; }
            public object Tag { get; set; }
            public bool IsCurrentLayout { get; set; }
            public object DataSource { get; set; }
            public string DataMember { get; set; }
            public void Update() { }
            public void Save(Stream stream) { }
            public void Save(XmlWriter xmlWriter) { }
            public string GetXmlString() { return LayoutString; }
            public IJanusLayout Clone() { return null; }
            public bool IsDirty() { return false; }
            public void SetDataBinding(object dataSource, string dataMember) { }
            public void Serialize(JanusLayoutWriter w) { }
            public void Deserialize(JanusLayoutReader r) { }
            public string Identifier { get { return null; } }
            public bool IsCollection { get { return false; } }
        }

        /// <summary>
        /// Serializes a single named value as a whole layout string that FromString can parse back.
        /// </summary>
        static string Write(string name, object value)
        {
            return new JanusLayoutWriter(new PropertyValue(name, value), true).ToString();
        }

        [Fact]
        public void WrittenLayoutReadsBackWithTheSameValues()
        {
            // The entry is written as Sample and looked up as sample, so DeserializeObject matches
            // names regardless of case, as the True assertion requires.
            JanusLayoutReader reader = JanusLayoutReader.FromString(Write("Sample", new Sample()));
            Sample back = new Sample();
            Assert.True(reader.DeserializeObject("sample", back));
            JanusLayoutReader r = back.Read;
            Assert.Equal("a < b", r.GetValue("Text", typeof(string)));
            Assert.Equal(42, r.GetValue("Count", typeof(int)));
            Assert.Equal(true, r.GetValue("Visible", typeof(bool)));
            Assert.Equal(new DateTime(2026, 12, 14, 9, 30, 0), r.GetValue("When", typeof(DateTime)));
            // ToArgb compares only the channel values, not how the Color object was created.
            Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), ((Color)r.GetValue("Back", typeof(Color))).ToArgb());
            Assert.Equal(JanusTextAlignment.Far, r.GetValue("Align", typeof(JanusTextAlignment)));
            Assert.Equal('x', r.GetValue("Letter", typeof(char)));
            Assert.Equal(TimeSpan.FromMinutes(90), r.GetValue("Span", typeof(TimeSpan)));
            // An absent entry yields the given default, 7, instead of throwing.
            Assert.Equal(7, JanusLayoutReader.GetPropertyValue(r, "Missing", typeof(int), 7));
        }

        [Fact]
        public void StoreInLayoutWrapsThePropertiesUnderTheRootName()
        {
            // StoreInLayout nests the writer's entries under an element named Root, so the reader
            // must step into Root before Count is visible.
            JanusLayoutWriter writer = new JanusLayoutWriter();
            writer.AddValue("Count", 3);
            Layout layout = new Layout();
            JanusLayoutWriter.StoreInLayout("Root", writer, layout);
            JanusLayoutReader inner = JanusLayoutReader.FromLayout(layout)["Root"].GetLayoutReader();
            Assert.Equal(3, inner.GetValue("Count", typeof(int)));
        }

        [Fact]
        public void CustomPropertiesSurviveTheRoundTrip()
        {
            // Three values of different types. After the round trip each comes back as its own
            // type rather than as text, and the lookup of title finds Title, so names match
            // without regard to case.
            JanusCustomPropertyCollection props = new JanusCustomPropertyCollection();
            props.Add("Title", "Villa");
            props.Add("Rooms", 5);
            props.Add("Due", new DateTime(2027, 1, 31));
            JanusLayoutReader reader = JanusLayoutReader.FromString(Write("CustomProperties", props));
            JanusCustomPropertyCollection back = new JanusCustomPropertyCollection();
            reader.DeserializeObject("CustomProperties", back);
            Assert.Equal(3, back.Count);
            Assert.Equal("Villa", back["title"].Value);
            Assert.Equal(5, back["Rooms"].Value);
            Assert.Equal(new DateTime(2027, 1, 31), back["Due"].Value);
        }

        [Fact]
        public void ACustomPropertyBelongsToOneCollectionAtATime()
        {
            JanusCustomPropertyCollection first = new JanusCustomPropertyCollection();
            JanusCustomPropertyCollection second = new JanusCustomPropertyCollection();
            JanusCustomProperty p = new JanusCustomProperty("Name", 1);
            // Adding the same instance again returns its existing index 0 and adds no second
            // entry.
            Assert.Equal(0, first.Add(p));
            Assert.Equal(0, first.Add(p));
            // While owned by first, p cannot join second and cannot be renamed, and its name
            // blocks NAME because names compare without case.
            Assert.Throws<InvalidOperationException>(() => second.Add(p));
            Assert.Throws<InvalidOperationException>(() => p.Name = "Other");
            Assert.Throws<InvalidOperationException>(() => first.Add("NAME", 2));
            // Once removed, p is free again, so second takes it at index 0.
            first.Remove(p);
            Assert.Equal(0, second.Add(p));
        }

        [Fact]
        public void MergerAppliesTheChildLayoutOverTheParent()
        {
            // Both strings share the root L, and the child's istc attribute marks it incremental.
            // Expected result: A is kept from the parent, B becomes 3, E is dropped because the
            // child marks it act=true, keyed C y gets W 25 while C x stays, and D, present only in
            // the child, is appended.
            Layout parent = new Layout { LayoutString = "<L><A>1</A><B>2</B><E>5</E><Cols><C key=\"x\"><W>10</W></C><C key=\"y\"><W>20</W></C></Cols></L>" };
            Layout child = new Layout { LayoutString = "<L istc=\"true\"><B>3</B><E act=\"true\" /><Cols><C key=\"y\"><W>25</W></C></Cols><D>4</D></L>" };
            parent.LayoutReferences.Add("R1", "parent");
            parent.LayoutReferences.Add("R2", "parent2");
            child.LayoutReferences.Add("r1", "child");
            // merged starts with an Old reference that must not survive. Its references are
            // replaced by the parent's, which the child's override by name regardless of case,
            // giving R1=child and R2=parent2.
            Layout merged = new Layout();
            merged.LayoutReferences.Add("Old", "old");
            new JanusLayoutMerger().MergeLayouts(merged, parent, child);
            Assert.Equal("<L><A>1</A><B>3</B><Cols><C key=\"x\"><W>10</W></C><C key=\"y\"><W>25</W></C></Cols><D>4</D></L>", merged.LayoutString);
            Assert.Equal(2, merged.LayoutReferences.Count);
            Assert.Equal("child", merged.LayoutReferences["R1"].Instance);
            Assert.Equal("parent2", merged.LayoutReferences["R2"].Instance);
            Assert.True(JanusLayoutMerger.IsIncrementalLayout(child.LayoutString));

            // A child with another root and no incremental marker cannot be merged and throws.
            child.LayoutString = "<Other />";
            Assert.Throws<InvalidOperationException>(() => new JanusLayoutMerger().MergeLayouts(merged, parent, child));
        }

        [Fact]
        public void AnIncrementalLayoutMergedOverItsParentGivesTheChildBack()
        {
            // col=true marks Cols as a collection. The child changes the width of x and adds z, so
            // creating an increment and merging it over the parent must reproduce the child string
            // exactly.
            Layout parent = new Layout { LayoutString = "<L><A>1</A><B>2</B><Cols col=\"true\"><C key=\"x\"><W>10</W></C></Cols></L>" };
            Layout child = new Layout { LayoutString = "<L><B>3</B><Cols col=\"true\"><C key=\"x\"><W>11</W></C><C key=\"z\"><W>30</W></C></Cols></L>" };
            Layout increment = new Layout(), merged = new Layout();
            JanusLayoutMerger merger = new JanusLayoutMerger();
            merger.CreateIncrementalLayout(increment, parent, child);
            Assert.True(JanusLayoutMerger.IsIncrementalLayout(increment.LayoutString));
            merger.MergeLayouts(merged, parent, increment);
            Assert.Equal(child.LayoutString, merged.LayoutString);
        }

        [Fact]
        public void AnIncrementKeepsTheChangedChildrenOfAnUnkeyedCollectionMember()
        {
            // S has no key attribute, so the increment has to carry enough of S for the merge to
            // rebuild it with H 5 and W 12 exactly as in the child.
            Layout parent = new Layout { LayoutString = "<L><Cols col=\"true\"><S><H>5</H><W>10</W></S></Cols></L>" };
            Layout child = new Layout { LayoutString = "<L><Cols col=\"true\"><S><H>5</H><W>12</W></S></Cols></L>" };
            Layout increment = new Layout(), merged = new Layout();
            JanusLayoutMerger merger = new JanusLayoutMerger();
            merger.CreateIncrementalLayout(increment, parent, child);
            merger.MergeLayouts(merged, parent, increment);
            Assert.Equal(child.LayoutString, merged.LayoutString);
        }

        // An 8x8 monochrome .cur file, so the Cursor has no name and is written as serialized data.
        const string CursorFile = "AAACAAEACAgAAAAAAABwAAAAFgAAACgAAAAIAAAAEAAAAAEAAQAAAAAAQAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA////AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA=";

        [Fact]
        public void SerializedDataReadsBackOnlyForTheTypesTheWriterStores()
        {
            // Reading it back with typeof(Cursor) yields a real Cursor restored from the
            // serialized data.
            Cursor cursor = new Cursor(new MemoryStream(Convert.FromBase64String(CursorFile)));
            JanusLayoutReader reader = JanusLayoutReader.FromString(Write("Cursor", cursor));
            Assert.IsType<Cursor>(reader.GetValue("Cursor", typeof(Cursor)));

            // A list, which the writer never stores as serialized data, comes back as the text.
            MemoryStream stream = new MemoryStream();
            new BinaryFormatter().Serialize(stream, new List<string> { "a" });
            string text = Convert.ToBase64String(stream.ToArray());
            // ConvertValue returns the Base64 text itself instead of deserializing it, because
            // List<string> is not among the types whose serialized data is read back.
            Assert.Equal(text, PropertyValue.ConvertValue(text, typeof(List<string>)));
        }
    }
}
