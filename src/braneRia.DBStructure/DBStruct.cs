/*
 * Reads SQL Server schema and principal metadata through the Enterprise Library data block and
 * shapes it into related ADO.NET DataSets. Each query method creates its own SqlDatabase from the
 * stored connection string, so the only state shared between calls is that string, which must be
 * set through a constructor or the ConnectionString property before any query runs.
 * GetTableStructure sends four INFORMATION_SCHEMA queries as one batch, names the four result
 * tables, numbers their rows with generated integer keys and links them with DataRelations.
 * GetParentKeyInformation pairs a foreign key's columns with the referenced key's columns.
 * GetUserInformation lists database principals with a default permission grid for each.
 */
using System;
using System.Data;
using System.Data.Common;
using Microsoft.Practices.EnterpriseLibrary.Data;
using Microsoft.Practices.EnterpriseLibrary.Data.Sql;

namespace braneRia.DBStructure
{
    /// <summary>
    /// Holds a connection string plus a database or table name; the query methods below read only
    /// the connection string.
    /// </summary>
    public class DBStruct
    {
        /// <summary>
        /// Passed to a new SqlDatabase on every query call, so changing it affects only later
        /// calls.
        /// </summary>
        private string _ConnectionString;
        private string _Database;
        private string _table;

        public string ConnectionString
        {
            get
            {
                return _ConnectionString;
            }
            set
            {
                _ConnectionString = value;
            }
        }

        public string Database
        {
            get
            {
                return _Database;
            }
            set
            {
                _Database = value;
            }
        }

        public string Table
        {
            get
            {
                return _table;
            }
            set
            {
                _table = value;
            }
        }

        public DBStruct()
        {
        }

        /// <summary>
        /// The flag picks which field receives strname: false stores it as Database, true as Table,
        /// and the other stays null. The connection string is set first through the chained
        /// constructor.
        /// </summary>
        public DBStruct(string strConn, string strname, bool blnDBorTable) : this(strConn)
        {
            if (!blnDBorTable)
            {
                _Database = strname;
            }
            else
            {
                _table = strname;
            }

        }

        public DBStruct(string strConn) : this()
        {
            _ConnectionString = strConn;
        }

        public void GetDatabaseStructure()
        {
        }

