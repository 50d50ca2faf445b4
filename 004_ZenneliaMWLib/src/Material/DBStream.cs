/*
 * Loads the masonry reference tables from a read-only SQLite file into one DataSet.
 * InitializeDataSet reopens the connection for the current FileName, so FileName must be set
 * first. It then fills each lookup table once, keyed on its ID column, plus a norm-dependent
 * material table always stored as "Materialdaten". That table is replaced when a different norm is
 * requested. Dispose empties the DataSet and drops both references.
 */
using System;
using System.Data;
using Mono.Data.Sqlite;

namespace Zennelia.MWLib.Material
{
	internal class DBStream
	{
		// Verbindung
		private SqliteConnection m_cn;
		
		// Datenquelle
		private DataSet m_DataSet;
		// Dateiname
		private string m_FileName;
		// Tabelle der geladenen Materialdaten
		private string m_MatTable;

		// Konstruktor:
		public DBStream()
		{
			// The connection starts without a connection string; InitializeDataSet sets it from
			// FileName.
			m_cn = new SqliteConnection();
			m_DataSet = new DataSet("MatMW");
		}

		// 2. Konstruktor mit Dateiname
		public DBStream(string FileName)
			: this()
		{
			m_FileName = FileName;
		}

		// Dateiname auslesen
		public string FileName
		{
            get { return m_FileName; }
            set { m_FileName = value; }
		}
			
		// Datenquelle auslesen
		public DataSet DataSet
		{
			get { return m_DataSet; }
            set { m_DataSet = value; }
        }

