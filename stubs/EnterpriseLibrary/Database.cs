// Stand-in for Enterprise Library Data's Database and SqlDatabase: the members DBStruct calls.
// It takes a SQL Server connection string and sends the project's T-SQL to PostgreSQL through
// Npgsql; the database answers SQL Server's catalog queries once stubs/sqlserver_catalog.sql has
// run on it. Only what PostgreSQL cannot parse is rewritten here: a select item written
// "alias = expression", and the case of result column names, which come back as spelt.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Text;
using System.Text.RegularExpressions;
using Npgsql;

namespace Microsoft.Practices.EnterpriseLibrary.Data
{
    public abstract class Database
    {
        private readonly string connectionString;

        protected Database(string connectionString)
        {
            this.connectionString = connectionString;
        }

        public DbCommand GetSqlStringCommand(string query)
        {
            return new NpgsqlCommand(query);
        }

        public void AddInParameter(DbCommand command, string name, DbType dbType, object value)
        {
            DbParameter parameter = command.CreateParameter();
            parameter.ParameterName = name;
            parameter.DbType = dbType;
            parameter.Value = value ?? DBNull.Value;
            command.Parameters.Add(parameter);
        }

        public DataSet ExecuteDataSet(CommandType commandType, string commandText)
        {
            return ExecuteDataSet(new NpgsqlCommand(commandText) { CommandType = commandType });
        }

        public DataSet ExecuteDataSet(DbCommand command)
        {
            var names = new List<string[]>();
            command.CommandText = TSql.Rewrite(command.CommandText, names);
            var dataSet = new DataSet();
            using (var connection = new NpgsqlConnection(PostgresConnectionString(connectionString)))
            {
                command.Connection = connection;
                new NpgsqlDataAdapter((NpgsqlCommand)command).Fill(dataSet);
            }
            for (int t = 0; t < dataSet.Tables.Count && t < names.Count; t++)
            {
                DataColumnCollection columns = dataSet.Tables[t].Columns;
                if (names[t] == null || names[t].Length != columns.Count)
                    continue;
                for (int c = 0; c < columns.Count; c++)
                    if (names[t][c] != null)
                        columns[c].ColumnName = names[t][c];
            }
            return dataSet;
        }

        /// <summary>Maps Database, server, User ID and Password; the rest comes from PGHOST,
        /// PGPORT, PGUSER and PGPASSWORD, or local defaults.</summary>
        private static string PostgresConnectionString(string sqlServerConnectionString)
        {
            var given = new DbConnectionStringBuilder { ConnectionString = sqlServerConnectionString };
            string Get(string environment, string fallback, params string[] keys)
            {
                foreach (string key in keys)
                    if (given.TryGetValue(key, out object value) && value.ToString().Trim() != "")
                        return value.ToString().Trim();
                return Environment.GetEnvironmentVariable(environment) ?? fallback;
            }
            var builder = new NpgsqlConnectionStringBuilder
            {
                Host = Get("PGHOST", "localhost", "server", "data source", "address"),
                Port = int.Parse(Environment.GetEnvironmentVariable("PGPORT") ?? "5432"),
                Database = Get("PGDATABASE", "postgres", "database", "initial catalog"),
                Username = Get("PGUSER", "postgres", "user id", "uid"),
                Password = Get("PGPASSWORD", null, "password", "pwd"),
            };
            return builder.ConnectionString;
        }
    }

    /// <summary>The few T-SQL forms that PostgreSQL does not take.</summary>
    internal static class TSql
    {
        private static readonly Regex AliasFirst = new Regex(@"^\s*([A-Za-z_]\w*)\s*=(?![=<>])\s*(.*?)\s*$", RegexOptions.Singleline);
        private static readonly Regex TrailingName = new Regex(@"(?:^|[\s.])([A-Za-z_]\w*)\s*$");
        private static readonly Regex SelectHead = new Regex(@"^\s*SELECT\s+(?:(?:DISTINCT|ALL)\s+)?", RegexOptions.IgnoreCase);

        /// <summary>Rewrites each statement's top-level select list, and adds to names the
        /// column names that each SELECT statement spells (null where it spells none).</summary>
        public static string Rewrite(string batch, List<string[]> names)
        {
            var result = new StringBuilder();
            foreach (string statement in Split(batch, ';', false))
            {
                Match head = SelectHead.Match(statement);
                if (!head.Success)
                {
                    result.Append(statement);
                    continue;
                }
                int from = FindWord(statement, "FROM", head.Length);
                int end = from < 0 ? statement.Length : from;
                List<string> items = Split(statement.Substring(head.Length, end - head.Length), ',', true);
                var spelt = new string[items.Count];
                for (int i = 0; i < items.Count; i++)
                {
                    Match alias = AliasFirst.Match(items[i]);
                    if (alias.Success)
                    {
                        items[i] = " " + alias.Groups[2].Value + " AS " + alias.Groups[1].Value + " ";
                        spelt[i] = alias.Groups[1].Value;
                    }
                    else if (items[i].Trim().EndsWith("*"))
                    {
                        spelt = null;
                        break;
                    }
                    else
                    {
                        Match name = TrailingName.Match(items[i]);
                        if (name.Success && !name.Groups[1].Value.Equals("END", StringComparison.OrdinalIgnoreCase))
                            spelt[i] = name.Groups[1].Value;
                    }
                }
                names.Add(spelt);
                result.Append(head.Value).Append(string.Join(",", items)).Append(statement.Substring(end));
            }
            return result.ToString();
        }

        /// <summary>Splits text at each separator that stands outside quotes and parentheses; the
        /// separator ends the part before it, or is dropped with dropSeparator.</summary>
        private static List<string> Split(string text, char separator, bool dropSeparator)
        {
            var parts = new List<string>();
            bool[] top = TopLevel(text);
            int start = 0;
            for (int i = 0; i < text.Length; i++)
            {
                if (top[i] && text[i] == separator)
                {
                    parts.Add(text.Substring(start, i - start + (dropSeparator ? 0 : 1)));
                    start = i + 1;
                }
            }
            parts.Add(text.Substring(start));
            return parts;
        }

        /// <summary>The index of a keyword outside quotes and parentheses, or -1.</summary>
        private static int FindWord(string text, string word, int startAt)
        {
            bool[] top = TopLevel(text);
            for (int i = startAt; i + word.Length <= text.Length; i++)
                if (top[i] && string.Compare(text, i, word, 0, word.Length, StringComparison.OrdinalIgnoreCase) == 0
                    && (i == 0 || !IsWordChar(text[i - 1]))
                    && (i + word.Length == text.Length || !IsWordChar(text[i + word.Length])))
                    return i;
            return -1;
        }

        private static bool IsWordChar(char c)
        {
            return char.IsLetterOrDigit(c) || c == '_';
        }

        /// <summary>Marks each position of text that stands outside quotes and parentheses.</summary>
        private static bool[] TopLevel(string text)
        {
            var top = new bool[text.Length];
            int depth = 0;
            char quote = '\0';
            for (int i = 0; i < text.Length; i++)
            {
                char c = text[i];
                if (quote != '\0')
                {
                    if (c == quote) quote = '\0';
                }
                else if (c == '\'' || c == '"') quote = c;
                else if (c == '[') quote = ']';
                else if (c == '(') depth++;
                else if (c == ')') depth--;
                else top[i] = depth == 0;
            }
            return top;
        }
    }
}
