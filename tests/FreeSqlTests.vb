Public Class FreeSqlTests

    Private ReadOnly provider As New SqlDataProvider()
    Private ReadOnly alternate As String = provider.ConnectionString.Replace("Database=dbo", "Database=mysql")

    <Fact>
    Public Sub FreeSqlRunsOnThePortalTheAlternateOrTheOtherTypeConnection()
        provider.ExecuteSQL("CREATE TABLE dbo.FreeSql (Db TEXT)")
        provider.ExecuteSQL("INSERT INTO dbo.FreeSql SELECT DATABASE()", alternate)
        provider.ExecuteSQL("INSERT INTO dbo.FreeSql SELECT CONCAT('Oracle ', DATABASE())", alternate, "Oracle")
        Assert.Equal({"mysql", "Oracle mysql"}, Column(provider.GetSQLDefault("SELECT Db FROM FreeSql ORDER BY Db")))
        Assert.Equal({"mysql"}, Column(provider.GetSQLDefault("SELECT DATABASE()", alternate)))
        Assert.Equal({"mysql"}, Column(provider.GetSQLDefault("SELECT DATABASE()", alternate, "Oracle")))
        Assert.Equal({"mysql"}, Column(provider.GetSQLOptions("SELECT DATABASE()", "SQL", alternate)))
        Assert.Equal({"mysql"}, Column(provider.GetSQLOptions("SELECT DATABASE()", "Oracle", alternate)))
    End Sub

    <Fact>
    Public Sub GetSQLOptionsWithTheSqlAloneReadsFromThePortalConnection()
        Assert.Equal({"dbo"}, Column(provider.GetSQLOptions("SELECT DATABASE()")))
    End Sub

End Class
