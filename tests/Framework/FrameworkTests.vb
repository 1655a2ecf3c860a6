Imports Xunit
Imports MiteRio

Namespace Framework

    ''' <summary>
    ''' The framework's start (FK01_Initialize, as every program's Main calls it with the menu's
    ''' start arguments) and the answers of the database class that the programs' checks rest on
    ''' (no rows, duplicate key, lock time-out), on the stand-in database.
    ''' </summary>
    Public Class FrameworkTests

        ''' <summary>
        ''' Starts the framework as program M61 with seven start arguments. The asserts trace where
        ''' they go: index 0 ("0001") is the company and opens the caption as "[0001] ", index 2
        ''' ("TFW") becomes gstrTanmatu, and indices 3 to 6 are kept as gstrAddParam. The program
        ''' name, unit-price format and ini path then come from M61's settings.
        ''' </summary>
        <Fact>
        Public Sub Start_ConnectsAndLoadsCompanyProgramAndSettings()
            ' FK01_Initialize writes shared FK01 fields that other tests read. They are saved here
            ' and restored in Finally, so a failed assert cannot leave them changed.
            Dim saved = TestEnv.SaveGlobals()
            Try
                FK01.gstrPgID = "M61"
                Dim msg As String = ""
                Dim r As Integer = FK01.FK01_Initialize(False, msg, New String() {"0001", "9999", "TFW", "PCFW", "0", "即時修正", "12"})
                Assert.Equal("", msg)
                ' Success is a return of 0 with the message left empty.
                Assert.Equal(0, r)
                Assert.Equal("TFW", FK01.gstrTanmatu)
                Assert.Equal(New String() {"PCFW", "0", "即時修正", "12"}, FK01.gstrAddParam)
                Assert.StartsWith("[0001] ", FK01.gstrFormCaption)
                Assert.Equal("商品別期間単価登録", FK01.gstrPgNm)
                Assert.Equal("#,##0.00", FK01.gstrFmtTankaSyosuDisp)
                Assert.EndsWith("FkHb_M61.ini", FK01.gstrMyPgIniFullPath)
                Assert.Equal("20991231", FK01.gunyINP_MAX_YMD)
            Finally
                TestEnv.RestoreGlobals(saved)
            End Try
        End Sub

        ''' <summary>
        ''' Two arguments fail the argument check and return -1. The four-argument call gets past
        ''' that check, so its -1 comes from company 9X99 being unknown, and the message names that
        ''' code.
        ''' </summary>
        <Fact>
        Public Sub Start_RefusesMissingArgumentsAndUnknownCompany()
            Dim saved = TestEnv.SaveGlobals()
            Try
                Dim msg As String = ""
                Assert.Equal(-1, FK01.FK01_Initialize(False, msg, New String() {"0001", "9999"}))
                Assert.Contains("起動引数", msg)
                Assert.Equal(-1, FK01.FK01_Initialize(False, msg, New String() {"9X99", "9999", "TFW", "PCFW"}))
                Assert.Contains("会社コード[9X99]", msg)
            Finally
                TestEnv.RestoreGlobals(saved)
            End Try
        End Sub

        ''' <summary>
        ''' Checks the three error results the programs branch on. An empty result gives Inv.
        ''' Inserting M61 again gives PrKeyErr, since the start test loads M61 from C12_PROGRAM.
        ''' </summary>
        <Fact>
        Public Sub Database_AnswersInvPrKeyErrAndLockErr()
            Dim ds As New DataSet
            Assert.Equal(Com01Def.Com01Err.Inv, TestEnv.Db.ExecuteAdapter("SELECT PG_ID FROM C12_PROGRAM WHERE PG_ID = @p0", ds, "", "ZZZ"))
            Assert.Equal(Com01Def.Com01Err.PrKeyErr, TestEnv.Db.RunSql("INSERT INTO C12_PROGRAM (PG_ID, PG_NM) VALUES (@p0, @p1)", 0, "M61", "x"))

            ' Another connection holds the row in its transaction: this one's update waits, then gives up.
            Dim other As Com01 = TestEnv.Connect()
            ' The second connection's update holds the M61 row's lock until its transaction ends.
            ' The main connection's update on the same row must therefore time out and return
            ' LockErr.
            Try
                Assert.Equal(Com01Def.Com01Err.Ok, other.BeginTrans())
                Assert.Equal(Com01Def.Com01Err.Ok, other.RunSql("UPDATE C12_PROGRAM SET PG_NM = PG_NM WHERE PG_ID = @p0", 0, "M61"))
                Assert.Equal(Com01Def.Com01Err.LockErr, TestEnv.Db.RunSql("UPDATE C12_PROGRAM SET PG_NM = PG_NM WHERE PG_ID = @p0", 0, "M61"))
            Finally
                ' Roll back and close in Finally so the lock and connection never outlive the
                ' test, even when an assert fails.
                other.RollBack()
                other.Close()
            End Try
        End Sub

    End Class

End Namespace
