// Stand-in for System.Data.OleDb.OleDbCommand and OleDbParameterCollection with the Jet provider:
// turns the Jet SQL the programs send into SQLite's and runs it on the connection, binding ? and
// @name markers by position as OLE DB does; parameters beyond the markers are left unbound.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
	#region Class OleDbCommand
	/// <summary>
	/// A Jet SQL statement to run on a connection.
	/// </summary>
	public class OleDbCommand
	{
		#region Fields
		private string m_strCommandText;
		private OleDbConnection m_odbConnection;
		private OleDbParameterCollection m_colParameters = new OleDbParameterCollection();

		/// <summary>
		/// What Jet writes differently: quoted text (kept), #date# literals, @@IDENTITY,
		/// [Table]![Column], and the parameter markers.
		/// </summary>
		private static readonly Regex s_rgxJet = new Regex(@"'[^']*'|#([^#]*)#|@@IDENTITY|\]!\[|\?|@\w+", RegexOptions.IgnoreCase);
		#endregion

		/// <summary>
		/// A command with no text and no connection.
		/// </summary>
		public OleDbCommand()
		{
		}

		/// <summary>
		/// A command with the given text on the given connection.
		/// </summary>
		public OleDbCommand(string strCommandText, OleDbConnection odbConnection)
		{
			m_strCommandText = strCommandText;
			m_odbConnection = odbConnection;
		}

		#region Properties
		/// <summary>
		/// The Jet SQL statement.
		/// </summary>
		public string CommandText
		{
			get { return m_strCommandText; }
			set { m_strCommandText = value; }
		}

		/// <summary>
		/// The connection the statement runs on.
		/// </summary>
		public OleDbConnection Connection
		{
			get { return m_odbConnection; }
			set { m_odbConnection = value; }
		}

		/// <summary>
		/// The values for the statement's markers, in marker order.
		/// </summary>
		public OleDbParameterCollection Parameters
		{
			get { return m_colParameters; }
		}
		#endregion

		#region Execute
		/// <summary>
		/// Runs a query and returns its rows.
		/// </summary>
		public OleDbDataReader ExecuteReader()
		{
			SqliteCommand sqlCommand = ToSqlite();
			return new OleDbDataReader(sqlCommand, sqlCommand.ExecuteReader());
		}

		/// <summary>
		/// Runs a statement and returns the number of rows it changed.
		/// </summary>
		public int ExecuteNonQuery()
		{
			using(SqliteCommand sqlCommand = ToSqlite())
				return sqlCommand.ExecuteNonQuery();
		}

		/// <summary>
		/// Runs a query and returns the first column of its first row.
		/// </summary>
		public object ExecuteScalar()
		{
			using(SqliteCommand sqlCommand = ToSqlite())
				return OleDbDataReader.JetValue(sqlCommand.ExecuteScalar());
		}

		/// <summary>
		/// The SQLite command for the text and parameters. Column names qualified by the table an
		/// UPDATE changes lose the table, which SQLite refuses in SET. TRUE and FALSE SQLite knows.
		/// </summary>
		private SqliteCommand ToSqlite()
		{
			SqliteCommand sqlCommand = new SqliteCommand(m_odbConnection.SqliteConnection);
			string strSql = m_strCommandText;
			Match mUpdate = Regex.Match(strSql, @"^\s*UPDATE\s+(\w+)", RegexOptions.IgnoreCase);
			if(mUpdate.Success)
				strSql = Regex.Replace(strSql, @"\b" + mUpdate.Groups[1].Value + @"\.", "", RegexOptions.IgnoreCase);
			int nMarker = 0;
			sqlCommand.CommandText = s_rgxJet.Replace(strSql, m =>
			{
				if(m.Value[0] == '\'')
					return m.Value;
				if(m.Value[0] == '#')
					return "'" + OleDbConnection.DateText(DateTime.Parse(m.Groups[1].Value, CultureInfo.InvariantCulture)) + "'";
				if(m.Value == "]![")
					return "].[";
				if(m.Value.StartsWith("@@"))
					return "last_insert_rowid()";
				string strName = "@p" + nMarker;
				if(nMarker < m_colParameters.m_lstValues.Count)
				{
					object value = m_colParameters.m_lstValues[nMarker];
					sqlCommand.Parameters.Add(new SqliteParameter(strName, value is DateTime ? OleDbConnection.DateText((DateTime) value) : value));
				}
				nMarker++;
				return strName;
			});
			return sqlCommand;
		}
		#endregion
	}
	#endregion

	#region Class OleDbParameterCollection
	/// <summary>
	/// The values of a command's markers. OLE DB binds them by position, so names are not kept.
	/// </summary>
	public class OleDbParameterCollection
	{
		internal List<object> m_lstValues = new List<object>();

		/// <summary>
		/// Adds the value for the next marker.
		/// </summary>
		public void Add(string strName, object value)
		{
			m_lstValues.Add(value);
		}

		/// <summary>
		/// Adds the value for the next marker.
		/// </summary>
		public void AddWithValue(string strName, object value)
		{
			m_lstValues.Add(value);
		}

		/// <summary>
		/// Removes all values.
		/// </summary>
		public void Clear()
		{
			m_lstValues.Clear();
		}
	}
	#endregion
}
