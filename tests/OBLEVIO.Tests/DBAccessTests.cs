using System.Collections.Generic;
using System.IO;
using DBAccess;
using Xunit;
using static DBAccess.SQLite;

namespace OBLEVIO.Tests
{
    public class DBAccessTests
    {
        [Fact]
        public void CreatesDatabaseWritesInOneTransactionAndReadsBack()
        {
            string file = Path.Combine(Path.GetTempPath(), "dbaccess-" + Path.GetRandomFileName() + ".tcdb");
            Assert.True(SQLite.CreateDatabase(file));
            string err = string.Empty;
            using (DatabaseQuery q = new SQLite(string.Format("Data Source='{0}';", file), ref err).DBQuery())
            {
                q.ExecuteAndCommit("CREATE TABLE T (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT, F REAL)");
                int id1 = q.ExecuteIdentityUsingTransaction("INSERT INTO T (Name, F) VALUES (@n, @f)",
                    new List<DatabaseQuery.TParamDetails> { new DatabaseQuery.TParamDetails("@n", "Anna"), new DatabaseQuery.TParamDetails("@f", 1.5) });
                int id2 = q.ExecuteIdentityUsingTransaction("INSERT INTO T (Name, F) VALUES (@n, @f)",
                    new List<DatabaseQuery.TParamDetails> { new DatabaseQuery.TParamDetails("@n", "Bert"), new DatabaseQuery.TParamDetails("@f", 2.5) });
                // Each statement of one transaction binds its own set of parameters.
                q.ExecuteUsingTransaction("UPDATE T SET F = @x WHERE Name = @who",
                    new List<DatabaseQuery.TParamDetails> { new DatabaseQuery.TParamDetails("@x", 3.5), new DatabaseQuery.TParamDetails("@who", "Anna") });
                q.Commit();
                Assert.Equal(id1 + 1, id2);

                OBLEVIODatabaseReader r = q.getReader("SELECT Name, F FROM T ORDER BY ID");
                Assert.True(r.getNext());
                Assert.Equal("Anna", r.Field("Name").AsString);
                Assert.Equal(3.5, r.Field("F").AsDouble);
                Assert.True(r.getNext());
                Assert.Equal("Bert", r.Field("Name").AsString);
                Assert.Equal(2.5, r.Field("F").AsDouble);
                Assert.False(r.getNext());

                // a join with two columns of one name: the first one is read
                r = q.getReader("SELECT a.Name, b.Name FROM T a JOIN T b ON (b.ID = a.ID + 1)");
                Assert.True(r.getNext());
                Assert.Equal("Anna", r.Field("Name").AsString);
            }
            File.Delete(file);
        }

        [Fact]
        public void FailedCommitIsPassedOnAndTheNextTransactionStartsAfresh()
        {
            string file = Path.Combine(Path.GetTempPath(), "dbaccess-" + Path.GetRandomFileName() + ".tcdb");
            Assert.True(SQLite.CreateDatabase(file));
            string conn = string.Format("Data Source='{0}';", file);
            string err = string.Empty;
            using (DatabaseQuery q = new SQLite(conn, ref err).DBQuery())
            {
                q.ExecuteAndCommit("CREATE TABLE T (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT)");
                q.ExecuteAndCommit("INSERT INTO T (Name) VALUES ('Anna'); INSERT INTO T (Name) VALUES ('Bert')");
                q.ExecuteUsingTransaction("INSERT INTO T (Name) VALUES ('Carl')");
                // Another program is reading the database, so the commit finds it locked.
                using (System.Data.SQLite.SQLiteConnection other = new System.Data.SQLite.SQLiteConnection(conn))
                {
                    other.Open();
                    using (System.Data.SQLite.SQLiteCommand read = new System.Data.SQLite.SQLiteCommand("SELECT Name FROM T", other))
                    using (System.Data.SQLite.SQLiteDataReader reader = read.ExecuteReader())
                    {
                        Assert.True(reader.Read());
                        Assert.Throws<System.Data.SQLite.SQLiteException>(() => q.Commit());
                    }
                }
                q.ExecuteUsingTransaction("INSERT INTO T (Name) VALUES ('Dora')");
                q.Commit();

                OBLEVIODatabaseReader r = q.getReader("SELECT Name FROM T ORDER BY ID");
                List<string> names = new List<string>();
                while (r.getNext())
                {
                    names.Add(r.Field("Name").AsString);
                }
                Assert.Equal(new[] { "Anna", "Bert", "Dora" }, names);
            }
            File.Delete(file);
        }
    }
}
