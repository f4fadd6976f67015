// STAND-IN: Microsoft Jet and Replication Objects (COM library JRO, interop assembly Interop.JRO),
// whose Jet engine this machine can't have. Only JetEngine.CompactDatabase, as called by
// VELMELIN/VELMELIN2procedures.vb (CopyLegend), is here. With no Jet to rewrite the database, the
// destination is made as a plain copy of the source file: nothing is compacted, and the password
// and engine type that the destination's connection string asks for are not applied.
using System.Data.Common;
using System.IO;

namespace JRO
{
	public class JetEngine
	{
		/// <summary>Copies the file named by the source connection string's Data Source to the one named
		/// by the destination's; like Jet, it fails if the destination already exists.</summary>
		public void CompactDatabase(string SourceConnection, string Destconnection)
		{
			File.Copy(DataSource(SourceConnection), DataSource(Destconnection));
		}

		private static string DataSource(string connection)
		{
			return (string)new DbConnectionStringBuilder { ConnectionString = connection }["Data Source"];
		}
	}
}
