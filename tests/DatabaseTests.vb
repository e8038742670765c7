Imports System.Data.SqlClient
Imports System.IO
Imports WinControlFun
Imports Xunit

' A customer's region and RunSQLWithDataSet, against the stand-in SQL Server started here once with Northwind.sql.
Public Class DatabaseTests

    Shared Sub New()
        SqlServer.Server.Start({Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../WinControlFun/Northwind.sql")})
    End Sub

    <Fact>
    Public Sub SelectingCustomerShowsItsRegion()
        Using form = FormTests.ShownForm()
            ' Index 2 is BOTTM, whose region is BC, and index 0, ALFKI, has no region, which both
            ' boxes must show as empty text.
            form.ListBox1.SelectedIndex = 2
            Assert.Equal("BOTTM", form.StatusBar1.Text)
            Assert.Equal("BC", form.txtRegion.Text)
            Assert.Equal("BC", form.txtRegionNoNull.text)
            form.ListBox1.SelectedIndex = 0
            Assert.Equal("ALFKI", form.StatusBar1.Text)
            Assert.Equal("", form.txtRegion.Text)
            Assert.Equal("", form.txtRegionNoNull.text)
            ' An id with no row gives Nothing, not an empty string.
            Assert.Null(form.GetCustomerRegion("NONE"))
        End Using
    End Sub

    <Fact>
    Public Sub RunSQLWithDataSetFillsTable1()
        Using form As New frmMain
            ' One row with text and one NULL check that both come back, as a string and as DBNull.
            Dim table = form.RunSQLWithDataSet("SELECT 'WA' AS Region UNION ALL SELECT NULL").Tables("Table1")
            Assert.Equal("WA", table.Rows(0)("Region"))
            Assert.Equal(DBNull.Value, table.Rows(1)("Region"))
        End Using
    End Sub

    <Fact>
    Public Sub RunSQLWithDataSetWrapsTheFailure()
        Using form As New frmMain
            ' The misspelt keyword makes the server fail, and the method must wrap that
            ' SqlException in a plain Exception.
            Dim failure = Assert.Throws(Of Exception)(Function() form.RunSQLWithDataSet("SELEC Region"))
            Assert.Equal("An exception occured in RunSQLWithDataSet", failure.Message)
            Assert.IsType(Of SqlException)(failure.InnerException)
        End Using
    End Sub

End Class
