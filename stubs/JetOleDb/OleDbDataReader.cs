// Stand-in for System.Data.OleDb.OleDbDataReader with the Jet provider: reads a query's rows from
// SQLite and gives back Jet's types: dates as DateTime, Long Integers as Int32, Yes/No as Boolean,
// text as String and NULL as DBNull.
using System;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
	#region Class OleDbDataReader
	/// <summary>
	/// The rows of a query, read forward one at a time.
	/// </summary>
	public class OleDbDataReader
	{
		#region Fields
		private SqliteCommand m_sqlCommand;
		private SqliteDataReader m_sqlReader;
		#endregion

		internal OleDbDataReader(SqliteCommand sqlCommand, SqliteDataReader sqlReader)
		{
			m_sqlCommand = sqlCommand;
			m_sqlReader = sqlReader;
		}

		/// <summary>
		/// SQLite's 64-bit integers as Jet's 32-bit Long Integer; other values as they are.
		/// </summary>
		internal static object JetValue(object value)
		{
			return value is long ? (object) Convert.ToInt32(value) : value;
		}

		/// <summary>
		/// Moves to the next row; false when there is none.
		/// </summary>
		public bool Read()
		{
			return m_sqlReader.Read();
		}

		/// <summary>
		/// Ends the reading, so the connection can run the next command.
		/// </summary>
		public void Close()
		{
			m_sqlReader.Close();
			m_sqlCommand.Dispose();
		}

		/// <summary>
		/// The value of the named column in the current row.
		/// </summary>
		public object this[string strName]
		{
			get { return GetValue(GetOrdinal(strName)); }
		}

		/// <summary>
		/// The index of the named column.
		/// </summary>
		public int GetOrdinal(string strName)
		{
			return m_sqlReader.GetOrdinal(strName);
		}

		private object GetValue(int nColumn)
		{
			return JetValue(m_sqlReader.GetValue(nColumn));
		}

		/// <summary>
		/// The column's value as a date.
		/// </summary>
		public DateTime GetDateTime(int nColumn)
		{
			return (DateTime) GetValue(nColumn);
		}

		/// <summary>
		/// The column's value as an integer.
		/// </summary>
		public int GetInt32(int nColumn)
		{
			return (int) GetValue(nColumn);
		}

		/// <summary>
		/// The column's value as text.
		/// </summary>
		public string GetString(int nColumn)
		{
			return (string) GetValue(nColumn);
		}

		/// <summary>
		/// The column's value as a Yes/No.
		/// </summary>
		public bool GetBoolean(int nColumn)
		{
			return (bool) GetValue(nColumn);
		}

		/// <summary>
		/// Whether the column is NULL in the current row.
		/// </summary>
		public bool IsDBNull(int nColumn)
		{
			return GetValue(nColumn) is DBNull;
		}
	}
	#endregion
}