        /// <summary>
        /// Returns a DataSet with tables TABLES, COLUMNS, PRIMARYTABLES and FOREIGNKEYCOLUMNS,
        /// keyed by integers generated here rather than by database ids. The steps must run in this
        /// order, because each later table's keys are looked up from keys already assigned to the
        /// table before it. The relations come last because adding them checks the data already
        /// present.
        /// </summary>
        public DataSet GetTableStructure()
        {
            Database dbSql = new SqlDatabase(this._ConnectionString);

            string[] strArrayCommands = new string[4];

            // Lists table and view names alphabetically, which fixes the TableID numbering below;
            // the zero flag columns and the empty TableAlias come back as ordinary editable
            // columns of the result.
            strArrayCommands[0] = "SELECT	TABLE_NAME, " +
                                          "0 as CREATE_INSERT, " +
                                          "0 as CREATE_UPDATE, " +
                                          "0 as CREATE_SELECT, " +
                                          "0 as CREATE_SELECT_SINGLE, " +
                                          "0 as CREATE_DELETE, " +
                                          "'' as TableAlias " +
                                "FROM	INFORMATION_SCHEMA.TABLES ORDER BY TABLE_NAME;";

            // One row per column, repeated for each foreign key the column takes part in, with
            // type details. ISPRIMARY and ISFOREIGN are 1 when the column belongs to a primary or
            // foreign key constraint, and IDENTITYCOLUMN comes from columnproperty.
            // CONSTRAINT_NAME holds the foreign key name or, without one, built text: Order.Note
            // gives 'NO CONSTRAINTS FOR OrderNote'. Rows are ordered by ORDINAL_POSITION across
            // all tables, so every table's first column comes before any second column, and
            // sysdiagrams is excluded.
            strArrayCommands[1] = "SELECT	DISTINCT " +
                                  "     INFORMATION_SCHEMA.COLUMNS.TABLE_NAME, " +
                                  "     INFORMATION_SCHEMA.COLUMNS.COLUMN_NAME, " +
                                  "     DATA_TYPE, " +
                                  "     ORDINAL_POSITION, " +
                                  "     IS_NULLABLE, " +
                                  "     CHARACTER_MAXIMUM_LENGTH, " +
                                  "     NUMERIC_PRECISION, " +
                                  "     NUMERIC_SCALE, " +
                                  "     ISPRIMARY = CASE WHEN PC.CONSTRAINT_TYPE = 'PRIMARY KEY' THEN 1 ELSE 0 END, " +
                                  "     ISFOREIGN = CASE WHEN TC.CONSTRAINT_TYPE = 'FOREIGN KEY' THEN 1 ELSE 0 END, " +
                                  "	    1 AS INCLUDEINGETSINGLE, " +
                                  "	    1 as INCLUDEINGETALL, " +
                                  "     IDENTITYCOLUMN = columnproperty(object_id(quotename(TABLE_SCHEMA) + '.' + quotename(INFORMATION_SCHEMA.COLUMNS.TABLE_NAME)), INFORMATION_SCHEMA.COLUMNS.COLUMN_NAME, 'IsIdentity'), " +
                                  "     ISNULL(TC.CONSTRAINT_NAME, 'NO CONSTRAINTS FOR ' + INFORMATION_SCHEMA.COLUMNS.TABLE_NAME + INFORMATION_SCHEMA.COLUMNS.COLUMN_NAME) as CONSTRAINT_NAME, " +
                                  "     '' as DEFAULT_VALUE, " +
                                  "     '' as COLUMN_ALIAS " +
                                  "FROM	INFORMATION_SCHEMA.COLUMNS " +
                                  "     LEFT OUTER JOIN (SELECT	TC.TABLE_NAME, " +
                                  "                               COLUMN_NAME, " +
                                  "                               CONSTRAINT_TYPE, " +
                                  "                               CCU.CONSTRAINT_NAME " +
                                  "                      FROM     INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE CCU " +
                                  "                               JOIN INFORMATION_SCHEMA.TABLE_CONSTRAINTS TC ON CCU.CONSTRAINT_NAME = TC.CONSTRAINT_NAME " +
                                  "                     WHERE    CONSTRAINT_TYPE = 'FOREIGN KEY') TC ON INFORMATION_SCHEMA.COLUMNS.COLUMN_NAME = TC.COLUMN_NAME AND " +
                                  "                                                                     INFORMATION_SCHEMA.COLUMNS.TABLE_NAME = TC.TABLE_NAME " +
                                  " left outer join (SELECT	TC.TABLE_NAME, " +
                                  "                               COLUMN_NAME, " +
                                  "                               CONSTRAINT_TYPE, " +
                                  "                               CCU.CONSTRAINT_NAME " +
                                  "                      FROM     INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE CCU " +
                                  "                               JOIN INFORMATION_SCHEMA.TABLE_CONSTRAINTS TC ON CCU.CONSTRAINT_NAME = TC.CONSTRAINT_NAME " +
                                  "                     WHERE    CONSTRAINT_TYPE = 'PRIMARY KEY') pc ON INFORMATION_SCHEMA.COLUMNS.COLUMN_NAME = pc.COLUMN_NAME AND " +
                                  "                                                                     INFORMATION_SCHEMA.COLUMNS.TABLE_NAME = pc.TABLE_NAME " +
                                  "WHERE    INFORMATION_SCHEMA.COLUMNS.TABLE_NAME <> 'sysdiagrams' " +
                            "ORDER BY	INFORMATION_SCHEMA.COLUMNS.ORDINAL_POSITION;";
            // One row per foreign key column: the table holding the referenced unique or primary
            // key, the referencing column and the constraint name. The join to COLUMNS multiplies
            // rows by the referenced table's column count, and DISTINCT collapses them back.
            strArrayCommands[2] =   "SELECT	DISTINCT " +
                                    "     PRIMARYTABLE =  CCU.TABLE_NAME, " +
                                    "     FOREIGNCOLUMN = CCU1.COLUMN_NAME, " +
                                    "     RC.CONSTRAINT_NAME, " +
                                    "	  '' as TableAlias " +
                                    "FROM	INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS RC " +
                                      "   JOIN INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE CCU ON RC.UNIQUE_CONSTRAINT_NAME = CCU.CONSTRAINT_NAME " +
                                  " JOIN INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE CCU1 ON RC.CONSTRAINT_NAME = CCU1.CONSTRAINT_NAME " +
                                  " JOIN (SELECT	* FROM INFORMATION_SCHEMA.COLUMNS) C ON CCU.TABLE_NAME = C.TABLE_NAME;";

            // Same joins, but this query keeps C.COLUMN_NAME, so each foreign key column repeats
            // once per column of the referenced table. Example: Order.CustomerId referencing
            // Customer, whose columns are Id and Name, yields two rows that differ only in
            // COLUMN_NAME.
            strArrayCommands[3] =   "SELECT	DISTINCT " +
                                    "     PRIMARYTABLE =  CCU.TABLE_NAME, " +
                                    "     FOREIGNCOLUMN = CCU1.COLUMN_NAME, " +
                                    "     RC.CONSTRAINT_NAME, " +
                                    "     C.COLUMN_NAME, " +
                                    "	  1 as INCLUDEINGETSINGLE, " +
                                    "	  1 as INCLUDEINGETALL, " +
                                    "	  '' as COLUMN_ALIAS " +
                                    "FROM	INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS RC " +
                                    "            JOIN INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE CCU ON RC.UNIQUE_CONSTRAINT_NAME = CCU.CONSTRAINT_NAME " +
                                    "            JOIN INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE CCU1 ON RC.CONSTRAINT_NAME = CCU1.CONSTRAINT_NAME " +
                                    "            JOIN (SELECT	* FROM INFORMATION_SCHEMA.COLUMNS) C ON CCU.TABLE_NAME = C.TABLE_NAME;";

            // Each command ends with a semicolon, so the space-joined text runs as one batch and
            // comes back as four result tables in command order; the renames and every index below
            // rely on that order.
            string strQuery = string.Join(" ", strArrayCommands);

            DataSet dataSet = dbSql.ExecuteDataSet(CommandType.Text, strQuery);
            dataSet.Tables[0].TableName = "TABLES";
            dataSet.Tables[1].TableName = "COLUMNS";
            dataSet.Tables[2].TableName = "PRIMARYTABLES";
            dataSet.Tables[3].TableName = "FOREIGNKEYCOLUMNS";

            // Adding the column leaves it DBNull in each row until the loop fills it.
            DataColumn column = new DataColumn();
            column.ColumnName = "TableID";
            column.DataType = Type.GetType("System.Int32");
            dataSet.Tables[0].Columns.Add(column);

            // TableID counts from 1 in the alphabetical order of the first query, so Customer gets
            // 1 and Order gets 2.
            int intNextID = 1;
            foreach (DataRow row in dataSet.Tables[0].Rows)
            {
                // populate table key
                row["TableID"] = intNextID;
                intNextID = intNextID + 1;
            }

            // populate column key
            column = new DataColumn();
            column.ColumnName = "TableID";
            column.DataType = Type.GetType("System.Int32");
            dataSet.Tables[1].Columns.Add(column);

            column = new DataColumn();
            column.ColumnName = "ColumnID";
            column.DataType = Type.GetType("System.Int32");
            dataSet.Tables[1].Columns.Add(column);

            // ColumnID counts from 1 in result order, so because of the ORDINAL_POSITION sort the
            // IDs interleave across tables instead of running table by table.
            intNextID = 1;
            foreach (DataRow row in dataSet.Tables[1].Rows)
            {
                // populate table key
                DataView dvTables = new DataView(dataSet.Tables[0]);
                // Doubling single quotes keeps a name like O'Brien a valid literal inside the
                // RowFilter expression.
                dvTables.RowFilter = "TABLE_NAME = '" + row["TABLE_NAME"].ToString().Replace("'", "''") + "'";

                // TableID is copied from the TABLES row with the same name; a column whose table
                // is absent from TABLES leaves the view empty, and indexing it throws.
                row["TableID"] = dvTables[0]["TableID"];
                row["ColumnID"] = intNextID;
                intNextID = intNextID + 1;
            }

            // foreign primary table
            column = new DataColumn();
            // ParentTableID is a running number per PRIMARYTABLES row, not a TABLES id; being
            // unique, it can serve as this table's primary key and as the parent key of
            // FOREIGNKEYCOLUMNS.
            column.ColumnName = "ParentTableID";
            column.DataType = Type.GetType("System.Int32");
            dataSet.Tables[2].Columns.Add(column);

            // foreign primary column
            column = new DataColumn();
            column.ColumnName = "ColumnID";
            column.DataType = Type.GetType("System.Int32");
            dataSet.Tables[2].Columns.Add(column);

            intNextID = 1;
            foreach (DataRow row in dataSet.Tables[2].Rows)
            {
                // The lookup matches on constraint name plus column name, because a column name
                // alone repeats across tables and a constraint name alone covers every column of a
                // composite key.
                DataView dvColumns = new DataView(dataSet.Tables[1]);
                // get foreign column id
                dvColumns.RowFilter = "CONSTRAINT_NAME = '" + row["CONSTRAINT_NAME"].ToString().Replace("'", "''") + "' AND COLUMN_NAME = '" + row["FOREIGNCOLUMN"].ToString().Replace("'", "''") + "'";

                // Without a match ColumnID stays DBNull, and the FK_FOREIGNKEY_TABLES constraint
                // accepts a null child value.
                if (dvColumns.Count > 0)
                {
                    row["ColumnID"] = dvColumns[0]["ColumnID"];
                }

                // generate parent table id
                row["ParentTableID"] = intNextID;
                
                intNextID = intNextID + 1;
            }

            // add parent tableid to foreign keys table
            column = new DataColumn();
            column.ColumnName = "ParentTableID";
            column.DataType = Type.GetType("System.Int32");
            dataSet.Tables[3].Columns.Add(column);

            // Each row takes ParentTableID from the first PRIMARYTABLES row with the same
            // constraint and referencing column; an unmatched row keeps DBNull.
            foreach (DataRow row in dataSet.Tables[3].Rows)
            {
                DataView dvPrimaryTables = new DataView(dataSet.Tables[2]);
                dvPrimaryTables.RowFilter = "CONSTRAINT_NAME = '" + row["CONSTRAINT_NAME"].ToString().Replace("'", "''") + "' AND FOREIGNCOLUMN = '" + row["FOREIGNCOLUMN"].ToString().Replace("'", "''") + "'";
                if (dvPrimaryTables.Count > 0)
                {
                    // poulate parent table id
                    row["ParentTableID"] = dvPrimaryTables[0]["ParentTableID"];
                }
            }

            // FOREIGNKEYCOLUMNS gets no primary key because it holds several rows per
            // ParentTableID.
            dataSet.Tables[0].PrimaryKey = new DataColumn[] { dataSet.Tables[0].Columns["TableID"] };
            dataSet.Tables[1].PrimaryKey = new DataColumn[] { dataSet.Tables[1].Columns["ColumnID"] };
            dataSet.Tables[2].PrimaryKey = new DataColumn[] { dataSet.Tables[2].Columns["ParentTableID"] };

            // Relations.Add also creates a unique constraint on the parent column and a foreign
            // key constraint on the child column, and it checks the existing rows. Every non-null
            // child value must already exist in the parent, which is why the relations are added
            // only after all IDs are filled.
            dataSet.Relations.Add("FK_COLUMN_TABLES",
                        dataSet.Tables[0].Columns["TableID"],
                        dataSet.Tables[1].Columns["TableID"]);

            // Links each PRIMARYTABLES row to the COLUMNS row of its referencing column through
            // ColumnID.
            dataSet.Relations.Add("FK_FOREIGNKEY_TABLES",
                        dataSet.Tables[1].Columns["ColumnID"],
                        dataSet.Tables[2].Columns["ColumnID"]);

            // Groups the referenced table's column rows under the PRIMARYTABLES row they were
            // matched to.
            dataSet.Relations.Add("FK_FOREIGNKEY_COLUMNS",
                        dataSet.Tables[2].Columns["ParentTableID"],
                        dataSet.Tables[3].Columns["ParentTableID"]);

            return dataSet;
        }

