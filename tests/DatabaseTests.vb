''' <summary>
''' 設定ファイルからの DB 種別の読込と、SQL 文に埋め込む値の作成（Database）。
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub GetSettingDatabaseKind_ReadsDbKindOfTheConfigFile()
        ' The constructor reads the settings, and this expects the configured kind to be
        ' SqlServer, with IsSetting reporting that a setting was found.
        Dim db As New Database()
        Assert.Equal(DatabaseKind.SqlServer, db.GetSettingDatabaseKind())
        Assert.True(db.IsSetting())
    End Sub

    <Fact>
    Public Sub GetSqlValues_QuoteDatesAndTurnMinValueIntoNull()
        Dim db As New Database()
        ' The milliseconds (678) show which forms keep them: the day form drops the time, the
        ' date-time form keeps three fraction digits, and the time form with True stops at
        ' seconds.
        Dim day As New DateTime(2024, 1, 2, 13, 4, 5, 678)
        Assert.Equal("'2024/01/02'", db.GetSqlDayValue(day))
        Assert.Equal("'2024/01/02 13:04:05.678'", db.GetSqlDateTimeValue(day))
        Assert.Equal("'13:04:05'", db.GetSqlTimeValue(day, True))
        ' DateTime.MinValue becomes the bare SQL word NULL by default, while passing False keeps
        ' it as the quoted date 0001/01/01.
        Assert.Equal("NULL", db.GetSqlDayValue(DateTime.MinValue))
        Assert.Equal("'0001/01/01'", db.GetSqlDayValue(DateTime.MinValue, False))
    End Sub

End Class