		// Datatable mit Materialien füllen
		public Boolean InitializeDataSet(eMWNorm Norm)
		{
			try
			{
				// Closing first lets the connection string be replaced when the method is called
				// again, e.g. after FileName changes.
				m_cn.Close();
				m_cn.ConnectionString = GetConnectionString();

				m_cn.Open();

				// Any exception, such as a missing file or table, is swallowed and reported only
				// as false. After Dispose the connection is null, so this path always returns
				// false.
				if (InitializeDataTable(Norm))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch
			{
				return false;
			}
		}

		// Datasource entladen
		public void Dispose()
		{
			// Clears all rows and tables, then sets the DataSet and connection to null; the
			// instance is not usable for loading after this.
			foreach (DataTable aTable in m_DataSet.Tables)
			{
				aTable.Rows.Clear();
			}
			m_DataSet.Tables.Clear();
			m_DataSet = null;
            m_cn = null;
		}

		// Verbindung erzeugen
		private Boolean CreateConnection()
		{
			try
			{
				m_cn = new SqliteConnection(GetConnectionString());
				return true;
			}
			catch (Exception ex)
			{
				System.Windows.Forms.MessageBox.Show(ex.Message);
				return false;
			}
		}

		// Verbindung öffnen
		private Boolean OpenConnection()
		{
			// An open connection counts as success and a busy one as failure. A closed or broken
			// one is opened, and the three listed exception types are shown and give false; other
			// exception types propagate.
			switch (m_cn.State)
			{
				case ConnectionState.Open:
					return true;
				
				case ConnectionState.Connecting:
				case ConnectionState.Executing:
				case ConnectionState.Fetching:
					return false;

				case ConnectionState.Closed:
				case ConnectionState.Broken:
					try
					{
						m_cn.Open();
						return true;
					}
					catch (InvalidOperationException ex)
					{
						System.Windows.Forms.MessageBox.Show(ex.Message);
						return false;
					}
					catch (NullReferenceException ex)
					{
						System.Windows.Forms.MessageBox.Show(ex.Message);
						return false;
					}
					catch (SqliteException ex)
					{
						System.Windows.Forms.MessageBox.Show(ex.Message);
						return false;
					}
				default:
					return false;
			}
		}

		// Verbindung schließen
		private Boolean CloseConnection()
		{
			try
			{
				m_cn.Close();
				return true;
			}
			catch (NullReferenceException ex)
			{
				System.Windows.Forms.MessageBox.Show(ex.Message);
				return true;
			}
			catch (SqliteException ex)
			{
				System.Windows.Forms.MessageBox.Show(ex.Message);
				return false;
			}
		}

		// Verbindungszeichenfolge aufbauen
		private string GetConnectionString()
		{
			// Opens the file read-only in SQLite format 3, with FileName inserted as is.
			return "Data Source=" + FileName + ";Version=3;Read Only=True;";
		}

		// Data Tables holen:
		private Boolean InitializeDataTable(eMWNorm Norm)
		{
			// Hersteller:
			if (!m_DataSet.Tables.Contains("Hersteller"))
			{
				// Each lookup table is loaded only when it is absent, so repeated calls reuse it.
				// The primary key allows lookups by key through the table's rows.
				string strSQL = "SELECT * FROM Hersteller";
				SqliteDataAdapter adp = new SqliteDataAdapter(strSQL, m_cn);
				adp.Fill(m_DataSet, "Hersteller");

				DataTable tbl = m_DataSet.Tables["Hersteller"];
				DataColumn[] cols = new DataColumn[1];
				cols[0] = tbl.Columns["ID"];
				tbl.PrimaryKey = cols;
			}
			// Produkte:
			if (!m_DataSet.Tables.Contains("Produkte"))
			{
				string strSQL = "SELECT * FROM Produkte";
				SqliteDataAdapter adp = new SqliteDataAdapter(strSQL, m_cn);
				adp.Fill(m_DataSet, "Produkte");

				DataTable tbl = m_DataSet.Tables["Produkte"];
				DataColumn[] cols = new DataColumn[1];
				cols[0] = tbl.Columns["ID"];
				tbl.PrimaryKey = cols;
			}

			// Steinarten:
			if (!m_DataSet.Tables.Contains("Steinarten"))
			{
				string strSQL = "SELECT * FROM Steinarten";
				SqliteDataAdapter adp = new SqliteDataAdapter(strSQL, m_cn);
				adp.Fill(m_DataSet,"Steinarten");

				DataTable tbl = m_DataSet.Tables["Steinarten"];
				DataColumn[] cols = new DataColumn[1];
				cols[0] = tbl.Columns["ID"];
				tbl.PrimaryKey = cols;
			}

			// Steintypen:
			if (!m_DataSet.Tables.Contains("Steintypen"))
			{
				string strSQL = "SELECT * FROM Steintypen";
				SqliteDataAdapter adp = new SqliteDataAdapter(strSQL, m_cn);
				adp.Fill(m_DataSet, "Steintypen");

				DataTable tbl = m_DataSet.Tables["Steintypen"];
				DataColumn[] cols = new DataColumn[1];
				cols[0] = tbl.Columns["ID"];
				tbl.PrimaryKey = cols;
			}

			// Steinfestigkeitsklassen:
			if (!m_DataSet.Tables.Contains("Steinfestigkeitsklassen"))
			{
				string strSQL = "SELECT * FROM Steinfestigkeitsklassen";
				SqliteDataAdapter adp = new SqliteDataAdapter(strSQL, m_cn);
				adp.Fill(m_DataSet, "Steinfestigkeitsklassen");

				DataTable tbl = m_DataSet.Tables["Steinfestigkeitsklassen"];
				DataColumn[] cols = new DataColumn[1];
				// Lookup tables other than the first four are keyed on their own columns: StFk, MG
				// and Rk.
				cols[0] = tbl.Columns["StFk"];
				tbl.PrimaryKey = cols;
			}

			// Mörtelgruppen:
			if (!m_DataSet.Tables.Contains("Mörtelgruppen"))
			{
				string strSQL = "SELECT * FROM Mörtelgruppen";
				SqliteDataAdapter adp = new SqliteDataAdapter(strSQL, m_cn);
				adp.Fill(m_DataSet, "Mörtelgruppen");

				DataTable tbl = m_DataSet.Tables["Mörtelgruppen"];
				DataColumn[] cols = new DataColumn[1];
				cols[0] = tbl.Columns["MG"];
				tbl.PrimaryKey = cols;
			}

			// Rohdichteklassen:	
			if (!m_DataSet.Tables.Contains("Rohdichteklassen"))
			{
				string strSQL = "SELECT * FROM Rohdichteklassen";
				SqliteDataAdapter adp = new SqliteDataAdapter(strSQL, m_cn);
				adp.Fill(m_DataSet, "Rohdichteklassen");

				DataTable tbl = m_DataSet.Tables["Rohdichteklassen"];
				DataColumn[] cols = new DataColumn[1];
				cols[0] = tbl.Columns["Rk"];
				tbl.PrimaryKey = cols;
			}

			// Materialdaten:
			string strMatTableA = "";
			// Only the two DIN norms name a source table. For any other norm the name stays empty,
			// the query fails, and InitializeDataSet returns false.
			switch (Norm)
			{
				case eMWNorm.DIN_1053_1:
					strMatTableA = "DIN10531";
					break;
				case eMWNorm.DIN_1053_100:
					strMatTableA = "DIN1053100";
					break;
			}
			// Materialdaten einer anderen Norm verwerfen
			if (m_MatTable != strMatTableA && m_DataSet.Tables.Contains("Materialdaten"))
			{
				m_DataSet.Tables.Remove("Materialdaten");
			}
			if (!m_DataSet.Tables.Contains("Materialdaten"))
			{
				m_MatTable = strMatTableA;
				string strSQL = "SELECT * FROM " + strMatTableA;
				SqliteDataAdapter adp = new SqliteDataAdapter(strSQL, m_cn);
				adp.Fill(m_DataSet, "Materialdaten");

				DataTable tbl = m_DataSet.Tables["Materialdaten"];
				DataColumn[] cols = new DataColumn[1];
				cols[0] = tbl.Columns["ID"];
				tbl.PrimaryKey = cols;
			}
			return true;
		}
	}
}