        /// <summary>
        /// Returns one result table, left with its default name, that pairs each column of the
        /// named foreign key with the referenced key column at the same ORDINAL_POSITION, sorted by
        /// that position. For a composite key (A, B) referencing (X, Y) it yields A with X, then B
        /// with Y.
        /// </summary>
        public DataSet GetParentKeyInformation(string strForeignKeyConstraint)
        {
            Database dbSql = new SqlDatabase(this._ConnectionString);

            DataSet dsPrimaryConstraint;
            string strQueryCommand;
            string[] strPrimaryKeyParentConstraint = new string[5];

            // Referencing side: the key columns of the named foreign key, each with its position
            // within that constraint.
            strPrimaryKeyParentConstraint[0] = "SELECT	ForeignKeyTable.TABLE_NAME ForeignKeyTable, ForeignKeyTable.COLUMN_NAME ForeignKeyColumn, PrimaryKeyTable.TABLE_NAME PrimaryKeyTable, PrimaryKeyTable.COLUMN_NAME PrimaryKeyColumn " +
                                              "FROM	(SELECT	TABLE_NAME, " +
                                               "               COLUMN_NAME, " +
                                               "               ORDINAL_POSITION " +
                                               "        FROM	INFORMATION_SCHEMA.KEY_COLUMN_USAGE KCU JOIN INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS RC ON " +
                                               "                    KCU.CONSTRAINT_NAME = RC.CONSTRAINT_NAME " +
                                               " WHERE	KCU.CONSTRAINT_NAME = ";

            strPrimaryKeyParentConstraint[1] = "@ForeignKeyConstraint";

            // Referenced side: the key columns of the unique or primary key that the same foreign
            // key points to, found through UNIQUE_CONSTRAINT_NAME.
            strPrimaryKeyParentConstraint[2] =  " ) ForeignKeyTable " +
                                                "                    Join ( SELECT	TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION " +
                                                " FROM	INFORMATION_SCHEMA.KEY_COLUMN_USAGE KCU JOIN INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS RC ON " +
                                                "                    KCU.CONSTRAINT_NAME = RC.UNIQUE_CONSTRAINT_NAME " +
                                                " WHERE	RC.CONSTRAINT_NAME = ";

            strPrimaryKeyParentConstraint[3] = "@ForeignKeyConstraint";

            // Joining on position pairs the two sides one to one, so a key of N columns gives N
            // rows.
            strPrimaryKeyParentConstraint[4] = " ) PrimaryKeyTable " +
                                                " ON " +
                                                "                     ForeignKeyTable.Ordinal_Position = PrimaryKeyTable.Ordinal_Position  " +
                                                " ORDER BY PrimaryKeyTable.Ordinal_Position ";


            // The fragments are joined with no separator, and both parameter markers are the same
            // @ForeignKeyConstraint, so a single bound value filters both subqueries.
            strQueryCommand = String.Join("", strPrimaryKeyParentConstraint);

            DbCommand command = dbSql.GetSqlStringCommand(strQueryCommand);
            // The value is bound as a parameter rather than concatenated, so quotes in a
            // constraint name need no escaping; ?? sends an empty string when the argument is
            // null.
            dbSql.AddInParameter(command, "@ForeignKeyConstraint", DbType.String, strForeignKeyConstraint ?? string.Empty);

            dsPrimaryConstraint = dbSql.ExecuteDataSet(command);

            return dsPrimaryConstraint;
        }

