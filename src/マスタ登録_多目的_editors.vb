' マスタ登録_多目的 のメニューボタンごとの編集画面。編集は マスタ登録_多目的_Basis が行い、
' ここでは格納先(SENCOM / 汎用マスタ)だけを決める。

''' <summary>目次マスタ(SENCOM の c_id='00')</summary>
Public Class マスタ登録_多目的_S_00目次
    Inherits マスタ登録_多目的_Basis

    ''' <param name="frmMenu">メニュー画面(マスタに無いメニューの項目を一覧に加える)</param>
    Public Sub New(ByVal frmMenu As マスタ登録_多目的)
        ' With the menu form, loadData appends every menu item missing from c_key as a new row
        ' (c_skey "0", the menu name, and "*" or an empty c_swk). These rows are saved only on 登録.
        MyBase.New(MasterKind.SENCOM, frmMenu)
    End Sub

End Class

''' <summary>投票方法マスタ(SENCOM の c_id='03')</summary>
Public Class マスタ登録_多目的_S_03投票方法
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM without a menu: rows are read and replaced by c_id equal to SqlMasterID, keyed on
        ' c_key plus c_skey, and an empty c_key is refused on save.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>投票事由マスタ(SENCOM の c_id='04')</summary>
Public Class マスタ登録_多目的_S_04投票事由
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' Same SENCOM setup; only stored rows are listed, and no menu defaults are added.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>施設分類マスタ(SENCOM の c_id='07')</summary>
Public Class マスタ登録_多目的_S_07施設分類
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage with c_id as the ID column; UpdateTime and UpdateUser are filled at save
        ' when present.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>請求区分マスタ(SENCOM の c_id='09')</summary>
Public Class マスタ登録_多目的_S_09請求区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; the grid shows every SENCOM column except c_id, UpdateTime and
        ' UpdateUser.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>投票状態マスタ(SENCOM の c_id='12')</summary>
Public Class マスタ登録_多目的_S_12投票状態
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; rows are ordered by SqlOrderField and then c_key and c_skey.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>入場券返送理由マスタ(SENCOM の c_id='13')</summary>
Public Class マスタ登録_多目的_S_13入場券返送
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; duplicate c_key and c_skey pairs stop the save.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>修正理由マスタ(SENCOM の c_id='14')</summary>
Public Class マスタ登録_多目的_S_14修正理由
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; numeric columns are parsed as numbers and date columns as dates.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>選挙人属性マスタ(SENCOM の c_id='15')</summary>
Public Class マスタ登録_多目的_S_15選挙人属性
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; saving deletes this ID's rows and then inserts the grid rows.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>施設区分マスタ(SENCOM の c_id='16')</summary>
Public Class マスタ登録_多目的_S_16施設区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage, without menu defaults.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>選挙区分マスタ(SENCOM の c_id='21')</summary>
Public Class マスタ登録_多目的_S_21選挙区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; a failed load leaves only 閉じる usable.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>名簿区分マスタ(SENCOM の c_id='25')</summary>
Public Class マスタ登録_多目的_S_25名簿区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; saving returns DialogResult.OK.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>不在受理結果マスタ(SENCOM の c_id='31')</summary>
Public Class マスタ登録_多目的_S_31不在受理結果
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; all databases are replaced in one serializable transaction each.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>代理事由マスタ(SENCOM の c_id='37')</summary>
Public Class マスタ登録_多目的_S_37代理投票事由
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; c_key must be filled on every row.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>和暦マスタ(SENCOM の c_id='38')</summary>
Public Class マスタ登録_多目的_S_38和暦
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; empty number or date cells are saved as Nothing.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>続柄コードマスタ(SENCOM の c_id='A1')</summary>
Public Class マスタ登録_多目的_S_A1続柄
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage keyed on c_key and c_skey.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>町丁目マスタ(SENCOM の c_id='A5')</summary>
Public Class マスタ登録_多目的_S_A5町丁目
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; the rows of this c_id are replaced as a whole.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>国籍区分マスタ(SENCOM の c_id='R1')</summary>
Public Class マスタ登録_多目的_S_R1国籍区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage, without menu defaults.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>拒否理由マスタ(SENCOM の c_id='R3')</summary>
Public Class マスタ登録_多目的_S_R3拒否理由
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; closing with unsaved edits asks first.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>不在請求者区分マスタ(SENCOM の c_id='R4')</summary>
Public Class マスタ登録_多目的_S_R4不在請求者区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage keyed on c_key and c_skey.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>不在交付方法マスタ(SENCOM の c_id='R5')</summary>
Public Class マスタ登録_多目的_S_R5不在交付方法
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; the rows of this c_id are replaced as a whole.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>不在受理方法マスタ(SENCOM の c_id='R6')</summary>
Public Class マスタ登録_多目的_S_R6不在受理方法
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage, without menu defaults.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>受付区分マスタ(SENCOM の c_id='R7')</summary>
Public Class マスタ登録_多目的_S_R7受付区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; c_key must be filled on every row.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>返票事由マスタ(SENCOM の c_id='R8')</summary>
Public Class マスタ登録_多目的_S_R8返票事由
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage keyed on c_key and c_skey.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>入場券再発行理由マスタ(SENCOM の c_id='R9')</summary>
Public Class マスタ登録_多目的_S_R9入場券再発行
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' SENCOM storage; the rows of this c_id are replaced as a whole.
        MyBase.New(MasterKind.SENCOM)
    End Sub

End Class

''' <summary>管理マスタ(汎用マスタ の ID='SET00')</summary>
Public Class マスタ登録_多目的_G_SET00管理マスタ
    Inherits マスタ登録_多目的_Basis

    ''' <param name="frmMenu">メニュー画面(マスタに無いメニューの項目を一覧に加える)</param>
    Public Sub New(ByVal frmMenu As マスタ登録_多目的)
        ' With the menu form, missing menu items become rows with CodeS set to the item, DataS to
        ' its name and DataI to "0" or "-1"; 設定端末 and CodeI stay empty.
        MyBase.New(MasterKind.汎用マスタ, frmMenu)
    End Sub

End Class

''' <summary>年代マスタ(汎用マスタ の ID='AGE10')</summary>
Public Class マスタ登録_多目的_G_AGE10年代
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage: rows are read and replaced by ID equal to SqlMasterID, keyed on 設定端末,
        ' CodeI and CodeS, and no key value is required.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由住基マスタ(汎用マスタ の ID='CHR00')</summary>
