// Stand-in for the ADODB COM library, which does not exist on Mono. It holds only the members the
// project calls (Connection.Open/OpenSchema/Close, Recordset EOF/BOF/Fields/MoveNext/Close) and hands on
// to a real database through ODBC (System.Data.Odbc). The schema rowsets are read from the SQL
// standard's information_schema (PostgreSQL, MariaDB) and given the OLE DB column names and type codes.
// Mono's OdbcConnection.GetSchema does not work (its metadata file is missing), so it is not used.
using System;
using System.Data;
using System.Data.Common;
using System.Data.Odbc;

namespace ADODB
{
    /// <summary>The OLE DB schema rowsets the project opens, with ADO's values.</summary>
    public enum SchemaEnum
    {
        adSchemaColumns = 4,
        adSchemaTables = 20,
        adSchemaProviderTypes = 22,
        adSchemaPrimaryKeys = 28
    }

    public class Connection
    {
        private OdbcConnection m_cnx;

        public string ConnectionString { get; set; } = "";

        /// <summary>
        /// Opens ConnectionString through ODBC; an OLE DB "Provider=" part (MSDASQL) is dropped.
        /// </summary>
        public void Open()
        {
            DbConnectionStringBuilder b = new DbConnectionStringBuilder(true);
            b.ConnectionString = ConnectionString;
            b.Remove("Provider");
            m_cnx = new OdbcConnection(b.ConnectionString);
            m_cnx.Open();
        }

        /// <summary>Closes the ODBC connection that Open made.</summary>
        public void Close()
        {
            // Closing a connection that was never opened or is already closed does nothing here,
            // unlike ADO, which raises an error for an operation on a closed object.
            if (m_cnx != null) m_cnx.Close();
        }

