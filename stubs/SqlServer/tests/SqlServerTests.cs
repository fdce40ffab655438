using System;
using System.Data;
using System.Data.SqlClient;
using Xunit;

namespace SqlServerStub.Tests
{
    // Runs against the stand-in that stubs/setup-test-services.sh starts (port in SQLSTUB_PORT).
    public class SqlServerTests
    {
        static string Server { get { return "127.0.0.1," + (Environment.GetEnvironmentVariable("SQLSTUB_PORT") ?? "1433"); } }

        static SqlConnection Open(string db)
        {
            var c = new SqlConnection("Data Source=" + Server + ";Initial Catalog=" + db + ";User ID=sa;Password=x;Pooling=false");
            c.Open();
            return c;
        }

        static int Exec(SqlConnection c, string sql)
        {
            using (var cmd = new SqlCommand(sql, c)) return cmd.ExecuteNonQuery();
        }

        static string NewDatabase()
        {
            string db = "T" + Guid.NewGuid().ToString("N").Substring(0, 8);
            using (var c = Open("master")) Exec(c, "CREATE DATABASE [" + db + "]");
            return db;
        }

        [Fact]
        public void TableProcedureParametersReaderAndDataSet()
        {
            using (var c = Open(NewDatabase()))
            {
                Exec(c, "CREATE TABLE [dbo].[tblContact] ([ContactUC] [int] IDENTITY (1, 1) NOT NULL, [Name] [nvarchar] (50) NULL, " +
                        "[Born] [datetime] NULL, [Active] [bit] NOT NULL DEFAULT (1), [Balance] [money] NULL, CONSTRAINT [PK_tblContact] PRIMARY KEY CLUSTERED ([ContactUC]))");
                Exec(c, "CREATE PROCEDURE dbo.usp_AddContact @Name nvarchar(50), @Born datetime, @NewUC int OUTPUT AS\r\n" +
                        "SET NOCOUNT ON\r\nIF EXISTS (SELECT * FROM tblContact WHERE Name = @Name) BEGIN RAISERROR('Contact %s exists', 16, 1, @Name) RETURN 1 END\r\n" +
                        "INSERT INTO tblContact (Name, Born, Balance) VALUES (@Name, @Born, 12.5)\r\nSET @NewUC = SCOPE_IDENTITY()\r\nRETURN 0");
                using (var cmd = new SqlCommand("usp_AddContact", c) { CommandType = CommandType.StoredProcedure })
                {
                    cmd.Parameters.Add("@Name", SqlDbType.NVarChar, 50).Value = "Ann O'Hara";
                    cmd.Parameters.Add("@Born", SqlDbType.DateTime).Value = new DateTime(1970, 5, 17, 8, 30, 0);
                    var uc = cmd.Parameters.Add("@NewUC", SqlDbType.Int); uc.Direction = ParameterDirection.Output;
                    var rc = cmd.Parameters.Add("@RC", SqlDbType.Int); rc.Direction = ParameterDirection.ReturnValue;
                    cmd.ExecuteNonQuery();
                    Assert.Equal(1, uc.Value);
                    Assert.Equal(0, rc.Value);
                }
                using (var cmd = new SqlCommand("SELECT Name + N' (' + CONVERT(varchar(10), Born, 101) + ')' AS Label, Born, Active FROM tblContact WHERE Name LIKE @p", c))
                {
                    cmd.Parameters.AddWithValue("@p", "ann%");
                    using (var rd = cmd.ExecuteReader())
                    {
                        Assert.True(rd.Read());
                        Assert.Equal("Ann O'Hara (05/17/1970)", rd.GetString(0));
                        Assert.Equal(new DateTime(1970, 5, 17, 8, 30, 0), rd.GetDateTime(1));
                        Assert.True(rd.GetBoolean(2));
                    }
                }
                var ds = new DataSet();
                new SqlDataAdapter("SELECT * FROM tblContact", c).Fill(ds, "Contacts");
                var t = ds.Tables["Contacts"];
                Assert.Equal(typeof(int), t.Columns["ContactUC"].DataType);
                Assert.Equal(typeof(DateTime), t.Columns["Born"].DataType);
                Assert.Equal(typeof(bool), t.Columns["Active"].DataType);
                Assert.Equal(typeof(decimal), t.Columns["Balance"].DataType);
                Assert.Equal(12.5m, t.Rows[0]["Balance"]);
            }
        }

