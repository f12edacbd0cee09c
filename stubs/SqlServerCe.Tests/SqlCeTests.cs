using System;
using System.Data;
using System.Data.SqlServerCe;
using System.IO;
using Xunit;

public class SqlCeTests : IDisposable
{
    readonly string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".sdf");
    readonly SqlCeConnection db;

    // A new database named the program's way (backslashes), with tables declared in SQL CE's dialect.
    public SqlCeTests()
    {
        string cs = "Data Source=" + file.Replace('/', '\\') + ";Password=x";
        new SqlCeEngine(cs).CreateDatabase();
        db = new SqlCeConnection(cs);
        db.Open();
        Exec("CREATE TABLE articles (id_art int IDENTITY(1,1) NOT NULL, art_code nchar(20) NOT NULL, art_lib nvarchar(100), xxx_pdatyp bit, prix money, CONSTRAINT pk_articles PRIMARY KEY (id_art))");
        Exec("CREATE TABLE bvlinvent (id_l_invent int IDENTITY(1,1) PRIMARY KEY, codeclient nchar(20), type nchar(20), verifie bit, date_der_ver datetime)");
    }

    public void Dispose() { db.Dispose(); File.Delete(file); }

    object Exec(string sql, bool scalar = false)
    {
        SqlCeCommand cmd = db.CreateCommand();
        cmd.CommandText = sql;
        return scalar ? cmd.ExecuteScalar() : cmd.ExecuteNonQuery();
    }

    DataTable Fill(string sql)
    {
        SqlCeCommand cmd = db.CreateCommand();
        cmd.CommandText = sql;
        var ds = new DataSet();
        new SqlCeDataAdapter(cmd).Fill(ds);
        return ds.Tables[0];
    }

    [Fact]
    public void PlusJoinsTextAndAddsNumbers()
    {
        Assert.True(File.Exists(file));
        Exec("insert into articles (art_code, art_lib, xxx_pdatyp) values ('A1  ', 'Extincteur', 1)");
        DataTable t = Fill("select rtrim(art.art_code)+':'+rtrim(art.art_lib) as laffichage, art.art_code as lavaleur from articles art where art.xxx_pdatyp=1 order by art.art_code");
        Assert.Equal("A1:Extincteur", t.Rows[0]["laffichage"]);
        Assert.Equal("A1  Extincteur", Exec("select art_code + art_lib from articles", true));
        Assert.Equal(2L, Exec("select id_art + 1 from articles", true));
    }

    [Fact]
    public void IdentityGivesTheInsertedKey()
    {
        Exec("insert into bvlinvent (codeclient) values ('C1')");
        Exec("insert into bvlinvent (codeclient) values ('C2')");
        Assert.Equal(2, Convert.ToInt32(Exec("SELECT @@IDENTITY", true)));
    }

    [Fact]
    public void TextComparesWithoutCase()
    {
        Exec("insert into articles (art_code, art_lib) values ('EXT', 'Extincteur')");
        SqlCeCommand cmd = db.CreateCommand();
        cmd.CommandText = "select * from articles where rtrim(art_code)=@code";
        cmd.Parameters.AddWithValue("@code", "ext");
        var ds = new DataSet();
        new SqlCeDataAdapter(cmd).Fill(ds);
        Assert.Equal(1, ds.Tables[0].Rows.Count);
        Assert.Equal(1L, Exec("select count(*) from articles where art_lib='EXTINCTEUR'", true));
    }

    [Fact]
    public void BitKeepsOneForTrueAndColumnsReadAsDeclared()
    {
        Exec("insert into bvlinvent (codeclient, verifie, date_der_ver) values ('C1', -1, '2020-05-04 00:00:00')");
        Exec("update bvlinvent set verifie=-1");
        Assert.Equal(1L, Exec("select count(*) from bvlinvent where verifie=1", true));
        DataRow r = Fill("select * from bvlinvent").Rows[0];
        Assert.Equal(true, r["verifie"]);
        Assert.Equal(new DateTime(2020, 5, 4), r["date_der_ver"]);
    }

    [Fact]
    public void FillReadXmlBuilderUpdateInsertsRows()
    {
        string xml = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".txt");
        File.WriteAllText(xml, "<NewDataSet><Table><art_code>A1</art_code><art_lib>Un</art_lib><xxx_pdatyp>true</xxx_pdatyp><prix>1.5</prix></Table>"
            + "<Table><art_code>A2</art_code><art_lib>Deux</art_lib></Table></NewDataSet>");
        Exec("delete from articles");
        var ds = new DataSet();
        SqlCeCommand cmd = db.CreateCommand();
        cmd.CommandText = "select * from articles";
        var da = new SqlCeDataAdapter(cmd);
        da.Fill(ds);
        ds.Tables[0].ReadXml(xml);
        da.Fill(ds);
        new SqlCeCommandBuilder(da).GetInsertCommand();
        int updated = 0;
        da.RowUpdated += (s, e) => updated++;
        da.Update(ds);
        File.Delete(xml);
        Assert.Equal(2, updated);
        DataTable t = Fill("select art_code, prix, xxx_pdatyp from articles order by art_code");
        Assert.Equal(2, t.Rows.Count);
        Assert.Equal(1.5m, t.Rows[0]["prix"]);
        Assert.Equal(true, t.Rows[0]["xxx_pdatyp"]);
    }

    [Fact]
    public void SqlErrorsAreSqlCeExceptions()
    {
        var e = Assert.Throws<SqlCeException>(() => Exec("delete from nosuchtable"));
        Assert.Contains("no such table", e.Message);
    }
}