        /// <summary>
        /// Restrictions are the rowset's restriction columns in order; a null one filters nothing.
        /// </summary>
        public Recordset OpenSchema(SchemaEnum Schema, object Restrictions = null)
        {
            if (m_cnx == null || m_cnx.State != ConnectionState.Open)
                throw new InvalidOperationException("The connection is closed.");
            DataTable src, rows;
            string[] keys;
            switch (Schema)
            {
                case SchemaEnum.adSchemaTables:
                    keys = new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE" };
                    src = query("SELECT table_catalog, table_schema, table_name, table_type FROM information_schema.tables ORDER BY table_schema, table_name");
                    rows = newTable(keys);
                    foreach (DataRow r in src.Rows)
                    {
                        string type = r["table_type"].ToString() == "BASE TABLE" ? "TABLE" : r["table_type"].ToString();
                        if (isSystemSchema(r["table_schema"].ToString()) && !type.StartsWith("SYSTEM ")) type = "SYSTEM " + type;
                        rows.Rows.Add(r["table_catalog"], r["table_schema"], r["table_name"], type);
                    }
                    break;
                case SchemaEnum.adSchemaColumns:
                    // The rowset has only these seven columns, fewer than ADO's COLUMNS rowset,
                    // which also has ORDINAL_POSITION, NUMERIC_PRECISION and others; DATA_TYPE
                    // here is an int.
                    keys = new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "IS_NULLABLE", "DATA_TYPE", "CHARACTER_MAXIMUM_LENGTH" };
                    src = query("SELECT table_catalog, table_schema, table_name, column_name, is_nullable, data_type, character_maximum_length FROM information_schema.columns ORDER BY table_schema, table_name, ordinal_position");
                    rows = newTable(keys);
                    foreach (DataRow r in src.Rows)
                        rows.Rows.Add(r["table_catalog"], r["table_schema"], r["table_name"], r["column_name"],
                            r["is_nullable"].ToString() == "YES", adoType(r["data_type"].ToString()), r["character_maximum_length"]);
                    keys = new[] { keys[0], keys[1], keys[2], keys[3] };
                    break;
                case SchemaEnum.adSchemaProviderTypes:
                    keys = new[] { "DATA_TYPE", "BEST_MATCH" };
                    // The types the database's columns use; those without an ADO type are left out.
                    src = query("SELECT DISTINCT data_type FROM information_schema.columns ORDER BY data_type");
                    rows = newTable(new[] { "TYPE_NAME", "DATA_TYPE" });
                    foreach (DataRow r in src.Rows)
                        if (adoType(r[0].ToString()) != 0) rows.Rows.Add(r[0], adoType(r[0].ToString()));
                    keys = new[] { "DATA_TYPE" };
                    if (Restrictions is object[] a && a.Length > 1 && a[1] != null)
                        throw new ArgumentException("BEST_MATCH is not a restriction this stand-in filters on.");
                    break;
                case SchemaEnum.adSchemaPrimaryKeys:
                    keys = new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "ORDINAL", "PK_NAME" };
                    src = query("SELECT k.table_catalog, k.table_schema, k.table_name, k.column_name, k.ordinal_position, c.constraint_name FROM information_schema.table_constraints c JOIN information_schema.key_column_usage k ON k.constraint_name = c.constraint_name AND k.table_schema = c.table_schema AND k.table_name = c.table_name WHERE c.constraint_type = 'PRIMARY KEY' ORDER BY k.table_schema, k.table_name, k.ordinal_position");
                    rows = newTable(keys);
                    foreach (DataRow r in src.Rows) rows.Rows.Add(r.ItemArray);
                    keys = new[] { keys[0], keys[1], keys[2] };
                    break;
                default:
                    throw new NotSupportedException("Schema " + Schema + " is not supported.");
            }
            return new Recordset(filter(rows, keys, Restrictions as object[]));
        }

        private DataTable query(string sql)
        {
            DataTable t = new DataTable();
            using (OdbcDataAdapter da = new OdbcDataAdapter(sql, m_cnx)) da.Fill(t);
            return t;
        }

        private static DataTable newTable(string[] columns)
        {
            DataTable t = new DataTable();
            foreach (string c in columns) t.Columns.Add(c, typeof(object));
            return t;
        }

        /// <summary>Keeps the rows whose restriction columns equal every non-null restriction.</summary>
        private static DataTable filter(DataTable rows, string[] keys, object[] restrictions)
        {
            if (restrictions == null) return rows;
            if (restrictions.Length > keys.Length)
                throw new ArgumentException("More restrictions than the schema rowset has restriction columns.");
            DataTable kept = rows.Clone();
            foreach (DataRow r in rows.Rows)
            {
                bool ok = true;
                for (int i = 0; i < restrictions.Length; i++)
                    if (restrictions[i] != null && r[keys[i]].ToString() != restrictions[i].ToString()) ok = false;
                if (ok) kept.ImportRow(r);
            }
            return kept;
        }

        private static bool isSystemSchema(string schema)
        {
            switch (schema.ToLowerInvariant())
            {
                case "pg_catalog": case "information_schema": case "mysql": case "performance_schema": case "sys": return true;
                default: return schema.StartsWith("pg_toast");
            }
        }

        /// <summary>The ADO DataTypeEnum code of a SQL type name (0, adEmpty, where none fits).</summary>
        private static int adoType(string typeName)
        {
            string t = typeName.ToLowerInvariant();
            int p = t.IndexOf('(');
            if (p >= 0) t = t.Substring(0, p).Trim();
            switch (t)
            {
                case "smallint": case "int2": return 2;
                case "integer": case "int": case "int4": case "mediumint": return 3;
                case "real": case "float4": case "float": return 4;
                case "double precision": case "double": case "float8": return 5;
                case "money": return 6;
                case "boolean": case "bool": case "bit": return 11;
                case "tinyint": return 16;
                case "bigint": case "int8": return 20;
                case "uuid": return 72;
                case "bytea": case "binary": case "blob": case "longblob": return 128;
                case "character": case "char": case "bpchar": return 129;
                case "numeric": case "decimal": return 131;
                case "date": return 133;
                case "time": case "time without time zone": return 134;
                case "timestamp": case "timestamp without time zone": case "datetime": return 135;
                case "character varying": case "varchar": return 200;
                case "text": case "mediumtext": case "longtext": return 201;
                case "varbinary": return 204;
                default: return 0;
            }
        }
    }

    /// <summary>A forward-only, read-only rowset.</summary>
    public class Recordset
    {
        private readonly DataTable m_rows;
        private int m_pos;

        internal Recordset(DataTable rows)
        {
            m_rows = rows;
        }

        public bool BOF { get { return m_rows.Rows.Count == 0 || m_pos < 0; } }

        public bool EOF { get { return m_pos >= m_rows.Rows.Count; } }

        public Fields Fields { get { return new Fields(EOF || BOF ? null : m_rows.Rows[m_pos]); } }

        public void MoveNext()
        {
            if (EOF) throw new InvalidOperationException("Either BOF or EOF is True.");
            m_pos++;
        }

        public void Close()
        {
            // Close only empties the rows, so afterwards EOF reads true, BOF reads true and
            // MoveNext throws, unlike ADO, where any use of a closed Recordset raises an error.
            m_rows.Clear();
        }
    }

    public class Fields
    {
        private readonly DataRow m_row;

        internal Fields(DataRow row)
        {
            m_row = row;
        }

        public Field this[object Index]
        {
            get
            {
                // Reading a field at BOF or EOF throws InvalidOperationException here, while ADO
                // raises a COM error with this message.
                if (m_row == null) throw new InvalidOperationException("Either BOF or EOF is True.");
                return new Field(Index is string s ? m_row[s] : m_row[Convert.ToInt32(Index)]);
            }
        }
    }

    public class Field
    {
        internal Field(object value)
        {
            Value = value;
        }

        /// <summary>The field's value; DBNull.Value for a null.</summary>
        public object Value { get; }
    }
}