        /// <summary>
        /// Returns table users (name and principal_id) and table permissions, a grid of five rows
        /// per user with grant, withgrant and deny all false. The grid is built in memory; nothing
        /// is read from the server's granted permissions.
        /// </summary>
        public DataSet GetUserInformation()
        {
            Database dbSql = new SqlDatabase(this._ConnectionString);

            // Principals whose principal_id is in this fixed list are left out of users and
            // therefore get no permission rows.
            string strQuery = "SELECT name, principal_id " +
                                  "FROM sys.database_principals " +
                                  "Where principal_id not in (1, 3, 4, 16384, 16385, 16386, 16387, 16389, 16390, 16391, 16392, 16393)";

            DataSet dataSet = dbSql.ExecuteDataSet(CommandType.Text, strQuery);
            dataSet.Tables[0].TableName = "users";

            // The table is built by hand with a principal_id column typed Int32, because a
            // DataRelation needs parent and child columns of the same type.
            DataTable dtPermission = new DataTable();

            dtPermission.TableName = "permissions";

            // generate permission columns
            DataColumn column = new DataColumn();
            column.ColumnName = "principal_id";
            column.DataType = Type.GetType("System.Int32");
            dtPermission.Columns.Add(column);

            column = new DataColumn();
            column.ColumnName = "permission";
            column.DataType = Type.GetType("System.String");
            dtPermission.Columns.Add(column);

            column = new DataColumn();
            column.ColumnName = "grant";
            column.DataType = Type.GetType("System.Boolean");
            dtPermission.Columns.Add(column);

            column = new DataColumn();
            column.ColumnName = "withgrant";
            column.DataType = Type.GetType("System.Boolean");
            dtPermission.Columns.Add(column);

            column = new DataColumn();
            column.ColumnName = "deny";
            column.DataType = Type.GetType("System.Boolean");
            dtPermission.Columns.Add(column);

            dataSet.Tables.Add(dtPermission);

            // The unique parent key is needed before the relation can be added. This
            // FK_COLUMN_TABLES belongs to a different DataSet from the one in GetTableStructure,
            // so the names do not clash.
            dataSet.Tables[0].PrimaryKey = new DataColumn[] { dataSet.Tables[0].Columns["principal_id"] };

            // The relation exists before any permission row is added, so each Rows.Add below is
            // checked against users; the principal_id copied from a user row always has its
            // parent.
            dataSet.Relations.Add("FK_COLUMN_TABLES",
            dataSet.Tables[0].Columns["principal_id"],
            dataSet.Tables[1].Columns["principal_id"]);
            DataRow row;

            // Five rows per user in fixed order: Alter, Control, Execute, Take Ownership and View
            // Definition, so three users give fifteen rows.
            foreach(DataRow userRow in dataSet.Tables[0].Rows)
            {
                // populate the permissions table
                row = dataSet.Tables[1].NewRow();

                row["principal_id"] = userRow["principal_id"];
                row["permission"] = "Alter";
                row["grant"] = false;
                row["withgrant"] = false;
                row["deny"] = false;
                dataSet.Tables[1].Rows.Add(row);

                row = dataSet.Tables[1].NewRow();
                row["principal_id"] = userRow["principal_id"];
                row["permission"] = "Control";
                row["grant"] = false;
                row["withgrant"] = false;
                row["deny"] = false;
                dataSet.Tables[1].Rows.Add(row);

                row = dataSet.Tables[1].NewRow();
                row["principal_id"] = userRow["principal_id"];
                row["permission"] = "Execute";
                row["grant"] = false;
                row["withgrant"] = false;
                row["deny"] = false;
                dataSet.Tables[1].Rows.Add(row);

                row = dataSet.Tables[1].NewRow();
                row["principal_id"] = userRow["principal_id"];
                row["permission"] = "Take Ownership";
                row["grant"] = false;
                row["withgrant"] = false;
                row["deny"] = false;
                dataSet.Tables[1].Rows.Add(row);

                row = dataSet.Tables[1].NewRow();
                row["principal_id"] = userRow["principal_id"];
                row["permission"] = "View Definition";
                row["grant"] = false;
                row["withgrant"] = false;
                row["deny"] = false;
                dataSet.Tables[1].Rows.Add(row);
            }

            return dataSet;
        }
    }
}