        [Fact]
        public void ProcedureTextIsInterpretedAtExec()
        {
            using (var c = Open(NewDatabase()))
            {
                Exec(c, "CREATE TABLE tblN (N int NULL)");
                Exec(c, "CREATE PROCEDURE usp_Fill @Upto int, @Msg varchar(100) OUTPUT AS\r\nSET NOCOUNT ON\r\nDECLARE @i int\r\nSET @i = 0\r\n" +
                        "CREATE TABLE #t (N int)\r\nWHILE @i < @Upto BEGIN SET @i = @i + 1 IF @i = 2 CONTINUE INSERT INTO #t VALUES (@i) END\r\n" +
                        "INSERT INTO tblN SELECT N FROM #t\r\nSELECT @Msg = 'rows ' + CAST(COUNT(*) AS varchar(10)) FROM tblN\r\n" +
                        "BEGIN TRY EXEC ('SELECT * FROM tblNone') END TRY BEGIN CATCH SET @Msg = @Msg + ', ' + ERROR_MESSAGE() END CATCH\r\nRETURN @i");
                using (var cmd = new SqlCommand("DECLARE @m varchar(100), @rc int EXEC @rc = dbo.usp_Fill 3, @m OUTPUT SELECT @m, @rc, " +
                                                "(SELECT COUNT(*) FROM sysobjects WHERE name LIKE '#%')", c))
                using (var rd = cmd.ExecuteReader())
                {
                    Assert.True(rd.Read());
                    Assert.Equal("rows 2, Invalid object name 'tblNone'.", rd.GetString(0));
                    Assert.Equal(3, rd.GetInt32(1));
                    Assert.Equal(0, rd.GetInt32(2));
                }
                var e = Assert.Throws<SqlException>(() => Exec(c, "EXEC usp_Fill"));
                Assert.Equal("Procedure or function 'usp_Fill' expects parameter '@Upto', which was not supplied.", e.Errors[0].Message);
            }
        }

        [Fact]
        public void FillSchemaGivesKeysAndTypes()
        {
            using (var c = Open(NewDatabase()))
            {
                Exec(c, "CREATE TABLE tblP ([PUC] [int] IDENTITY (1, 1) NOT NULL PRIMARY KEY, [Price] [decimal](18, 2) NULL, [Listed] [datetime] NULL)");
                Exec(c, "CREATE VIEW vwP AS SELECT PUC, Price * 2 AS Twice, DATEADD(month, 1, Listed) AS Due FROM dbo.tblP");
                Exec(c, "INSERT INTO tblP (Price, Listed) VALUES (10.25, '12/14/2026')");
                var ds = new DataSet();
                var da = new SqlDataAdapter("SELECT * FROM tblP WHERE Listed >= '2026-12-14'", c);
                da.FillSchema(ds, SchemaType.Source, "P");
                da.Fill(ds, "P");
                var t = ds.Tables["P"];
                Assert.Equal("PUC", t.PrimaryKey[0].ColumnName);
                Assert.True(t.Columns["PUC"].AutoIncrement);
                Assert.Equal(1, t.Rows.Count);
                Assert.Equal(10.25m, t.Rows.Find(1)["Price"]);
                var v = new DataTable();
                new SqlDataAdapter("SELECT Twice, Due FROM vwP", c).Fill(v);
                Assert.Equal(20.5m, v.Rows[0]["Twice"]);
                Assert.Equal(new DateTime(2027, 1, 14), v.Rows[0]["Due"]);
            }
        }

        [Fact]
        public void FailedRequestLeavesNoFmtOnlyNorTransaction()
        {
            string db = NewDatabase();
            using (var c = Open(db))
            using (var other = Open(db))
            {
                Exec(c, "CREATE TABLE tblQ (Q int NOT NULL PRIMARY KEY)");
                Exec(c, "INSERT INTO tblQ VALUES (1)");
                Assert.Throws<SqlException>(() => new SqlDataAdapter("SELECT Nope FROM tblQ", c).FillSchema(new DataSet(), SchemaType.Source));
                Assert.Equal(1, (int)new SqlCommand("SELECT COUNT(*) FROM tblQ", c).ExecuteScalar());
                Assert.Throws<SqlException>(() => Exec(c, "BEGIN TRAN INSERT INTO tblQ VALUES (2) INSERT INTO tblQ VALUES (1) COMMIT"));
                Assert.Equal(1, Exec(other, "INSERT INTO tblQ VALUES (3)"));
                Assert.Equal(2, (int)new SqlCommand("SELECT COUNT(*) FROM tblQ", c).ExecuteScalar());
            }
        }

        [Fact]
        public void BadStatementGivesServerMessage()
        {
            using (var c = Open("master"))
            {
                var e = Assert.Throws<SqlException>(() => Exec(c, "SELECT * FROM tblMissing"));
                Assert.Equal("Invalid object name 'tblMissing'.", e.Errors[0].Message);
            }
        }
    }
}
