''' <summary>
''' The message catalogue (AppGlobal.Msg) that the menu builds after log-in.
''' </summary>
<Collection("database")>
Public Class MessageSettingTests

    Public Sub New(ByVal fixture As SqlServerFixture)
    End Sub

    <Fact>
    Public Sub CreateData_PutsThePrefectureIntoTheTextsAndListsThemByUserLevel()
        Dim msg As New MessageSetting()
        Dim saved As String = AppGlobal.System.PrefectureName
        AppGlobal.System.PrefectureName = "大阪府"
        Try
            msg.CreateData()
            Assert.Empty(msg.GetEditList())

            AppGlobal.User.Login("admin", "admin", AppGlobal.DB, True)
            Dim value As MessageValue = msg.GetEditList().Cast(Of MessageValue)().First(Function(v) v.ID = MessageID.PERSONINF書類呈示引続居住証明)
            Assert.Equal("この方は府内転出者です。今回、府政選挙が含まれますので↓府政選挙では、引続き証明の提示が必要です。", value.Text)
        Finally
            AppGlobal.User.Logout()
            AppGlobal.System.PrefectureName = saved
        End Try
    End Sub

End Class