Public Class マスタ登録_多目的_G_CHR00異動事由住基
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage, without menu defaults.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由一般マスタ(汎用マスタ の ID='CHR01')</summary>
Public Class マスタ登録_多目的_G_CHR01異動事由一般
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; duplicate 設定端末, CodeI and CodeS combinations stop the save.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由農業マスタ(汎用マスタ の ID='CHR11')</summary>
Public Class マスタ登録_多目的_G_CHR11異動事由農業
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; the rows of this ID are replaced as a whole.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由海区マスタ(汎用マスタ の ID='CHR21')</summary>
Public Class マスタ登録_多目的_G_CHR21異動事由海区
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; ID, UpdateTime and UpdateUser are hidden from the grid.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由財産マスタ(汎用マスタ の ID='CHR31')</summary>
Public Class マスタ登録_多目的_G_CHR31異動事由財産
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage, without menu defaults.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由土地マスタ(汎用マスタ の ID='CHR41')</summary>
Public Class マスタ登録_多目的_G_CHR41異動事由土地
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage keyed on 設定端末, CodeI and CodeS.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由国民マスタ(汎用マスタ の ID='CHR91')</summary>
Public Class マスタ登録_多目的_G_CHR91異動事由国民
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; rows are ordered by SqlOrderField and then any unlisted key column.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由短縮マスタ(汎用マスタ の ID='CHS00')</summary>
Public Class マスタ登録_多目的_G_CHS00異動事由短縮
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; the rows of this ID are replaced as a whole.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>異動事由抄本表記マスタ(汎用マスタ の ID='CHT00')</summary>
Public Class マスタ登録_多目的_G_CHT00異動事由抄本
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage, without menu defaults.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>ラベル項目マスタ(汎用マスタ の ID='LBM00')</summary>
Public Class マスタ登録_多目的_G_LBM00ラベル項目
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; numeric columns are parsed as numbers and date columns as dates.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>帳票レイアウトマスタ(汎用マスタ の ID='PLY00')</summary>
Public Class マスタ登録_多目的_G_PLY00帳票レイアウト
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage keyed on 設定端末, CodeI and CodeS.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>ホスト変換投票状態マスタ(汎用マスタ の ID='SCH12')</summary>
Public Class マスタ登録_多目的_G_SCH12ホスト変換投票状態
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; the rows of this ID are replaced as a whole.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>ホスト変換名簿区分マスタ(汎用マスタ の ID='SCH25')</summary>
Public Class マスタ登録_多目的_G_SCH25ホスト変換名簿区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage, without menu defaults.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>ホスト変換受付区分マスタ(汎用マスタ の ID='SCHR7')</summary>
Public Class マスタ登録_多目的_G_SCHR7ホスト変換受付区分
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage keyed on 設定端末, CodeI and CodeS.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>速報集計時刻マスタ(汎用マスタ の ID='TIM10')</summary>
Public Class マスタ登録_多目的_G_TIM10速報集計時刻
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; saving returns DialogResult.OK.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>投票状態抄本表記マスタ(汎用マスタ の ID='TJO00')</summary>
Public Class マスタ登録_多目的_G_TJO00投票状態抄本表記
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; the rows of this ID are replaced as a whole.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>期日前帳票リスト関連マスタ(汎用マスタ の ID='PBT01')</summary>
Public Class マスタ登録_多目的_G_PBT01期日前帳票リスト関連
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage, without menu defaults.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>期日前帳票統計関連マスタ(汎用マスタ の ID='PBT02')</summary>
Public Class マスタ登録_多目的_G_PBT02期日前帳票統計関連
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage keyed on 設定端末, CodeI and CodeS.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>期日前帳票提出書類関連マスタ(汎用マスタ の ID='PBT03')</summary>
Public Class マスタ登録_多目的_G_PBT03期日前帳票提出関連
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; the rows of this ID are replaced as a whole.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>期日前帳票その他関連マスタ(汎用マスタ の ID='PBT04')</summary>
Public Class マスタ登録_多目的_G_PBT04期日前帳票その他
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage, without menu defaults.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>当日帳票状況関連マスタ(汎用マスタ の ID='PBT11')</summary>
Public Class マスタ登録_多目的_G_PBT11当日帳票状況関連
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage keyed on 設定端末, CodeI and CodeS.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class

''' <summary>当日帳票投票数関連マスタ(汎用マスタ の ID='PBT12')</summary>
Public Class マスタ登録_多目的_G_PBT12当日帳票投票数関連
    Inherits マスタ登録_多目的_Basis

    Public Sub New()
        ' 汎用マスタ storage; the rows of this ID are replaced as a whole.
        MyBase.New(MasterKind.汎用マスタ)
    End Sub

End Class
