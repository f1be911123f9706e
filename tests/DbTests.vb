Imports WindowsApplication1

' The Jet rules the program's SQL relies on, through mDb's own calls on the installed database.
Public Class DbTests

    ''' <summary>
    ''' Each test starts from a fresh install and sets Release mode before Db_Data_Init, the same
    ''' order AMissingDatabaseFailsToOpen follows when it expects the open to fail.
    ''' </summary>
    Private Shared Sub OpenDb()
        FreshInstall()
        gsDbMode = "Release"
        mDb.Db_Data_Init()
    End Sub

    <Fact>
    Public Sub JetSqlRunsAsTheProgramWritesIt()
        OpenDb()
        mDb.Db_Data_Execute("Insert", "INSERT INTO tblCountry(sCountry) VALUES('Canada')")
        mDb.Db_Data_Execute("Insert", "INSERT INTO tblCountry(sCountry) VALUES('Peru')")
        ' The row was stored as 'Canada', so finding it with 'CANADA' holds that Jet compares text
        ' here without regard to case.
        Assert.True(mDb.Db_IsAvailable("SELECT * FROM tblCountry WHERE sCountry = 'CANADA'"))
        mDb.Db_Data_Execute("Select", "SELECT TOP 1 sCountry FROM tblCountry ORDER BY sCountry DESC")
        Assert.Equal(1, mDb.dtQuery.Rows.Count)
        Assert.Equal("Peru", mDb.dtQuery.Rows(0)("sCountry"))
        ' This is Jet's DELETE * form. Len is 6 for 'Canada' and 4 for 'Peru', so only Peru
        ' remains and the count is 1.
        mDb.Db_Data_Execute("Delete", "DELETE * FROM tblCountry WHERE Len(sCountry) = 6")
        Assert.Equal(1L, mDb.Db_GetDataLong("SELECT Count(*) AS n FROM tblCountry", "n"))

        mDb.Db_Data_Execute("Update", "UPDATE tblValue SET iValue = True WHERE sGroup = 'Login' AND sDesc = 'LoginAutomatically'")
        ' Jet stores True as -1, and that is the value read back as a Long.
        Assert.Equal(-1L, mDb.Db_GetDataLong("SELECT iValue FROM tblValue WHERE sGroup = 'Login' AND sDesc = 'LoginAutomatically'", "iValue"))

        ' The #...# literal is read month first on a 12-hour clock, as the New Date assertion
        ' below checks.
        mDb.Db_Data_Execute("Insert", "INSERT INTO tblKeyword(sKeyword, bSelected, oUsedStatusDate) VALUES('pizza', True, #12/3/2026 4:05:06 PM#)")
        mDb.Db_Data_Execute("Select", "SELECT * FROM tblKeyword WHERE oUsedStatusDate < Now()")
        Assert.Equal(True, mDb.dtQuery.Rows(0)("bSelected"))
        Assert.Equal(New Date(2026, 12, 3, 16, 5, 6), mDb.dtQuery.Rows(0)("oUsedStatusDate"))
    End Sub

    <Fact>
    Public Sub AMissingDatabaseFailsToOpen()
        FreshInstall()
        ' The file is removed after install, so the open must throw.
        IO.File.Delete(DbFile)
        gsDbMode = "Release"
        Assert.ThrowsAny(Of Exception)(Sub() mDb.Db_Data_Init())
    End Sub
End Class
