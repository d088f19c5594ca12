// Stand-in for System.Data.OleDb.OleDbConnection with the Microsoft.Jet.OLEDB.4.0 provider: opens
// the file named by "Data Source=" as a SQLite database through Mono.Data.Sqlite, which then also
// knows the Jet functions the programs call, DateAdd (by days) and NOW.
using System;
using System.Globalization;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
	#region Class OleDbConnection
	/// <summary>
	/// A connection to a Jet database, here a SQLite file.
	/// </summary>
	public class OleDbConnection
	{
		#region Fields
		private string m_strConnectionString;
		private SqliteConnection m_sqlConnection;
		#endregion

		static OleDbConnection()
		{
			SqliteFunction.RegisterFunction(typeof(JetDateAdd));
			SqliteFunction.RegisterFunction(typeof(JetNow));
		}

		/// <summary>
		/// The OLE DB connection string. Only its Data Source is used.
		/// </summary>
		public string ConnectionString
		{
			get { return m_strConnectionString; }
			set { m_strConnectionString = value; }
		}

		internal SqliteConnection SqliteConnection
		{
			get { return m_sqlConnection; }
		}

		/// <summary>
		/// Opens the file named by Data Source, backslashes read as slashes. A missing file fails,
		/// as it does in Jet.
		/// </summary>
		public void Open()
		{
			string strFile = Regex.Match(m_strConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups[1].Value;
			m_sqlConnection = new SqliteConnection("Data Source=" + strFile.Trim().Replace('\\', '/') + ";FailIfMissing=True");
			m_sqlConnection.Open();
		}

		/// <summary>
		/// Closes the connection if it was opened.
		/// </summary>
		public void Close()
		{
			m_sqlConnection?.Close();
		}

		/// <summary>
		/// A date as the databases store it: text whose order is the date order.
		/// </summary>
		internal static string DateText(DateTime dt)
		{
			return dt.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
		}
	}
	#endregion

	#region Jet functions
	/// <summary>
	/// Jet's DateAdd(interval, number, date) for the interval 'd', days.
	/// </summary>
	[SqliteFunction(Name = "DateAdd", Arguments = 3, FuncType = FunctionType.Scalar)]
	internal class JetDateAdd : SqliteFunction
	{
		public override object Invoke(object[] args)
		{
			if(args[2] is DBNull)
				return args[2];
			if(!"d".Equals(args[0] as string, StringComparison.OrdinalIgnoreCase))
				throw new NotSupportedException("DateAdd knows only the interval 'd'");
			DateTime dt = Convert.ToDateTime(args[2], CultureInfo.InvariantCulture);
			return OleDbConnection.DateText(dt.AddDays(Convert.ToDouble(args[1])));
		}
	}

	/// <summary>
	/// Jet's NOW(): the current date and time.
	/// </summary>
	[SqliteFunction(Name = "NOW", Arguments = 0, FuncType = FunctionType.Scalar)]
	internal class JetNow : SqliteFunction
	{
		public override object Invoke(object[] args)
		{
			return OleDbConnection.DateText(DateTime.Now);
		}
	}
	#endregion
}
