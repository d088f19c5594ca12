// Stand-in for System.Data.OleDb.OleDbDataAdapter: the programs create one and never use it.
namespace System.Data.OleDb
{
	/// <summary>
	/// Fills nothing; only made.
	/// </summary>
	public class OleDbDataAdapter
	{
	}
}
