/*
 * Tests DBStruct against a live database: each test builds a DBStruct from the shared connection
 * string, calls one method and checks the returned DataSet's table names, column order, row values
 * and relations. The connection string uses SQL Server keys, and Database maps them to a
 * PostgreSQL connection.
 */
using System;
using System.Data;
using System.Linq;
using braneRia.DBStructure;
using Xunit;

namespace braneRia.DBStructure.Tests
{
    /// <summary>Runs against the database that stubs/postgres.sh makes from tests/schema.sql.</summary>
    public class DBStructTests
    {
        /// <summary>
        /// Only Database and server are given, so the port comes from PGPORT (default 5432) and the
        /// user and password from PGUSER and PGPASSWORD, with the user falling back to postgres.
        /// </summary>
        private static readonly string Connection =
            "Database=" + (Environment.GetEnvironmentVariable("SPGEN_TEST_DB") ?? "spgen_test") +
            ";server='" + (Environment.GetEnvironmentVariable("PGHOST") ?? "localhost") + "';";

        [Fact]
        public void GetTableStructure()
        {
            DataSet ds = new DBStruct(Connection).GetTableStructure();

            Assert.Equal(new[] { "TABLES", "COLUMNS", "PRIMARYTABLES", "FOREIGNKEYCOLUMNS" }, ds.Tables.Cast<DataTable>().Select(t => t.TableName));
            Assert.Equal(new[] { "customers", "order_lines", "orders", "shipments" }, ds.Tables["TABLES"].Rows.Cast<DataRow>().Select(r => (string)r["TABLE_NAME"]));
            // IDs follow the name order, so orders is 3, as checked on order_id below.
            Assert.Equal(new[] { 1, 2, 3, 4 }, ds.Tables["TABLES"].Rows.Cast<DataRow>().Select(r => (int)r["TableID"]));
            // The mixed case of TableAlias and TableID survives only because ExecuteDataSet
            // renames result columns as the query spells them; PostgreSQL folds unquoted aliases
            // to lower case.
            Assert.Equal(new[] { "TABLE_NAME", "CREATE_INSERT", "CREATE_UPDATE", "CREATE_SELECT", "CREATE_SELECT_SINGLE", "CREATE_DELETE", "TableAlias", "TableID" },
                ds.Tables["TABLES"].Columns.Cast<DataColumn>().Select(c => c.ColumnName));

            // Single throws unless exactly one column matches the table and column pair.
            DataRow Column(string table, string column) =>
                ds.Tables["COLUMNS"].Select("TABLE_NAME = '" + table + "' AND COLUMN_NAME = '" + column + "'").Single();
            DataRow orderId = Column("orders", "order_id");
            // Assert.Equal compares boxed values here, so these flags must come back as Int32; a
            // long or short 1 would fail.
            Assert.Equal(1, orderId["ISPRIMARY"]);
            Assert.Equal(0, orderId["ISFOREIGN"]);
            Assert.Equal(1, orderId["IDENTITYCOLUMN"]);
            // A column with no constraint gets a made-up name that joins table and column with no
            // separator, e.g. orders + order_id.
            Assert.Equal("NO CONSTRAINTS FOR ordersorder_id", orderId["CONSTRAINT_NAME"]);
            Assert.Equal(3, orderId["TableID"]);
            DataRow customerId = Column("orders", "customer_id");
            Assert.Equal(1, customerId["ISFOREIGN"]);
            Assert.Equal(0, customerId["IDENTITYCOLUMN"]);
            Assert.Equal("fk_orders_customers", customerId["CONSTRAINT_NAME"]);
            Assert.Equal("int", customerId["DATA_TYPE"]);
            DataRow name = Column("customers", "name");
            Assert.Equal("varchar", name["DATA_TYPE"]);
            Assert.Equal(50, name["CHARACTER_MAXIMUM_LENGTH"]);
            Assert.Equal("decimal", Column("customers", "credit")["DATA_TYPE"]);
            Assert.Equal("datetime", Column("orders", "order_date")["DATA_TYPE"]);
            // Fourteen columns across the four tables.
            Assert.Equal(14, ds.Tables["COLUMNS"].Rows.Count);
            // The tables' own views are left unfiltered for the callers that bind to them.
            Assert.All(ds.Tables.Cast<DataTable>(), t => Assert.Equal(t.Rows.Count, t.DefaultView.Count));

            DataRow parent = ds.Tables["PRIMARYTABLES"].Select("CONSTRAINT_NAME = 'fk_orders_customers'").Single();
            Assert.Equal("customers", parent["PRIMARYTABLE"]);
            Assert.Equal("customer_id", parent["FOREIGNCOLUMN"]);
            Assert.Equal(customerId["ColumnID"], parent["ColumnID"]);
            // The composite key yields one row per column pair, so two.
            Assert.Equal(2, ds.Tables["PRIMARYTABLES"].Select("CONSTRAINT_NAME = 'fk_shipments_order_lines'").Length);
            DataRow[] parentColumns = ds.Tables["FOREIGNKEYCOLUMNS"].Select("CONSTRAINT_NAME = 'fk_orders_customers'");
            // All columns of the parent table are listed, not just key columns; they are sorted
            // because row order is not checked.
            Assert.Equal(new[] { "credit", "customer_id", "name" }, parentColumns.Select(r => (string)r["COLUMN_NAME"]).OrderBy(n => n));
            Assert.All(parentColumns, r => Assert.Equal(parent["ParentTableID"], r["ParentTableID"]));

            Assert.Equal(new[] { "FK_COLUMN_TABLES", "FK_FOREIGNKEY_TABLES", "FK_FOREIGNKEY_COLUMNS" }, ds.Relations.Cast<DataRelation>().Select(r => r.RelationName));
            // FK_FOREIGNKEY_TABLES runs from a COLUMNS row to its PRIMARYTABLES row.
            Assert.Equal(parent, customerId.GetChildRows("FK_FOREIGNKEY_TABLES").Single());
        }

