// Stands in for the packager's compression library (RedGate.Compression.ZLib): the installer
// (010 Package.SimpleDBInstDemo) reads its compressed SQL batches through this stream.
// Handed on to System.IO.Compression; the package's build compresses the batches with GZip.
using System.IO;
using System.IO.Compression;

namespace RedGate.Compression.ZLib
{
	public class ZLibInputStream : GZipStream
	{
		public ZLibInputStream(Stream compressed) : base(compressed, CompressionMode.Decompress)
		{
		}
	}
}
