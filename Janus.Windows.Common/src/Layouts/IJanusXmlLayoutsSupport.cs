namespace Janus.Windows.Common.Layouts
{
    /// <summary>
    /// Provides methods to serialize/deserialize Janus objects in a Xml format compatible with the Janus components layouts.
    /// </summary>
    public interface IJanusXmlLayoutsSupport
    {
        /// <summary>
        /// Serializes the current state of the object into the Xml format.
        /// </summary>
        /// <param name="janusWriter">The writer to serialize to.</param>
        void Serialize(JanusLayoutWriter janusWriter);

        /// <summary>
        /// Deserializes the object.
        /// </summary>
        /// <param name="janusReader">The reader to deserialize from.</param>
        void Deserialize(JanusLayoutReader janusReader);

        /// <summary>
        /// Gets the identifier name for this object.
        /// </summary>
        string Identifier { get; }

        /// <summary>
        /// Gets a value indicating whether this <see cref="IJanusXmlLayoutsSupport"/> is a collection.
        /// </summary>
        /// <value><c>true</c> if this instance is a collection; otherwise, <c>false</c>.</value>
        bool IsCollection { get; }
    }
}