        [Fact]
        public void GetParentKeyInformation()
        {
            var dbStruct = new DBStruct(Connection);
            // Pairs must come back in key column order.
            DataTable pairs = dbStruct.GetParentKeyInformation("fk_shipments_order_lines").Tables[0];

            Assert.Equal(new[] { "ForeignKeyTable", "ForeignKeyColumn", "PrimaryKeyTable", "PrimaryKeyColumn" }, pairs.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
            Assert.Equal(new[] { "shipments.order_id=order_lines.order_id", "shipments.line_no=order_lines.line_no" },
                pairs.Rows.Cast<DataRow>().Select(r => r["ForeignKeyTable"] + "." + r["ForeignKeyColumn"] + "=" + r["PrimaryKeyTable"] + "." + r["PrimaryKeyColumn"]));
            // An unknown key name yields an empty table rather than an error.
            Assert.Empty(dbStruct.GetParentKeyInformation("no_such_key").Tables[0].Rows);
        }

        [Fact]
        public void GetUserInformation()
        {
            DataSet ds = new DBStruct(Connection).GetUserInformation();

            DataRow role = ds.Tables["users"].Select("name = 'report_reader'").Single();
            // In this DataSet, FK_COLUMN_TABLES links users to their permissions.
            DataRow[] permissions = role.GetChildRows("FK_COLUMN_TABLES");
            Assert.Equal(new[] { "Alter", "Control", "Execute", "Take Ownership", "View Definition" }, permissions.Select(r => (string)r["permission"]));
            Assert.All(ds.Tables["permissions"].Rows.Cast<DataRow>(), r => Assert.False((bool)r["grant"] || (bool)r["withgrant"] || (bool)r["deny"]));
            // Each user has exactly five permission rows.
            Assert.Equal(5 * ds.Tables["users"].Rows.Count, ds.Tables["permissions"].Rows.Count);
            // The dbo user is left out of the results.
            Assert.Empty(ds.Tables["users"].Select("name = 'dbo'"));
        }
    }
}
