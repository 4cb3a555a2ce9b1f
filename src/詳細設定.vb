' Edits the system settings in four DataGridViews. Each grid has a caption in column 0 and a typed
' editor cell in column 1, and each row is addressed through a fixed index field. Form_Load reads
' the early-voting flag from a resource, hides panels by mode and user role, then closes the gaps
' the hidden panels leave. Form_Shown builds the lookup tables (stockMasterTable) and fills each
' visible grid from AppGlobal.System. BtnUpdate_Click runs getInputValues to validate the cells
' into a new SystemSetting, saves it and reloads the global settings; when the 請求区分マスタ version
' changed it also rewrites that table in a transaction. The EditingControlShowing handlers and
' TextBox_KeyPress share mbinput to switch typing between numeric-only and free text.
Option Explicit On
Option Infer Off

Imports System.Data.OleDb
Imports System.Data.Common
''' <summary>
''' Settings form based on 設定_Basis; every value it shows or saves goes through AppGlobal.System and
''' AppGlobal.DB.
''' </summary>
Public Class 詳細設定
    Inherits ValroVio.設定_Basis

#Region "定数宣言"

    ''' <summary>
    ''' Caption of the extra "not selected" row added to the user ID list; getInputValues leaves
    ''' SingleSignOnID unassigned when this text is chosen, and initSystemInfoDGV selects it when
    ''' the stored ID is empty.
    ''' </summary>
    Private Const NOT_SELECT_TEXT As String = "未選択"
    ''' <summary>
    ''' Code of the extra "not selected" row appended to the vote reason list; getInputValues skips
    ''' DefaultVoteCode when the combo holds this value, and initSystemInfoDGV selects it when no
    ''' default code is stored.
    ''' </summary>
    Private Const NOT_SELECT_ID As Integer = Integer.MinValue

    ''' <summary>
    ''' Display texts for the barcode election-ID combo; stockMasterTable adds them to
    ''' mBarcodeIDMaster in this order with the codes below.
    ''' </summary>
    Private Const BARCODE_USE_NONE As String = "常に使用しない"
    Private Const BARCODE_USE_ABS As String = "不在者投票の場合のみ使用する"
    Private Const BARCODE_USE_ALWAYS As String = "常に使用する"
    ''' <summary>
    ''' These codes are cast straight to ValroVio.UseIDKind in getInputValues, so they must keep
    ''' matching that enum.
    ''' </summary>
    Private Const BARCODE_USE_NONE_CD As Integer = -1
    Private Const BARCODE_USE_ABS_CD As Integer = 0
    Private Const BARCODE_USE_ALWAYS_CD As Integer = 1

    ''' <summary>
    ''' Captions and codes for the in-prefecture transfer combo; the chosen code is cast to
    ''' ValroVio.TransPrefAddVoterKind in getInputValues, so the codes must keep matching that enum.
    ''' </summary>
    Private Const TRANS_ADD_VOTE_VOTE As String = "投票したら加える"
    Private Const TRANS_ADD_VOTE_ALWAYS As String = "投票しなくても加える"
    Private Const TRANS_ADD_VOTE_NONE As String = "常に加えない"
    ''' <summary>
    ''' These codes must stay 0 or more, because getInputValues treats a negative value as "nothing
    ''' selected" and refuses to save.
    ''' </summary>
    Private Const TRANS_ADD_VOTE_VOTE_CD As Integer = 0
    Private Const TRANS_ADD_VOTE_ALWAYS_CD As Integer = 1
    Private Const TRANS_ADD_VOTE_NONE_CD As Integer = 2

    ''' <summary>
    ''' Captions and codes for the vote-rate display combo shown only in same-day mode;
    ''' getInputValues casts the code to ValroVio.RateShowKind and refuses negative values.
    ''' </summary>
    Private Const VOTE_RATE_NONE As String = "非表示"
    Private Const VOTE_RATE_INDIVIDUAL As String = "単独"
    Private Const VOTE_RATE_EXCLUSION As String = "排他"
    Private Const VOTE_RATE_NONE_CD As Integer = 0
    Private Const VOTE_RATE_INDIVIDUAL_CD As Integer = 1
    Private Const VOTE_RATE_EXCLUSION_CD As Integer = 2

    ''' <summary>
    ''' Long print date patterns; 'g' is the .NET era specifier, so the era name is printed before
    ''' the year when the formatting calendar has eras.
    ''' </summary>
    Private Const PRT_DATEFORMAT_1 As String = "gyy.MM.dd"
    Private Const PRT_DATEFORMAT_2 As String = "gyy/MM/dd"
    Private Const PRT_DATEFORMAT_3 As String = "gy.M.d"
    Private Const PRT_DATEFORMAT_4 As String = "gy/M/d"
    ''' <summary>
    ''' Codes 0 to 3 equal each pattern's row position in mPrtDateMaster; initSystemInfoDGV depends
    ''' on that, because it matches the stored pattern text and then sets the combo to the row
    ''' index.
    ''' </summary>
    Private Const PRT_DATEFORMAT_CD_1 As Integer = 0
    Private Const PRT_DATEFORMAT_CD_2 As Integer = 1
    Private Const PRT_DATEFORMAT_CD_3 As Integer = 2
    Private Const PRT_DATEFORMAT_CD_4 As Integer = 3

    ''' <summary>
    ''' Short (month/day) patterns that are never shown; getInputValues picks the one whose code
    ''' equals the chosen long format, so code 2 ("gy.M.d") also saves "M.d" as PrtDateFormatS.
    ''' </summary>
    Private Const PRT_DATEFORMATS_1 As String = "MM.dd"
    Private Const PRT_DATEFORMATS_2 As String = "MM/dd"
    Private Const PRT_DATEFORMATS_3 As String = "M.d"
    Private Const PRT_DATEFORMATS_4 As String = "M/d"
    Private Const PRT_DATEFORMATS_CD_1 As Integer = 0
    Private Const PRT_DATEFORMATS_CD_2 As Integer = 1
    Private Const PRT_DATEFORMATS_CD_3 As Integer = 2
    Private Const PRT_DATEFORMATS_CD_4 As Integer = 3

#End Region '定数宣言

#Region "変数"
    ''' <summary>
    ''' Chooses between the early-voting grid (DgvBefore) and the same-day grid (DgvAfter), and
    ''' between a free-text log path cell and a two-choice log location combo.
    ''' </summary>
    Private mSystemBefore As Boolean        '期日前投票モードであればTrue
    ''' <summary>
    ''' Set by whichever grid editing handler ran last and read by TextBox_KeyPress: True allows
    ''' only digits and one non-leading '.', False lets every key through.
    ''' </summary>
    Private mbinput As Boolean = True       '入力可能文字列 true数値 false文字列
    '基本設定 DGVに設定する項目名
    Private mSENCOMInfoTitleTBL() As String = {"都道府県名", "都道府県コード", "市区町村名", "市区町村コード", _
        "選挙管理委員長名", "選挙管理委員会事務局長名", "個人情報の全角フォント名", "個人番号の桁数", _
        "世帯コードの桁数", "続柄コードの桁数", "投票区コードの桁数", "受付場所コードの桁数", _
        "選挙区コードの桁数", "開票区コードの桁数", "施設番号の分類の桁数", "施設番号の施設の桁数", _
        "住所コードの桁数（町丁目）", "住所コードの桁数（番地）", "住所コードの桁数（号）", "住所コードの桁数（枝番）"}
    'システム動作設定 DGVに設定する項目名
    Private mSystemInfoTitleTBL() As String = {"画面上の表示文言の置換文言　11条", _
        "投票事由の画面上の既定選択項目", _
        "バーコードでの選挙IDの使用", _
        "バーコード出力時に数値の前後に追加する文字", _
        "ログイン時のパスワード入力欄を省略する", _
        "ログイン時のシングルサインオンの実行をする", _
        "ログイン時のシングルサインオンを実施するID", _
        "投票拒否の受付を可能にするユーザーグループ　選択肢の下側の方が権限が高い", _
        "入場券再発行受付時に入場券印刷を実行する", _
        "カスタム動作がある場合の識別コード", _
        "入場券再発行画面で投票受付を実行", _
        "新住所地(二重登録)対象者を有権者数に含めるか否か(選挙権はなし)", _
        "システムの処理対象中に複数の開票区がある", _
        "期日前投票の人数カウンタを使用する", _
        "不在者投票の人数カウンタを使用する", _
        "国政選挙における職権消除対象者を当日有権者数に含める", _
        "都道府県選挙の場合の有権者数における県内転出者の扱い", _
        "不在者投票のうち、船員・在宅郵便・南極を、属性が該当のものでない選挙人に許可する", _
        "ログの出力先のディレクトリパス", _
        "４か月抹消は異動日を含む", _
        "帳票印刷時の日付の表示形式", _
        "前日補正を行うか否か", _
        "続柄コードの１世代の桁数（システム側）", _
        "続柄コードの１世代の桁数（HOST側）", _
        "即時無効処理を行うか否か", _
        "EXCEL帳票を使用するか否か", _
        "EXCEL帳票ﾌﾟﾚﾋﾞｭｰ時にﾌｧｲﾙ保存するか否か"}
    'システム期日前動作設定 DGVに設定する項目名
    Private mBeforeInfoTitleTBL() As String = {"当日用分割ファイルの作成時に「全投票区データ作成」を既定値として設定", _
        "当日用分割ファイル作成時の既定のファイル名", _
        "不在者投票交付　滞在地投票受付時の宛名ラベルを自動発行する", _
        "不在者投票交付　郵便投票受付時の宛名ラベルを自動発行する", _
        "不在者投票交付　施設投票受付時の不在者投票証明書を自動発行する", _
        "不在者投票交付　滞在地投票受付時の送付書を自動発行する", _
        "不在者投票交付　施設投票受付時の送付書を自動発行する", _
        "不在者投票交付　郵便投票受付時の送付書を自動発行する", _
        "投票事由のEnterキー押下により受付を実行する", _
        "投票用紙交付数画面から窓口別投票者数の帳票を印刷する", _
        "異動情報取込時に執行日以降の異動情報を取り込まない", _
        "不在者調書での投票事由別集計票を使用する", _
        "不在者投票の交付数から返票数を除く", _
        "期日前投票録で代理投票件数がこの値以上なら別紙を使用", _
        "優先度の高い異動情報のみを当日有権者一覧に出力する", _
        "不在者投票事務処理機能を使用する", _
        "請求区分マスタ（不在請求方法）は右の仕様で運用する", _
        "イートス社の期日前投票システムとの連携を行う", _
        "不在者投票　指定施設投票（一括交付）画面でバーコード検索を行う"}
    'システム当日動作設定 DGVに設定する項目名
    Private mAfterInfoTitleTBL() As String = {"当日投票者数に期日前投票者数を含む", _
        "当日投票者数に不在者投票者数を含む", _
        "再起動メッセージを表示する受付動作回数", _
        "投票率計算表示", _
        "画面上の表示文言を置換するか否か　返票", _
        "画面上の表示文言を置換する置換文言　返票", _
        "投票録の項目で補正登録者数を使用（不在の受理数も）", _
        "投票録の項目で投票所投票者数の仮投票者数（不在者の不受理・拒否も）を使用"}
    'システム動作設定 ログ出力先を選択している状態にするか否か
    Private mSelectLogPath() As String = {"プログラムと同一階層のLogフォルダ", "当日分割したMDBと同一階層のLogフォルダ"}
    '請求区分マスタ（不在請求方法）　V6 or V8
    Private mSelectDivRequest() As String = {"V6", "V8"}

    '設定されているシステム動作設定（共有）を取得する DB
    Private mSystemDataMaster As DataTable
    ''' <summary>
    ''' Vote reason codes and texts from 投票事由マスタ, with blank-text rows removed and the NOT_SELECT_ID
    ''' row appended last; bound to the default vote reason combo.
    ''' </summary>
    Private mVoteReasonMaster As DataTable
    ''' <summary>
    ''' Fixed Code/Text rows for the barcode election-ID combo; Columns.Add(name) creates String
    ''' columns, so codes are held as text such as "-1".
    ''' </summary>
    Private mBarcodeIDMaster As DataTable
    ''' <summary>
    ''' ID column of ユーザー情報 plus one NOT_SELECT_TEXT row; both ValueMember and DisplayMember of the
    ''' single sign-on ID combo are "ID".
    ''' </summary>
    Private mUserIDMaster As DataTable
    ''' <summary>
    ''' Fixed Code/Text rows (codes "0" to "2") for the in-prefecture transfer combo.
    ''' </summary>
    Private mTransVoteMaster As DataTable
    ''' <summary>
    ''' Fixed Code/Text rows (codes "0" to "2") for the vote-rate combo in DgvAfter.
    ''' </summary>
    Private mVoteRateMaster As DataTable
    ''' <summary>
    ''' Levels and group names from グループ情報, sorted by level, for the reject-permission combo.
    ''' </summary>
    Private mGroupMaster As DataTable
    ''' <summary>
    ''' Long print date patterns with codes "0" to "3"; getInputValues maps the selected code back
    ''' to its pattern text.
    ''' </summary>
    Private mPrtDateMaster As DataTable
    ''' <summary>
    ''' Short print date patterns, looked up by the same code as the long pattern.
    ''' </summary>
    Private mPrtDateSMaster As DataTable
    ''' <summary>
    ''' Built only in same-day mode, inside initSystemInfoDGV: code 0 is the program folder's Log,
    ''' code 1 is the Log folder beside the split MDB.
    ''' </summary>
    Private mLogDataMaster As DataTable
    ''' <summary>
    ''' Built in initBeforeInfoDGV; its codes 0 and 1 are the indexes into mSelectDivRequest, so
    ''' code 1 stands for "V8".
    ''' </summary>
    Private mDivRequest As DataTable

    '基本設定用
    Private mPrefectureName As Integer = 0                  '都道府県名
    ''' <summary>
    ''' Every index in this block must equal the caption's position in mSENCOMInfoTitleTBL, because
    ''' initSENCOMInfoDGV, getInputValues and DgvSENCOM_EditingControlShowing all address the value
    ''' as Item(1, index).
    ''' </summary>
    Private mPrefectureCode As Integer = 1                  '都道府県コード
    Private mLocalName As Integer = 2                       '市区町村名
    Private mLocalCode As Integer = 3                       '市区町村コード
    Private mChairpersonName As Integer = 4                 '選挙管理委員長名
    Private mChiefName As Integer = 5                       '選挙管理委員会事務局長名
    Private mFontName As Integer = 6                        '個人情報の全角フォント名
    Private mPlacePersonNumber As Integer = 7               '個人番号の桁数
    ''' <summary>
    ''' Rows 7 to 19 take digit counts; the editing handler makes them numeric-only and
    ''' getInputValues requires each to be 0 or more.
    ''' </summary>
    Private mPlaceFamilyCode As Integer = 8
    Private mPlaceRelationCode As Integer = 9
    Private mPlacePollsCode As Integer = 10
    Private mCodeLenAccept As Integer = 11                  '選挙受付場所コードの桁数
    Private mCodeLenConstituency As Integer = 12            '選挙区コードの桁数
    Private mCodeLenCounting As Integer = 13                '開票区コードの桁数
    Private mPlaceHomeCode1 As Integer = 14                 '施設番号の地区の桁数
    Private mPlaceHomeCode2 As Integer = 15                 '施設番号の施設の桁数
    Private mPlaceAddCodeTown As Integer = 16               '住所コードの桁数（町丁目）
    Private mPlaceAddCodeNum1 As Integer = 17               '住所コードの桁数（番地）
    Private mPlaceAddCodeNum2 As Integer = 18               '住所コードの桁数（号）
    Private mPlaceAddCodeNum3 As Integer = 19               '住所コードの桁数（枝番）
    Private mPaperTextName() As Integer
    'システム動作設定（共有）用
    Private mReplacePenaltyText As Integer = 0        '画面上の表示文言の置換
    ''' <summary>
    ''' Row indexes into DgvSystem; they must match the 27 captions of mSystemInfoTitleTBL (0 to
    ''' 26), and reordering either side puts values on the wrong rows.
    ''' </summary>
    Private mDefaultVoteCode As Integer = 1           '投票事由の既定選択
    Private mBarcodeUseElectionID As Integer = 2      'バーコードでの選挙IDの使用
    Private mBarcodeCharBefore As Integer = 3         'バーコード印刷文字前
    Private mLoginPasswordOmit As Integer = 4         'ログイン時のパスワード入力省略
    Private mSingleSignOn As Integer = 5              'ログイン時のシングルサインオン
    Private mSingleSignOnID As Integer = 6            'シングルサインオンID
    Private mAcceptLevelDoReject As Integer = 7       '受付権限グループ
    Private mAcceptAutoPrintTicket As Integer = 8     '入場券再発行
    Private mCustomCode As Integer = 9                'カスタム動作
    Private mAcceptReissueAndVote As Integer = 10     '入場券再発行画面にて受付実行
    Private mTransAddVoter As Integer = 11            '異動有権者読込
    Private mPluralWard As Integer = 12               '複数開票区
    Private mCounterUseBefore As Integer = 13        'カウンタ用　期日前投票
    Private mCounterUseAbsent As Integer = 14        'カウンタ用　不在者投票
    Private mErasedCanVote As Integer = 15            '職権消除者の当日投票
    Private mTransPrefAddVoter As Integer = 16        '県内転出者
    Private mAcceptAbsentDifferentAttr As Integer = 17        '不在受理制限
    ''' <summary>
    ''' In early mode this row holds a path text cell, and in same-day mode a combo whose value "0"
    ''' or "1" is saved and resolved into a real path in BtnUpdate_Click.
    ''' </summary>
    Private mErrorLogDirPath As Integer = 18          'ログの出力先ディレクトリパス
    Private mForMnthErsn As Integer = 19              '４か月抹消は異動日を含む
    ''' <summary>
    ''' The combo value here is the code; getInputValues turns it into both PrtDateFormat and
    ''' PrtDateFormatS.
    ''' </summary>
    Private mPrtDateFormat As Integer = 20            '帳票印刷時の日付
    Private mRevision As Integer = 21                 '前日補正
    Private mRelationSystemCode As Integer = 22       '続柄コードの１世代の桁数（システム側）
    Private mRelationHostCode As Integer = 23         '続柄コードの１世代の桁数（HOST側）
    Private mInvalidProcess As Integer = 24           '即時無効処理を行うか否か
    Private mUseExcelReport As Integer = 25           'EXCEL帳票を使用するか否か
    Private mXLSPrevToSave As Integer = 26            'EXCEL帳票プレビュー時にファイル保存

    'システム期日前動作設定　用
    Private mDivideDefaultAll As Integer = 0           '分割元の抽出条件　すべてのデータ
    ''' <summary>
    ''' Row indexes into DgvBefore; they must match the 19 captions of mBeforeInfoTitleTBL (0 to
    ''' 18).
    ''' </summary>
    Private mDivideDefaultName1 As Integer = 1         '分割元のファイル名
    Private mAcceptPrintSendLabel As Integer = 2       '滞在地受付時の宛名ラベル自動印刷
    Private mAcceptPrintAddressLabel As Integer = 3    '郵便受付時の宛名ラベル自動印刷
    Private mAcceptPrintCertificateHome As Integer = 4 '施設投票受付時 不在者投票証印刷
    Private mAcceptPrintSendStay As Integer = 5        '滞在地受付時 送付書印刷
    Private mAcceptPrintSendInstitution As Integer = 6 '施設投票受付時 送付書印刷
    Private mAcceptPrintSendPost As Integer = 7        '郵便受付時　送付書印刷
    Private mAcceptReasonEnterAction As Integer = 8   '投票拒否での受付実行
    Private mAcceptUseCountPrint As Integer = 9       '窓口別印刷
    Private mDisregardAfterExecution As Integer = 10  '執行日以降の異動情報を取り込まない
    Private mUseReportReasonTotal As Integer = 11   '投票事由別集計票を使用する
    Private mSubtractCountRetuen As Integer = 12      '約系参照時の交付数と返票数
    Private mUseAnotherPaperRptVote As Integer = 13   '別紙を使用する代理投票件数
    Private mUseQualifiedRptVote As Integer = 14      '資格有りで別紙を使用する
    Private mEnforceInstiTrans As Integer = 15       '請求区分マスタの上書き
    ''' <summary>
    ''' Combo value 0 or 1, used as an index into mSelectDivRequest both when saving and when
    ''' deciding whether 請求区分マスタ must be rewritten.
    ''' </summary>
    Private mDivRequestVersion As Integer = 16        '請求区分マスタの選択
    Private mEtosCooperation As Integer = 17       'EtoSとの連携
    Private mAcceptHomeReadBarcode As Integer = 18     '施設受付時にバーコード検索対応

    'システム当日動作設定　用
    Private mSumVoterAddBefore As Integer = 0 '当日投票者数 期日前投票者数
    ''' <summary>
    ''' Row indexes into DgvAfter; they must match the 8 captions of mAfterInfoTitleTBL (0 to 7).
    ''' </summary>
    Private mSumVoterAddAbsent As Integer = 1 '不在 当日投票者数
    Private mReactivationCount As Integer = 2 '再起動メッセージを表示する受付動作回数
    Private mRateShow As Integer = 3 '投票率計算表示区分
    Private mReplaceRetuen As Integer = 4 '画面上の表示文言を置換する置換文言　返票
    ''' <summary>
    ''' Text for the row-4 checkbox; getInputValues requires it to be non-empty only while that
    ''' checkbox is ticked.
    ''' </summary>
    Private mReplaceRetuenText As Integer = 5 '画面上の表示文言を置換する置換文言　返票
    Private mUseReportTempVote As Integer = 6  '補正登録者数 受理数も 
    Private mUseReportRevised As Integer = 7 '投票所投票者数 仮投票者数も
#End Region

#Region "Form base event"

    ''' <summary>
    ''' Decides the mode and which panels show, collapses hidden panels upward, and disables the
    ''' form until Form_Shown has filled the grids.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'このフォームのエラー表示をするエラー処理を初期化
        Me.InitializeErrorBox(Me, AppGlobal.System)

        ' Boolean.TryParse accepts only "True" or "False" in any case; any other resource text
        ' leaves same-day mode (False).
        Me.mSystemBefore = True
        '既存設定があればそちらを優先
        If Boolean.TryParse(My.Resources.SystemBefore, Me.mSystemBefore) = False Then
            Me.mSystemBefore = False
        End If

        ' Passing True also empties every combo's Items, recursing into nested panels and group
        ' boxes.
        Me.clearControl(Me.PnlSENCOM, True)
        Me.clearControl(Me.PnlSystem, True)
        Me.clearControl(Me.PnlBefore, True)
        Me.clearControl(Me.PnlAfter, True)

        ' Panels are listed top to bottom with PnlButton last; the gap arithmetic below depends on
        ' this order.
        Dim wPnl() As Panel = {Me.PnlSENCOM, Me.PnlSystem, Me.PnlBefore, Me.PnlAfter, Me.PnlButton}
        Dim wSumHeight As Integer = 0
        Dim i As Integer = 0
        For i = 0 To wPnl.Length - 1
            Dim wHDiff As Integer = 0 '高さの差
            ' Exactly one of PnlAfter and PnlBefore is visible: PnlBefore in early-voting mode,
            ' PnlAfter in same-day mode.
            If wPnl(i).Equals(Me.PnlAfter) Then
                wPnl(i).Visible = Not (Me.mSystemBefore)
            ElseIf wPnl(i).Equals(Me.PnlBefore) Then
                wPnl(i).Visible = (Me.mSystemBefore)
            End If

            ' Administrators always see PnlSENCOM and master users never do; for other roles its
            ' designer visibility is kept.
            If AppGlobal.User.IsAdministrator Then
                If wPnl(i).Equals(Me.PnlSENCOM) Then
                    wPnl(i).Visible = True
                End If
            ElseIf AppGlobal.User.IsMaster Then
                If wPnl(i).Equals(Me.PnlSENCOM) Then
                    wPnl(i).Visible = False
                End If
            End If
            ' A hidden panel frees the space from its Top to the next panel's Top, or its own
            ' Height when it is the last panel.
            If wPnl(i).Visible = False Then
                If i = wPnl.Length - 1 Then
                    wHDiff = wPnl(i).Height
                Else
                    ' Earlier shifts moved this panel and the next one by the same amount, so this
                    ' difference is still the original spacing. Example: PnlBefore at 300 and
                    ' PnlAfter at 500 gives a gap of 200.
                    wHDiff = wPnl(i + 1).Top - wPnl(i).Top
                End If
            End If
            If wHDiff > 0 Then
                Dim ii As Integer = 0
                ' Every panel below the hidden one moves up by the gap, so in the example PnlAfter
                ' and PnlButton both rise by 200.
                For ii = i + 1 To wPnl.Length - 1
                    wPnl(ii).Top -= wHDiff
                Next
            End If

            ' Only used to know whether anything collapsed; the new height is computed from
            ' PnlButton's final position.
            wSumHeight += wHDiff
        Next
        If wSumHeight > 0 Then
            ' Form height becomes the bottom of PnlButton plus a fixed margin; when no panel is
            ' hidden, the designer height is kept.
            Me.Height = Me.PnlButton.Top + Me.PnlButton.Height + 36
        End If

        wPnl = Nothing

        '開くのが重い表示なのでできなくする
        Me.Enabled = False
        ' Form_Shown restores Enabled, Cursor and UseWaitCursor after all grids are filled.
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
    End Sub

    ''' <summary>
    ''' Fills the grids once the form is on screen; stockMasterTable must run first, because the
    ''' init methods bind combo cells to the tables it builds.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim bolRes As Boolean = False

        'マスターテーブルの格納
        Me.stockMasterTable()

        ' Same administrator test that getInputValues uses before reading DgvSENCOM, so this grid
        ' is only filled when it will also be saved.
        If AppGlobal.User.IsAdministrator = True Then
            bolRes = Me.initSENCOMInfoDGV()
        End If

        '設定情報をDBから取得 DGVにセット
        bolRes = Me.initSystemInfoDGV()

        ' Only the grid of the current mode is filled, matching the panel shown in Form_Load.
        If Me.mSystemBefore Then
            bolRes = Me.initBeforeInfoDGV()
        Else
            bolRes = Me.initAfterInfoDGV()
        End If

        '開くのが重い表示なのでできなくする
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub
#End Region

#Region "Button clicked"
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Validates and saves the grids, reloads the global settings, resolves the same-day log path,
    ''' and rewrites 請求区分マスタ when its version changed.
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        Dim bolDIVRequestVersionChanged As Boolean = False
        ' Captured before saving, because the reload below replaces AppGlobal.System's values.
        ' Example: stored "V6" with combo value 1 gives mSelectDivRequest(1) = "V8", so the flag
        ' becomes True.
        If Me.mSystemBefore Then
            bolDIVRequestVersionChanged = (AppGlobal.System.DivRequestVersion <> Me.mSelectDivRequest(CInt(Me.DgvBefore.Item(1, Me.mDivRequestVersion).Value)))
        End If

        ' A fresh instance that getInputValues fills from the grids; anything it does not assign
        ' keeps the value the new instance starts with.
        Dim setSystemPrivate As ValroVio.SystemSetting = New ValroVio.SystemSetting

        ' Validation failure returns before the form is disabled, so nothing is written.
        If Me.getInputValues(setSystemPrivate) = False Then Exit Sub

        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        Dim bolRes As Boolean = True
        Try
            ' A save failure shows an error box and sets bolRes False, which also skips the
            ' reload, the log path resolution and the 請求区分マスタ update.
            Call setSystemPrivate.SaveSetting(AppGlobal.DB)
        Catch ex As Exception
            Call ShowErrorBox(AppGlobal.User, "設定の更新中にエラーが発生しました。", ex)
            bolRes = False
        End Try
        If bolRes Then
            Dim strMsg As String = "設定を保存しました。"
            ' Waits one second and pumps messages before reading the saved settings back into
            ' AppGlobal.System.
            System.Threading.Thread.Sleep(1000)
            Application.DoEvents()
            Try
                ' A failed reload still counts as a successful save; only the message changes,
                ' asking for a restart.
                Call AppGlobal.System.GetSetting(AppGlobal.DB)
            Catch ex As Exception
                strMsg &= "↓保存された設定を反映するために " & My.Resources.Title & " を再起動してください。"
            End Try
            Call ShowInformationBox(Me, strMsg)
            Me.BtnUpdate.Enabled = True

        End If 'bolres

        ' In same-day mode the saved log setting is the code "0" or "1"; this turns it into a real
        ' folder in memory only, while the database keeps the code.
        If bolRes And AppGlobal.System.SystemBefore = False Then
            Select Case AppGlobal.DB.Kind
                ' SQL Server always uses the program folder's log subfolder, whatever was chosen.
                Case DatabaseKind.SqlServer
                    AppGlobal.System.ErrorLogDirPath = (My.Application.Info.DirectoryPath & "\log")
                Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                    Dim wConnectionString As OleDbConnectionStringBuilder = AppGlobal.DB.GetConnectionStringMdb(0)
                    Dim dbPath As String = wConnectionString.DataSource
                    ' Example: data source C:\data\vote.mdb with code "1" gives C:\data\log. Code
                    ' "1" with an empty data source falls to the last branch and keeps "1".
                    If AppGlobal.System.ErrorLogDirPath.Equals("1") And dbPath.Length > 0 Then
                        AppGlobal.System.ErrorLogDirPath = (System.IO.Path.GetDirectoryName(wConnectionString.DataSource) & "\log")
                    ElseIf AppGlobal.System.ErrorLogDirPath.Equals("0") Then
                        AppGlobal.System.ErrorLogDirPath = (My.Application.Info.DirectoryPath & "\log")
                    Else
                        AppGlobal.System.ErrorLogDirPath = (AppGlobal.System.ErrorLogDirPath)
                    End If
            End Select
            ' Applies the resolved path after it has been written into AppGlobal.System.
            AppGlobal.System.RefreshSetting()
        End If

        ' Runs only after a successful save and only when the version differs from the one loaded
        ' when the form opened.
        If bolRes And bolDIVRequestVersionChanged Then
            '請求区分マスタを更新する
            Dim arySql(3) As String
            ' Same combo-to-text lookup as above, so the labels always follow the version that was
            ' just saved.
            If Me.mSelectDivRequest(CInt(Me.DgvBefore.Item(1, Me.mDivRequestVersion).Value)) = "V6" Then
                arySql(0) = "UPDATE [請求区分マスタ] " & _
                            "SET [c_data]='直接' WHERE [c_key] = '1';"
                arySql(1) = "UPDATE [請求区分マスタ] " & _
                           "SET [c_data]='郵便' WHERE [c_key] = '2';"
                arySql(2) = "UPDATE [請求区分マスタ] " & _
                            "SET [c_data]='使者' WHERE [c_key] = '3';"
                arySql(3) = "UPDATE [請求区分マスタ] " & _
                            "SET [c_data]='代理人' WHERE [c_key] = '4';"

            ElseIf Me.mSelectDivRequest(CInt(Me.DgvBefore.Item(1, Me.mDivRequestVersion).Value)) = "V8" Then
                arySql(0) = "UPDATE [請求区分マスタ] " & _
                            "SET [c_data]='直接本人' WHERE [c_key] = '1';"
                arySql(1) = "UPDATE [請求区分マスタ] " & _
                           "SET [c_data]='郵便本人' WHERE [c_key] = '2';"
                arySql(2) = "UPDATE [請求区分マスタ] " & _
                            "SET [c_data]='直接代理' WHERE [c_key] = '3';"
                arySql(3) = "UPDATE [請求区分マスタ] " & _
                            "SET [c_data]='郵便代理' WHERE [c_key] = '4';"

            End If
            ' Runs all four updates together so they are committed or rolled back as one.
            Call Me.sqlExecuteUpdate(arySql)
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Runs each SQL text on every command and transaction pair that AppGlobal.DB returns, commits
    ''' them all when every statement succeeded and rolls them all back otherwise, then closes and
    ''' disposes everything.
    ''' </summary>
    Private Sub sqlExecuteUpdate(ByVal strSql() As String)
        Dim dbTran() As DbTransaction = Nothing
        Dim dbCmd() As DbCommand = Nothing

        Dim i As Integer
        Dim u As Short

        Dim bolRes As Boolean = True

        ' Holds the statement being executed, so the error log names the one that failed.
        Dim strAppSql As String = String.Empty
        Dim ex As Exception

        Try
            AppGlobal.DB.OpenConnection()
            '更新用変数準備
            dbTran = AppGlobal.DB.GetDataTransaction(Data.IsolationLevel.Snapshot)
            Dim dbCmd0 As DbCommand() = AppGlobal.DB.GetDataCommand()
            dbCmd = dbCmd0
            ' Binds each command to its own transaction before any statement runs.
            For i = 0 To dbTran.Length - 1
                dbCmd(i).Transaction = dbTran(i)
            Next
            '発行
            For u = 0 To strSql.GetUpperBound(0)
                strAppSql = strSql(u)
                ' Each statement runs on every connection before the next statement starts: with
                ' two connections, statement 0 runs on both, then statement 1 on both.
                For i = 0 To dbTran.Length - 1
                    dbCmd(i).CommandText = strAppSql
                    dbCmd(i).ExecuteNonQuery()
                Next
            Next u

        Catch ex
            ' The first failure stops all remaining statements and marks the whole batch for
            ' rollback.
            Call OnlyOutputError(AppGlobal.User, Nothing, ex, strAppSql)
            bolRes = False
        End Try

        Try
            ' dbTran stays Nothing when opening or beginning the transaction threw, so there is
            ' nothing to end.
            If dbTran Is Nothing = False Then
                For i = 0 To dbTran.Length - 1
                    If bolRes Then
                        ' 処理成功時
                        dbTran(i).Commit()
                    Else
                        '処理失敗時
                        dbTran(i).Rollback()
                    End If
                Next
            End If

        Catch ex
            Call OnlyOutputError(AppGlobal.User, Nothing, ex, String.Empty)
            bolRes = False
        End Try

        ' The connection is closed first, then the commands and transactions are disposed and
        ' their array entries cleared.
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()
        If dbCmd Is Nothing = False Then
            For i = 0 To dbCmd.Length - 1
                dbCmd(i).Dispose()
                dbCmd(i) = Nothing
            Next
            dbCmd = Nothing
        End If
        If dbTran Is Nothing = False Then
            For i = 0 To dbTran.Length - 1
                dbTran(i).Dispose()
                dbTran(i) = Nothing
            Next
            dbTran = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Opens 自治体情報設定 modally with this form as owner, then enables this form again and disposes the
    ''' dialog.
    ''' </summary>
    Private Sub BtnUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUser.Click
        Dim frmUser As 自治体情報設定 = New ValroVio.自治体情報設定()
        Call frmUser.ShowDialog(Me)
        Me.Enabled = True
        frmUser.Dispose()
    End Sub
#End Region

#Region "DataGridViewCellEditingControlShow"
    ''' <summary>
    ''' データグリッドビューの設定項目セル　文字数制限と入力制限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DgvSENCOM_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DgvSENCOM.EditingControlShowing
        ' Only the value column gets key filtering. The listed rows are digit counts, and every
        ' other SENCOM row is free text.
        If Me.DgvSENCOM.CurrentCell.ColumnIndex = 1 Then
            If Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPrefectureCode Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mLocalCode Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlacePersonNumber Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlaceFamilyCode Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlaceRelationCode Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlacePollsCode Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mCodeLenAccept Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mCodeLenConstituency Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mCodeLenCounting Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlaceHomeCode1 Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlaceHomeCode2 Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlaceAddCodeTown Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlaceAddCodeNum1 Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlaceAddCodeNum2 Or _
            Me.DgvSENCOM.CurrentCell.RowIndex = Me.mPlaceAddCodeNum3 Then
                ' Every SENCOM value cell is a DataGridViewTextBoxCell, so the editing control is
                ' a TextBox.
                If Not e.Control Is Nothing Then
                    Dim txt As TextBox = CType(e.Control, TextBox)
                    ' The grid reuses its editing TextBox between cells; removing before adding
                    ' keeps exactly one TextBox_KeyPress handler attached.
                    RemoveHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    Me.mbinput = True       '数値入力可能
                End If
            Else
                If Not e.Control Is Nothing Then
                    Dim txt As TextBox = CType(e.Control, TextBox)
                    RemoveHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    Me.mbinput = False       '文字入力可能(数値も使用)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' システム動作設定　文字数制限と入力制限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DgvSystem_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DgvSystem.EditingControlShowing
        ' Row order matters: the relation digit rows become numeric, the combo and checkbox rows
        ' are left alone, and the rest become free text.
        If Me.DgvSystem.CurrentCell.ColumnIndex = 1 Then
            If Me.DgvSystem.CurrentCell.RowIndex = Me.mRelationSystemCode Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mRelationHostCode Then
                If Not e.Control Is Nothing Then
                    Dim txt As TextBox = CType(e.Control, TextBox)
                    RemoveHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    Me.mbinput = True
                End If
                ' Leaving here keeps the text-mode block below from overwriting mbinput with
                ' False.
                Exit Sub
            ElseIf Me.DgvSystem.CurrentCell.RowIndex = Me.mDefaultVoteCode Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mBarcodeUseElectionID Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mLoginPasswordOmit Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mSingleSignOn Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mSingleSignOnID Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mAcceptLevelDoReject Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mAcceptAutoPrintTicket Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mAcceptReissueAndVote Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mPluralWard Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mCounterUseBefore Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mCounterUseAbsent Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mErasedCanVote Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mTransPrefAddVoter Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mAcceptAbsentDifferentAttr Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mForMnthErsn Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mPrtDateFormat Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mUseExcelReport Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mXLSPrevToSave Or _
            Me.DgvSystem.CurrentCell.RowIndex = Me.mErrorLogDirPath And TypeOf Me.DgvSystem.CurrentCell Is DataGridViewComboBoxCell Then
                'コンボボックス除外
                Exit Sub
            End If
            ' Reached by the remaining text rows, such as the replacement text, barcode characters
            ' and custom code.
            If Not e.Control Is Nothing Then
                Dim txt As TextBox = CType(e.Control, TextBox)
                RemoveHandler txt.KeyPress, AddressOf TextBox_KeyPress
                AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
                Me.mbinput = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' DgvBefore_期日前投票設定　文字数制限と入力制限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DgvBefore_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DgvBefore.EditingControlShowing
        ' Only the proxy-vote threshold row is numeric, and the version combo row gets no handler.
        ' Every other row, such as the default split file name, gets free text.
        If Me.DgvBefore.CurrentCell.ColumnIndex = 1 Then
            If Me.DgvBefore.CurrentCell.RowIndex = Me.mUseAnotherPaperRptVote Then
                If Not e.Control Is Nothing Then
                    Dim txt As TextBox = CType(e.Control, TextBox)
                    RemoveHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    Me.mbinput = True
                End If
            ElseIf Me.DgvBefore.CurrentCell.RowIndex = Me.mDivRequestVersion Then
                'コンボボックス除外
                Exit Sub
            Else
                If Not e.Control Is Nothing Then
                    Dim txt As TextBox = CType(e.Control, TextBox)
                    RemoveHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    Me.mbinput = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' システム動作設定　文字数制限と入力制限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DgvAfter_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DgvAfter.EditingControlShowing
        ' The restart count row is numeric; the checkbox rows and the vote-rate combo are skipped,
        ' leaving the replacement text row as free text.
        If Me.DgvAfter.CurrentCell.ColumnIndex = 1 Then
            If Me.DgvAfter.CurrentCell.RowIndex = Me.mReactivationCount Then
                If Not e.Control Is Nothing Then
                    Dim txt As TextBox = CType(e.Control, TextBox)
                    RemoveHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    Me.mbinput = True       '数値入力
                End If
            ElseIf Me.DgvAfter.CurrentCell.RowIndex = Me.mSumVoterAddBefore Or _
            Me.DgvAfter.CurrentCell.RowIndex = Me.mSumVoterAddAbsent Or _
            Me.DgvAfter.CurrentCell.RowIndex = Me.mRateShow Or _
            Me.DgvAfter.CurrentCell.RowIndex = Me.mReplaceRetuen Or _
            Me.DgvAfter.CurrentCell.RowIndex = Me.mUseReportTempVote Or _
            Me.DgvAfter.CurrentCell.RowIndex = Me.mUseReportRevised Then
                Exit Sub
            Else
                If Not e.Control Is Nothing Then
                    Dim txt As TextBox = CType(e.Control, TextBox)
                    RemoveHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
                    Me.mbinput = False       '文字入力
                End If
            End If
        End If
    End Sub
#End Region

#Region "sub/function"
    ''' <summary>
    ''' Only in early mode, where the log row is a text cell: double-clicking it opens a folder
    ''' browser, and the chosen folder replaces the cell value.
    ''' </summary>
    Private Sub DgvSystem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgvSystem.DoubleClick
        'ダブルクリックによるフォルダを選択する　ログ出力先
        If Me.mSystemBefore Then
            If Me.DgvSystem.CurrentCell.ColumnIndex = 1 Then
                If Me.DgvSystem.CurrentCell.RowIndex = Me.mErrorLogDirPath Then
                    Me.FBdlg.Description = "フォルダを指定してください。"
                    Me.FBdlg.RootFolder = System.Environment.SpecialFolder.Desktop
                    Me.FBdlg.SelectedPath = System.Environment.SpecialFolder.MyComputer
                    Me.FBdlg.ShowNewFolderButton = False

                    If Me.FBdlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Me.DgvSystem.Item(1, Me.mErrorLogDirPath).Value = Me.FBdlg.SelectedPath
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Attached to grid editing TextBoxes by the EditingControlShowing handlers; mbinput decides
    ''' which rules apply.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'マイナス番号入力不可、テキストボックス入力可能文字数制限
        'IsControlは改行、DeleteキーやBackSpaceキーも有効にする
        If Me.mbinput Then
            ' Text is the content before the key is applied, so an empty box means the '.' would
            ' come first. Example: typing ".5" rejects the '.' and only "5" is kept.
            If CType(sender, TextBox).Text = String.Empty And e.KeyChar = "."c Then
                '数値入力の場合　先頭の"."入力不可
                e.Handled = True
                Exit Sub
            End If
            ' Allows one '.' only: after "1.2", a further '.' is rejected.
            If CType(sender, TextBox).Text.Contains(".") And e.KeyChar = "."c Then
                '".."入力不可
                e.Handled = True
                Exit Sub
            End If
            ' Digits, control keys such as Backspace, and '.' pass; a letter such as "a" is
            ' dropped.
            If (Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) And e.KeyChar <> "."c) Then
                e.Handled = True
                Exit Sub
            End If
        Else
            ' In free-text mode every branch leaves Handled False, so every key reaches the box
            ' and only the cell's MaxInputLength limits the text.
            If CType(sender, TextBox).Text = String.Empty And e.KeyChar = "."c Then
                '文字入力の場合       先頭の"."入力可能 
                e.Handled = False
                Exit Sub
            End If
            If CType(sender, TextBox).Text.Contains(".") And e.KeyChar = "."c Then
                '".."入力可能
                e.Handled = False
                Exit Sub
            End If
            If (Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) And e.KeyChar <> "."c) Then
                e.Handled = False
                Exit Sub
            End If
        End If
    End Sub
    Private Sub FileSavePath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'ログファイル出力先フォルダ選択
        Dim ret As String = ""
        Me.FBdlg.Description = "フォルダを指定してください。"
        Me.FBdlg.RootFolder = System.Environment.SpecialFolder.Desktop
        Me.FBdlg.SelectedPath = System.Environment.SpecialFolder.MyComputer
        Me.FBdlg.ShowNewFolderButton = False
        If Me.FBdlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ret = Me.FBdlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Resets inputs in a container by exact type: combos are deselected (and emptied when
    ''' bolClearAll), text boxes blanked, and check and radio buttons cleared. Panels and GroupBoxes
    ''' are handled recursively.
    ''' </summary>
    Private Sub clearControl(ByRef ctlContainer As Control, ByRef bolClearAll As Boolean)
        '各パネル内の入力リセット
        Dim i As Integer

        For i = 0 To ctlContainer.Controls.Count - 1
            Dim cItem As Control = ctlContainer.Controls(i)
            Dim cItemT As Type = cItem.GetType
            ' GetType Is compares exact types, so a control derived from one of these classes is
            ' not reset.
            If cItemT Is GetType(ControlBasisCombobox) Then
                Dim c As ControlBasisCombobox = CType(cItem, ControlBasisCombobox)
                c.SelectedIndex = -1
                If bolClearAll Then c.Items.Clear()
            ElseIf cItemT Is GetType(ControlBasisTextbox) Then
                CType(cItem, ControlBasisTextbox).Text = String.Empty
            ElseIf cItemT Is GetType(ControlBasisTextboxDate) Then
                CType(cItem, ControlBasisTextboxDate).Text = String.Empty
            ElseIf cItemT Is GetType(ControlBasisTextboxNumberOnly) Then
                CType(cItem, ControlBasisTextboxNumberOnly).Text = String.Empty
            ElseIf cItemT Is GetType(ControlBasisTextboxCodeOnly) Then
                CType(cItem, ControlBasisTextboxCodeOnly).Text = String.Empty
            ElseIf cItemT Is GetType(System.Windows.Forms.CheckBox) Then
                CType(cItem, System.Windows.Forms.CheckBox).Checked = False
            ElseIf cItemT Is GetType(System.Windows.Forms.RadioButton) Then
                CType(cItem, System.Windows.Forms.RadioButton).Checked = False
            ElseIf cItemT Is GetType(System.Windows.Forms.Panel) Then
                '再帰処理
                Me.clearControl(cItem, bolClearAll)
            ElseIf cItemT Is GetType(System.Windows.Forms.GroupBox) Then
                '再帰処理
                Me.clearControl(cItem, bolClearAll)
            End If
        Next i

    End Sub
    ''' <summary>
    ''' DB更新用の内容を取得する
    ''' </summary>
    ''' <param name="setSystem">DB更新用のクラス</param>
    ''' <returns>取得成功ならTrue 失敗ならFalse</returns>
    ''' <remarks></remarks>
    Private Function getInputValues(ByRef setSystem As SystemSetting) As Boolean
        ' Reads the grids in row order and stops at the first invalid value: it shows a message,
        ' selects and focuses that cell, and returns False with setSystem partly filled.
        Dim i As Integer
        Dim ii As Integer
        Dim s As String

        ' Base settings are read only for administrators, the only users for whom Form_Shown
        ' filled DgvSENCOM.
        If AppGlobal.User.IsAdministrator = True Then
            '基本設定（ADMINログイン時のみ更新可能）
            s = DgvSENCOM.Item(1, Me.mPrefectureName).Value
            ' In VB a Nothing string equals "", so an empty or never-set cell leaves the property
            ' unassigned.
            If s <> "" Then setSystem.PrefectureName = s
            s = DgvSENCOM.Item(1, Me.mPrefectureCode).Value
            If s <> "" Then setSystem.PrefectureCode = s
            s = DgvSENCOM.Item(1, Me.mLocalName).Value
            If s <> "" Then setSystem.LocalName = s
            s = DgvSENCOM.Item(1, Me.mLocalCode).Value
            If s <> "" Then setSystem.LocalCode = s
            s = DgvSENCOM.Item(1, Me.mChairpersonName).Value
            If s <> "" Then setSystem.ChairpersonName = s
            s = DgvSENCOM.Item(1, Me.mChiefName).Value
            If s <> "" Then setSystem.ChiefName = s
            s = DgvSENCOM.Item(1, Me.mFontName).Value
            If s <> "" Then setSystem.FontName = s

            ' Each length must be zero or more, and an empty or negative value is refused. On refusal
            ' the cell is selected and the grid focused before returning False.
            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlacePersonNumber).Value)
            ' Zero digits is accepted; only an empty cell (the -1 from getCellInteger) is refused.
            If i < 0 Then
                Me.ShowInformationBox(Me, "個人番号の桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mPlacePersonNumber).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlacePersonNumber = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlaceFamilyCode).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "世帯コードの桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mPlaceFamilyCode).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlaceFamilyCode = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlaceRelationCode).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "続柄コードの桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mPlaceRelationCode).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlaceRelationCode = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlacePollsCode).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "投票区コードの桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mPlacePollsCode).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlacePollsCode = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mCodeLenAccept).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "受付場所コードの桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mCodeLenAccept).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.CodeLenAccept = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mCodeLenConstituency).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "選挙区コードの桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mCodeLenConstituency).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.CodeLenConstituency = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mCodeLenCounting).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "開票区コードの桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mCodeLenCounting).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.CodeLenCounting = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlaceHomeCode1).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "施設番号の地区の桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mPlaceHomeCode1).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlaceHomeCode1 = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlaceHomeCode2).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "施設番号の施設の桁数を入力してください。")
                DgvSENCOM.Item(1, Me.mPlaceHomeCode2).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlaceHomeCode2 = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlaceAddCodeTown).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "住所コードの桁数（町丁目）を入力してください。")
                DgvSENCOM.Item(1, Me.mPlaceAddCodeTown).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlaceAddCodeTown = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlaceAddCodeNum1).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "住所コードの桁数（番地）を入力してください。")
                DgvSENCOM.Item(1, Me.mPlaceAddCodeNum1).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlaceAddCodeNum1 = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlaceAddCodeNum2).Value)
            If i < 0 Then
                ShowInformationBox(Me, "住所コードの桁数（号）を入力してください。")
                DgvSENCOM.Item(1, Me.mPlaceAddCodeNum2).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlaceAddCodeNum2 = i

            i = Me.getCellInteger(DgvSENCOM.Item(1, Me.mPlaceAddCodeNum3).Value)
            If i < 0 Then
                ShowInformationBox(Me, "住所コードの桁数（枝番）を入力してください。")
                DgvSENCOM.Item(1, Me.mPlaceAddCodeNum3).Selected = True
                DgvSENCOM.Select()
                Return False
            End If
            setSystem.PlaceAddCodeNum3 = i

        End If
        'システム動作設定（共有）
        s = DgvSystem.Item(1, Me.mReplacePenaltyText).Value
        ' The switch follows the text: empty turns replacement off, any text turns it on, and the
        ' text is saved either way.
        If s = "" Then
            setSystem.ReplacePenalty = False
        Else
            setSystem.ReplacePenalty = True
        End If
        setSystem.ReplacePenaltyText = s

        ' The combo value is the Code column; converting it to Integer here lets it be compared
        ' with the sentinel.
        i = DgvSystem.Item(1, Me.mDefaultVoteCode).Value
        ' The "not selected" row leaves DefaultVoteCode unassigned instead of saving the sentinel
        ' number.
        If i <> NOT_SELECT_ID Then
            setSystem.DefaultVoteCode = CStr(i)
        End If

        i = DgvSystem.Item(1, Me.mBarcodeUseElectionID).Value
        setSystem.BarcodeUseElectionID = CType(i, ValroVio.UseIDKind)    'キャスト

        ' The same characters are saved for both before and after the number; empty leaves both
        ' unassigned.
        s = DgvSystem.Item(1, Me.mBarcodeCharBefore).Value
        If s <> "" Then
            setSystem.BarcodeCharBefore = s
            setSystem.BarcodeCharAfter = s

        End If

        ' Checkbox cell values are converted implicitly to Boolean for each flag below.
        Dim b As Boolean
        'パスワード省略
        b = DgvSystem.Item(1, Me.mLoginPasswordOmit).Value
        setSystem.LoginPasswordOmit = b

        'ｼﾝｸﾞﾙｻｲﾝｵﾝ
        b = DgvSystem.Item(1, Me.mSingleSignOn).Value
        setSystem.SingleSignOn = b

        s = DgvSystem.Item(1, Me.mSingleSignOnID).Value
        ' Choosing the "not selected" row leaves SingleSignOnID unassigned.
        If s <> NOT_SELECT_TEXT Then
            setSystem.SingleSignOnID = s
        End If

        ' The value is the グループ情報 level chosen in the combo.
        i = DgvSystem.Item(1, Me.mAcceptLevelDoReject).Value
        setSystem.AcceptLevelDoReject = i

        b = DgvSystem.Item(1, Me.mAcceptAutoPrintTicket).Value
        setSystem.AcceptAutoPrintTicket = b

        s = DgvSystem.Item(1, Me.mCustomCode).Value
        ' Custom behaviour is switched on exactly when a code is entered, and the code text is
        ' saved either way.
        If s = "" Then
            setSystem.CustomCodeUse = False
        Else
            setSystem.CustomCodeUse = True
        End If
        setSystem.CustomCode = s

        b = DgvSystem.Item(1, Me.mAcceptReissueAndVote).Value
        setSystem.AcceptReissueAndVote = b

        b = DgvSystem.Item(1, Me.mTransAddVoter).Value
        setSystem.TransAddVoter = b

        b = DgvSystem.Item(1, Me.mPluralWard).Value
        setSystem.PluralWard = b

        b = DgvSystem.Item(1, Me.mCounterUseBefore).Value
        setSystem.CounterUseBefore = b

        b = DgvSystem.Item(1, Me.mCounterUseAbsent).Value
        setSystem.CounterUseAbsent = b

        b = DgvSystem.Item(1, Me.mErasedCanVote).Value
        setSystem.ErasedCanVote = b

        i = DgvSystem.Item(1, Me.mTransPrefAddVoter).Value
        ' Only negative codes are refused; a Value of Nothing converts to 0 and is saved as code
        ' 0.
        If i < 0 Then
            Me.ShowInformationBox(Me, "都道府県選挙の場合の有権者数における県内転出者の扱いを選択してください。")
            DgvSystem.Item(1, Me.mTransPrefAddVoter).Selected = True
            DgvSystem.Select()
            Return False
        End If
        setSystem.TransPrefAddVoter = CType(i, ValroVio.TransPrefAddVoterKind)

        b = DgvSystem.Item(1, Me.mAcceptAbsentDifferentAttr).Value
        setSystem.AcceptAbsentDifferentAttr = b
        ' Early mode saves the typed path; same-day mode saves the combo choice as "0" or "1",
        ' which BtnUpdate_Click resolves after saving.
        If Me.mSystemBefore Then
            s = DgvSystem.Item(1, Me.mErrorLogDirPath).Value
        Else
            Select Case DgvSystem.Item(1, Me.mErrorLogDirPath).Value
                Case 0
                    s = "0"
                Case 1
                    s = "1"
            End Select
        End If
        ' An empty path is refused before the length check.
        If s = "" Then
            Me.ShowInformationBox(Me, "エラーログの出力先のディレクトリパスを入力してください。")
            DgvSystem.Item(1, Me.mErrorLogDirPath).Selected = True
            DgvSystem.Select()
            Return False
        End If
        ' Paths longer than 80 characters are refused, although the early-mode cell accepts up to
        ' 255.
        If Len(s) > 80 Then
            ShowInformationBox(Me, "指定のPATHが深すぎます。""")
            DgvSystem.Item(1, Me.mErrorLogDirPath).Selected = True
            DgvSystem.Select()
            Return False
        End If

        setSystem.ErrorLogDirPath = s

        b = DgvSystem.Item(1, Me.mForMnthErsn).Value
        setSystem.ForMnthErsn = b

        ' The combo value is the code text "0" to "3".
        s = DgvSystem.Item(1, Me.mPrtDateFormat).Value

        If s = "" OrElse s < 0 Then
            Me.ShowInformationBox(Me, "帳票印刷時の日付の表示形式を選択してください。")
            DgvSystem.Item(1, Me.mPrtDateFormat).Selected = True
            DgvSystem.Select()
            Return False
        End If
        ' Replaces the code with its pattern. Example: code "1" becomes "gyy/MM/dd".
        For i = 0 To Me.mPrtDateMaster.Rows.Count - 1
            Dim wCode As String = s
            Dim strCode As String = Me.GetString(Me.mPrtDateMaster.Rows(i).Item("Code"))
            If wCode = strCode Then
                Dim strText As String = Me.GetString(Me.mPrtDateMaster.Rows(i).Item("Text"))
                s = strText
                Exit For
            End If
        Next
        setSystem.PrtDateFormat = s
        ' Re-reads the code, because s now holds the pattern text.
        s = Me.GetString(Me.DgvSystem.Item(1, Me.mPrtDateFormat).Value)
        i = s

        ' Uses the same code to pick the short pattern, so code "1" also saves "MM/dd".
        For ii = 0 To Me.mPrtDateSMaster.Rows.Count - 1      '格納した数
            If i = CDbl(Me.GetString(Me.mPrtDateSMaster.Rows(ii).Item("Code"))) Then
                Dim strText As String = Me.GetString(Me.mPrtDateSMaster.Rows(ii).Item("Text"))
                s = strText
                Exit For
            End If
        Next
        setSystem.PrtDateFormatS = s

        b = Me.DgvSystem.Item(1, Me.mRevision).Value
        setSystem.Revision = b

        ' Relation digit counts follow the same rule as the base digit counts: empty is refused,
        ' zero is allowed.
        i = Me.getCellInteger(Me.DgvSystem.Item(1, Me.mRelationSystemCode).Value)
        If i < 0 Then
            Me.ShowInformationBox(Me, "続柄コードの１世代の桁数（システム側）を入力してください。")
            DgvSystem.Item(1, Me.mRelationSystemCode).Selected = True
            DgvSystem.Select()
            Return False
        End If
        setSystem.RelationSystemCode = i

        i = Me.getCellInteger(Me.DgvSystem.Item(1, Me.mRelationHostCode).Value)
        If i < 0 Then
            Me.ShowInformationBox(Me, "続柄コードの１世代の桁数（HOST側）を入力してください。")
            DgvSystem.Item(1, Me.mRelationHostCode).Selected = True
            DgvSystem.Select()
            Return False
        End If
        setSystem.RelationHostCode = i

        b = DgvSystem.Item(1, Me.mInvalidProcess).Value
        setSystem.InvalidProcess = b

        b = DgvSystem.Item(1, Me.mUseExcelReport).Value
        setSystem.UseExcelReport = b

        b = DgvSystem.Item(1, Me.mXLSPrevToSave).Value
        setSystem.XLSPrevToSave = b

        ' Only the grid of the current mode is read; the other mode's properties stay as the new
        ' SystemSetting starts.
        If mSystemBefore Then
            'システム動作設定（期日前投票）
            b = Me.DgvBefore.Item(1, Me.mDivideDefaultAll).Value
            setSystem.DivideDefaultAll = b

            s = Me.DgvBefore.Item(1, Me.mDivideDefaultName1).Value
            ' An empty default split file name leaves the property unassigned.
            If s <> "" Then
                setSystem.DivideDefaultName1 = s
            End If

            b = Me.DgvBefore.Item(1, Me.mAcceptPrintSendLabel).Value
            setSystem.AcceptPrintSendLabel = b

            b = Me.DgvBefore.Item(1, Me.mAcceptPrintAddressLabel).Value
            setSystem.AcceptPrintAddressLabel = b

            b = Me.DgvBefore.Item(1, Me.mAcceptPrintCertificateHome).Value
            setSystem.AcceptPrintCertificateHome = b

            b = Me.DgvBefore.Item(1, Me.mAcceptPrintSendStay).Value
            setSystem.AcceptPrintSendStay = b

            b = Me.DgvBefore.Item(1, Me.mAcceptPrintSendInstitution).Value
            setSystem.AcceptPrintSendInstitution = b

            b = Me.DgvBefore.Item(1, Me.mAcceptPrintSendPost).Value
            setSystem.AcceptPrintSendPost = b

            b = Me.DgvBefore.Item(1, Me.mAcceptReasonEnterAction).Value
            setSystem.AcceptReasonEnterAction = b

            b = Me.DgvBefore.Item(1, Me.mAcceptUseCountPrint).Value
            setSystem.AcceptUseCountPrint = b

            b = Me.DgvBefore.Item(1, Me.mDisregardAfterExecution).Value
            setSystem.DisregardAfterExecution = b

            b = Me.DgvBefore.Item(1, Me.mUseReportReasonTotal).Value
            setSystem.UseReportReasonTotal = b

            b = Me.DgvBefore.Item(1, Me.mSubtractCountRetuen).Value
            setSystem.SubtractCountRetuen = b

            ' Empty is refused; 0 is allowed, and the cell accepts at most two characters.
            i = Me.getCellInteger(Me.DgvBefore.Item(1, Me.mUseAnotherPaperRptVote).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "別紙を使用する代理投票件数を入力してください。")
                DgvBefore.Item(1, Me.mUseAnotherPaperRptVote).Selected = True
                DgvBefore.Select()
                Return False
            End If
            setSystem.UseAnotherPaperRptVote = i

            b = Me.DgvBefore.Item(1, Me.mUseQualifiedRptVote).Value
            setSystem.UseQualifiedRptVote = b

            b = Me.DgvBefore.Item(1, Me.mEnforceInstiTrans).Value
            setSystem.EnforceInstiTrans = b

            ' The combo code indexes mSelectDivRequest; a Value of Nothing converts to 0 and picks
            ' "V6".
            s = Me.mSelectDivRequest(CInt(Me.DgvBefore.Item(1, Me.mDivRequestVersion).Value))
            If s <> "" Then
                setSystem.DivRequestVersion = s
            End If

            b = Me.DgvBefore.Item(1, Me.mEtosCooperation).Value
            setSystem.EtosCooperation = b

            b = Me.DgvBefore.Item(1, Me.mAcceptHomeReadBarcode).Value
            setSystem.AcceptHomeReadBarcode = b

        Else
            'システム動作設定（当日投票）
            b = Me.DgvAfter.Item(1, Me.mSumVoterAddBefore).Value
            ' Same-day mode settings start here; early-mode settings are not read.
            setSystem.SumVoterAddBefore = b

            b = Me.DgvAfter.Item(1, Me.mSumVoterAddAbsent).Value
            setSystem.SumVoterAddAbsent = b

            ' Same empty-check as the other counts; the cell accepts up to five characters.
            i = Me.getCellInteger(Me.DgvAfter.Item(1, Me.mReactivationCount).Value)
            If i < 0 Then
                Me.ShowInformationBox(Me, "再起動メッセージを表示する受付動作回数を入力してください。")
                DgvAfter.Item(1, Me.mReactivationCount).Selected = True
                DgvAfter.Select()
                Return False
            End If
            setSystem.ReactivationCount = i

            i = Me.DgvAfter.Item(1, Me.mRateShow).Value
            ' Only negative codes are refused before the cast to ValroVio.RateShowKind.
            If i < 0 Then
                Me.ShowInformationBox(Me, "投票率計算表示を選択してください。")
                DgvAfter.Item(1, Me.mRateShow).Selected = True
                DgvAfter.Select()
                Return False
            End If
            setSystem.RateShow = CType(i, ValroVio.RateShowKind)

            b = Me.DgvAfter.Item(1, Me.mReplaceRetuen).Value
            setSystem.ReplaceRetuen = b
            ' The replacement text is required and saved only while the checkbox is ticked;
            ' unticked leaves it unassigned.
            If b Then
                s = Me.DgvAfter.Item(1, Me.mReplaceRetuenText).Value
                If s = "" Then
                    Me.ShowInformationBox(Me, "返票の表示文言を入力してください。")
                    DgvAfter.Item(1, Me.mReplaceRetuenText).Selected = True
                    DgvAfter.Select()
                    Return False
                End If
                setSystem.ReplaceRetuenText = s
            End If

            b = Me.DgvAfter.Item(1, Me.mUseReportTempVote).Value
            setSystem.UseReportTempVote = b

            b = Me.DgvAfter.Item(1, Me.mUseReportRevised).Value
            setSystem.UseReportRevised = b
        End If

        Return True
    End Function
    ''' <summary>
    ''' Turns a grid cell into a count, using -1 for "nothing entered" so callers can test for a
    ''' negative value.
    ''' </summary>
    Private Function getCellInteger(ByVal value As Object) As Integer
        '空欄は未入力として負の値を返す
        If Me.GetString(value) = "" Then Return -1
        ' CInt rounds to the nearest even number, so "1.5" and "2.5" both become 2; non-numeric
        ' text throws.
        Return CInt(value)
    End Function
    ''' <summary>
    ''' Fills DgvSENCOM with the 20 base-setting rows, placing a length-limited text cell holding
    ''' the current value in each value column.
    ''' </summary>
    Private Function initSENCOMInfoDGV() As Boolean
        Dim strAll As Boolean = True
        Dim IsMaster As Boolean = False
        ' Setting RowCount to 0 first drops any previous rows before the title count is applied.
        Me.DgvSENCOM.RowCount = 0
        Me.DgvSENCOM.RowCount = Me.mSENCOMInfoTitleTBL.Length
        ' Form_Shown calls this only for administrators, so IsMaster stays False here and every
        ' cell is editable.
        If AppGlobal.User.IsAdministrator = True Then
            IsMaster = False
        ElseIf AppGlobal.User.IsMaster = True Then
            IsMaster = True
        End If

        Dim i As Integer

        For i = 0 To Me.mSENCOMInfoTitleTBL.Length - 1
            ' Row headers are numbered from 1 while the index fields start at 0.
            Me.DgvSENCOM.Rows(i).HeaderCell.Value = (i + 1).ToString
            Me.DgvSENCOM.Item(0, i).Value = Me.mSENCOMInfoTitleTBL(i)
        Next

        ' Each value cell is replaced with a new text cell whose MaxInputLength caps the typed
        ' length, e.g. 2 characters for the prefecture code.
        Dim cbo1 As New DataGridViewTextBoxCell         '都道府県名
        cbo1.MaxInputLength = 6
        Me.DgvSENCOM.Item(1, Me.mPrefectureName) = cbo1
        cbo1.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPrefectureName).Value = AppGlobal.System.PrefectureName

        Dim cbo2 As New DataGridViewTextBoxCell         '都道府県コード
        cbo2.MaxInputLength = 2
        Me.DgvSENCOM.Item(1, Me.mPrefectureCode) = cbo2
        cbo2.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPrefectureCode).Value = AppGlobal.System.PrefectureCode

        Dim cbo3 As New DataGridViewTextBoxCell         '市区町村名
        cbo3.MaxInputLength = 20
        Me.DgvSENCOM.Item(1, Me.mLocalName) = cbo3
        cbo3.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mLocalName).Value = AppGlobal.System.LocalName

        Dim cbo4 As New DataGridViewTextBoxCell         '市区町村コード
        cbo4.MaxInputLength = 5
        Me.DgvSENCOM.Item(1, Me.mLocalCode) = cbo4
        cbo4.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mLocalCode).Value = AppGlobal.System.LocalCode

        Dim cbo5 As New DataGridViewTextBoxCell         '選挙管理委員長名
        cbo5.MaxInputLength = 20
        Me.DgvSENCOM.Item(1, Me.mChairpersonName) = cbo5
        cbo5.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mChairpersonName).Value = AppGlobal.System.ChairpersonName

        Dim cbo6 As New DataGridViewTextBoxCell         '選挙管理委員会事務局長名
        cbo6.MaxInputLength = 20
        Me.DgvSENCOM.Item(1, Me.mChiefName) = cbo6
        cbo6.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mChiefName).Value = AppGlobal.System.ChiefName
        Try
            ' The two official-name cells use the configured font; any exception from creating the
            ' font is caught, so those cells keep the grid's font.
            Me.DgvSENCOM.Rows(Me.mChairpersonName).Cells(1).Style.Font = New System.Drawing.Font(AppGlobal.System.FontName, 10, FontStyle.Regular)
            Me.DgvSENCOM.Rows(Me.mChiefName).Cells(1).Style.Font = New System.Drawing.Font(AppGlobal.System.FontName, 10, FontStyle.Regular)
        Catch ex As Exception
        End Try

        Dim cbo7 As New DataGridViewTextBoxCell         '個人情報の全角フォント名
        cbo7.MaxInputLength = 15
        Me.DgvSENCOM.Item(1, Me.mFontName) = cbo7
        cbo7.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mFontName).Value = AppGlobal.System.FontName

        Dim cbo8 As New DataGridViewTextBoxCell         '個人番号の桁数
        ' Three characters allow digit counts up to 999; most other counts below allow two
        ' characters.
        cbo8.MaxInputLength = 3
        Me.DgvSENCOM.Item(1, Me.mPlacePersonNumber) = cbo8
        cbo8.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlacePersonNumber).Value = AppGlobal.System.PlacePersonNumber

        Dim cbo16 As New DataGridViewTextBoxCell         '世帯コードの桁数
        cbo16.MaxInputLength = 2
        Me.DgvSENCOM.Item(1, Me.mPlaceFamilyCode) = cbo16
        cbo16.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlaceFamilyCode).Value = AppGlobal.System.PlaceFamilyCode

        Dim cbo18 As New DataGridViewTextBoxCell          '続柄コードの桁数
        cbo18.MaxInputLength = 2
        Me.DgvSENCOM.Item(1, Me.mPlaceRelationCode) = cbo18
        cbo18.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlaceRelationCode).Value = AppGlobal.System.PlaceRelationCode

        Dim cbo17 As New DataGridViewTextBoxCell         '投票区コードの桁数
        cbo17.MaxInputLength = 3
        Me.DgvSENCOM.Item(1, Me.mPlacePollsCode) = cbo17
        cbo17.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlacePollsCode).Value = AppGlobal.System.PlacePollsCode

        Dim cbo9 As New DataGridViewTextBoxCell         '選挙受付場所コードの桁数
        cbo9.MaxInputLength = 3
        Me.DgvSENCOM.Item(1, Me.mCodeLenAccept) = cbo9
        cbo9.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mCodeLenAccept).Value = AppGlobal.System.CodeLenAccept

        Dim cbo10 As New DataGridViewTextBoxCell         '選挙区コードの桁数
        cbo10.MaxInputLength = 3
        Me.DgvSENCOM.Item(1, Me.mCodeLenConstituency) = cbo10
        cbo10.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mCodeLenConstituency).Value = AppGlobal.System.CodeLenConstituency

        Dim cbo11 As New DataGridViewTextBoxCell         '開票区コードの桁数
        cbo11.MaxInputLength = 3
        Me.DgvSENCOM.Item(1, Me.mCodeLenCounting) = cbo11
        cbo11.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mCodeLenCounting).Value = AppGlobal.System.CodeLenCounting

        Dim cbo12 As New DataGridViewTextBoxCell            '施設番号の地区の桁数
        cbo12.MaxInputLength = 2
        Me.DgvSENCOM.Item(1, Me.mPlaceHomeCode1) = cbo12
        cbo12.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlaceHomeCode1).Value = AppGlobal.System.PlaceHomeCode1

        Dim cbo13 As New DataGridViewTextBoxCell            '施設番号の施設の桁数
        cbo13.MaxInputLength = 2
        Me.DgvSENCOM.Item(1, Me.mPlaceHomeCode2) = cbo13
        cbo13.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlaceHomeCode2).Value = AppGlobal.System.PlaceHomeCode2

        Dim cbo14 As New DataGridViewTextBoxCell            '住所コードの桁数（町丁目）
        ' This count allows 18 characters, unlike the two-character limits around it.
        cbo14.MaxInputLength = 18
        Me.DgvSENCOM.Item(1, Me.mPlaceAddCodeTown) = cbo14
        cbo14.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlaceAddCodeTown).Value = AppGlobal.System.PlaceAddCodeTown

        Dim cbo15 As New DataGridViewTextBoxCell            '住所コードの桁数（番地）
        cbo15.MaxInputLength = 2
        Me.DgvSENCOM.Item(1, Me.mPlaceAddCodeNum1) = cbo15
        cbo15.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlaceAddCodeNum1).Value = AppGlobal.System.PlaceAddCodeNum1

        Dim cbo20 As New DataGridViewTextBoxCell            '住所コードの桁数（号）
        cbo20.MaxInputLength = 2
        Me.DgvSENCOM.Item(1, Me.mPlaceAddCodeNum2) = cbo20
        cbo20.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlaceAddCodeNum2).Value = AppGlobal.System.PlaceAddCodeNum2

        Dim cbo21 As New DataGridViewTextBoxCell            '住所コードの桁数（枝番）
        cbo21.MaxInputLength = 2
        Me.DgvSENCOM.Item(1, Me.mPlaceAddCodeNum3) = cbo21
        cbo21.ReadOnly = IsMaster
        Me.DgvSENCOM.Item(1, Me.mPlaceAddCodeNum3).Value = AppGlobal.System.PlaceAddCodeNum3

        Return strAll

    End Function

    ''' <summary>
    ''' Fills DgvSystem with its 27 rows, using a text, checkbox or combo cell per row, and selects
    ''' each combo's stored value only when it matches a row of the bound table.
    ''' </summary>
    Private Function initSystemInfoDGV() As Boolean
        Dim strAll As Boolean = True
        Dim intTargetIndex As Boolean = False
        Me.DgvSystem.RowCount = 0
        Me.DgvSystem.RowCount = Me.mSystemInfoTitleTBL.Length

        Me.DgvSystem.VirtualMode = True
        Me.DgvSystem.VirtualMode = False

        Dim i As Integer
        Dim s As String

        For i = 0 To Me.mSystemInfoTitleTBL.Length - 1
            Me.DgvSystem.Item(0, i).Value = Me.mSystemInfoTitleTBL(i)
            Me.DgvSystem.Rows(i).HeaderCell.Value = (i + 1).ToString
        Next

        Dim cbo1 As New DataGridViewTextBoxCell         '画面上の表示文言を置換
        cbo1.MaxInputLength = 10
        Me.DgvSystem.Item(1, Me.mReplacePenaltyText) = cbo1
        cbo1.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mReplacePenaltyText).Value = AppGlobal.System.ReplacePenaltyText

        ' Combo cells store the ValueMember ("Code") as Value and show DisplayMember ("Text").
        Dim cbo2 As New DataGridViewComboBoxCell            '投票事由の既定選択
        cbo2.DataSource() = Me.mVoteReasonMaster
        cbo2.ValueMember = "Code"
        cbo2.DisplayMember = "Text"
        Me.DgvSystem.Item(1, Me.mDefaultVoteCode) = cbo2
        cbo2.ReadOnly = False
        ' With no stored code, the sentinel number becomes text such as "-2147483648", which
        ' matches the appended "not selected" row.
        If IsNothing(AppGlobal.System.DefaultVoteCode) Then
            s = NOT_SELECT_ID
        Else
            s = AppGlobal.System.DefaultVoteCode
        End If

        ' A stored code missing from the table leaves the cell without a value.
        For i = 0 To Me.mVoteReasonMaster.Rows.Count - 1
            Dim wCode As String = s
            Dim strCode As String = Me.GetString(Me.mVoteReasonMaster.Rows(i).Item("Code"))
            If wCode = strCode Then
                Me.DgvSystem.Item(1, Me.mDefaultVoteCode).Value = s
                intTargetIndex = True
                Exit For
            End If
        Next

        Dim cbo3 As New DataGridViewComboBoxCell            'バーコードでの選挙IDの使用
        cbo3.DataSource() = Me.mBarcodeIDMaster
        cbo3.ValueMember = "Code"
        cbo3.DisplayMember = "Text"
        Me.DgvSystem.Item(1, Me.mBarcodeUseElectionID) = cbo3
        cbo3.ReadOnly = False

        ' Converting the enum to String gives its numeric text, which matches the "-1", "0" and
        ' "1" codes.
        s = AppGlobal.System.BarcodeUseElectionID

        For i = 0 To Me.mBarcodeIDMaster.Rows.Count - 1
            Dim wCode As String = s
            Dim strCode As String = Me.GetString(Me.mBarcodeIDMaster.Rows(i).Item("Code"))
            If wCode = strCode Then
                Me.DgvSystem.Item(1, Me.mBarcodeUseElectionID).Value = s
                intTargetIndex = True
                Exit For
            End If
        Next

        Dim cbo4 As New DataGridViewTextBoxCell         'バーコード印刷文字前
        cbo4.MaxInputLength = 3
        Me.DgvSystem.Item(1, Me.mBarcodeCharBefore) = cbo4
        cbo4.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mBarcodeCharBefore).Value = AppGlobal.System.BarcodeCharBefore

        Dim chk10 As New DataGridViewCheckBoxCell           'パスワード省略
        Me.DgvSystem.Item(1, Me.mLoginPasswordOmit) = chk10
        chk10.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mLoginPasswordOmit).Value = AppGlobal.System.LoginPasswordOmit

        Dim chk11 As New DataGridViewCheckBoxCell          'ｼﾝｸﾞﾙｻｲﾝｵﾝ
        Me.DgvSystem.Item(1, Me.mSingleSignOn) = chk11
        chk11.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mSingleSignOn).Value = AppGlobal.System.SingleSignOn

        Dim cbo5 As New DataGridViewComboBoxCell            'シングルサインオンID
        cbo5.DataSource() = Me.mUserIDMaster
        cbo5.ValueMember = "ID"
        cbo5.DisplayMember = "ID"
        Me.DgvSystem.Item(1, Me.mSingleSignOnID) = cbo5
        cbo5.ReadOnly = False
        ' An empty stored ID selects the "not selected" row appended by getUserInformationData.
        s = AppGlobal.System.SingleSignOnID
        If AppGlobal.System.SingleSignOnID = "" Then
            s = NOT_SELECT_TEXT
        Else
            s = AppGlobal.System.SingleSignOnID
        End If

        For i = 0 To Me.mUserIDMaster.Rows.Count - 1
            Dim wCode As String = s
            Dim strCode As String = Me.GetString(Me.mUserIDMaster.Rows(i).Item("ID"))
            If wCode = strCode Then
                Me.DgvSystem.Item(1, Me.mSingleSignOnID).Value = Me.GetString(Me.mUserIDMaster.Rows(i).Item("ID"))
                intTargetIndex = True
                Exit For
            End If
        Next

        Dim cbo6 As New DataGridViewComboBoxCell            '受付権限グループ
        cbo6.DataSource() = Me.mGroupMaster
        cbo6.ValueMember = "Code"
        cbo6.DisplayMember = "Text"
        Me.DgvSystem.Item(1, Me.mAcceptLevelDoReject) = cbo6
        cbo6.ReadOnly = False
        s = AppGlobal.System.AcceptLevelDoReject
        For i = 0 To Me.mGroupMaster.Rows.Count - 1
            Dim wCode As String = s
            Dim strCode As String = Me.GetString(Me.mGroupMaster.Rows(i).Item("Code"))
            If wCode = strCode Then
                ' A matched level is stored in the cell as a Byte.
                Me.DgvSystem.Item(1, Me.mAcceptLevelDoReject).Value = CType(s, Byte)
                intTargetIndex = True
                Exit For
            End If
        Next

        Dim chk1 As New DataGridViewCheckBoxCell            '入場券再発行自動印刷
        Me.DgvSystem.Item(1, Me.mAcceptAutoPrintTicket) = chk1
        chk1.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mAcceptAutoPrintTicket).Value = AppGlobal.System.AcceptAutoPrintTicket

        Dim cbo7 As New DataGridViewTextBoxCell         'カスタム動作
        cbo7.MaxInputLength = 5
        Me.DgvSystem.Item(1, Me.mCustomCode) = cbo7
        cbo7.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mCustomCode).Value = AppGlobal.System.CustomCode

        Dim chk2 As New DataGridViewCheckBoxCell            '入場券再発行　確認なし
        Me.DgvSystem.Item(1, Me.mAcceptReissueAndVote) = chk2
        chk2.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mAcceptReissueAndVote).Value = AppGlobal.System.AcceptReissueAndVote

        Dim chk9 As New DataGridViewCheckBoxCell            '新住所地(二重登録)対象者を有権者数に含める
        Me.DgvSystem.Item(1, Me.mTransAddVoter) = chk9
        chk9.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mTransAddVoter).Value = AppGlobal.System.TransAddVoter

        Dim chk6 As New DataGridViewCheckBoxCell            '複数開票区
        Me.DgvSystem.Item(1, Me.mPluralWard) = chk6
        chk6.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mPluralWard).Value = AppGlobal.System.PluralWard

        Dim chk4 As New DataGridViewCheckBoxCell            'カウンタ使用　期日前
        Me.DgvSystem.Item(1, Me.mCounterUseBefore) = chk4
        chk4.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mCounterUseBefore).Value = AppGlobal.System.CounterUseBefore

        Dim chk3 As New DataGridViewCheckBoxCell            'カウンタ使用　不在者
        Me.DgvSystem.Item(1, Me.mCounterUseAbsent) = chk3
        chk3.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mCounterUseAbsent).Value = AppGlobal.System.CounterUseAbsent

        Dim chk5 As New DataGridViewCheckBoxCell            '職権消除者を有権者数に含める
        Me.DgvSystem.Item(1, Me.mErasedCanVote) = chk5
        chk5.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mErasedCanVote).Value = AppGlobal.System.ErasedCanVote

        Dim cbo8 As New DataGridViewComboBoxCell            '県内転出者
        cbo8.DataSource() = Me.mTransVoteMaster
        cbo8.ValueMember = "Code"
        cbo8.DisplayMember = "Text"
        Me.DgvSystem.Item(1, Me.mTransPrefAddVoter) = cbo8
        cbo8.ReadOnly = False
        s = AppGlobal.System.TransPrefAddVoter

        For i = 0 To Me.mTransVoteMaster.Rows.Count - 1
            Dim wCode As String = s
            Dim strCode As String = Me.GetString(Me.mTransVoteMaster.Rows(i).Item("Code"))
            If wCode = strCode Then
                Me.DgvSystem.Item(1, Me.mTransPrefAddVoter).Value = s
                intTargetIndex = True
                Exit For
            End If
        Next

        Dim chk7 As New DataGridViewCheckBoxCell            '不在受理条件
        Me.DgvSystem.Item(1, Me.mAcceptAbsentDifferentAttr) = chk7
        chk7.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mAcceptAbsentDifferentAttr).Value = AppGlobal.System.AcceptAbsentDifferentAttr

        ' Early mode edits the path as text (up to 255 characters); same-day mode offers only the
        ' two fixed log locations.
        If Me.mSystemBefore Then
            Dim cbo9 As New DataGridViewTextBoxCell         'ログの出力先のディレクトリパス
            cbo9.MaxInputLength = 255
            Me.DgvSystem.Item(1, Me.mErrorLogDirPath) = cbo9
            cbo9.ReadOnly = False
            Me.DgvSystem.Item(1, Me.mErrorLogDirPath).Value = AppGlobal.System.ErrorLogDirPath

        Else
            Dim cbo16 As New DataGridViewComboBoxCell       'ログ出力先選択 DgvSystem-18
            ' Rebuilt on each call, with row indexes as codes.
            Me.mLogDataMaster = New DataTable
            Me.mLogDataMaster.Columns.Add("Code")
            Me.mLogDataMaster.Columns.Add("Text")

            For i = 0 To Me.mSelectLogPath.Length - 1
                Me.mLogDataMaster.Rows.Add(i, Me.mSelectLogPath(i))
            Next
            cbo16.DataSource() = Me.mLogDataMaster
            cbo16.ValueMember = "Code"
            cbo16.DisplayMember = "Text"
            Me.DgvSystem.Item(1, Me.mErrorLogDirPath) = cbo16
            cbo16.ReadOnly = False

            'フォルダの選択を優先
            Dim wConnectionString As OleDbConnectionStringBuilder = AppGlobal.DB.GetConnectionStringMdb(0)
            ' Example: data source D:\db\a.mdb gives D:\db\log. A stored path equal to that, or
            ' the code "1", selects the MDB-side choice; anything else selects the program folder.
            Dim dbPath As String = String.Empty
            If wConnectionString.DataSource.Length > 0 Then
                dbPath = (System.IO.Path.GetDirectoryName(wConnectionString.DataSource) & "\log")
            End If
            If (AppGlobal.System.ErrorLogDirPath.Equals(dbPath) Or AppGlobal.System.ErrorLogDirPath.Equals("1")) Then
                Me.DgvSystem.Item(1, Me.mErrorLogDirPath).Value = "1"
            Else
                Me.DgvSystem.Item(1, Me.mErrorLogDirPath).Value = "0"
            End If
        End If

        Dim chk8 As New DataGridViewCheckBoxCell            '４か月抹消は異動日を含む
        Me.DgvSystem.Item(1, Me.mForMnthErsn) = chk8
        chk8.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mForMnthErsn).Value = AppGlobal.System.ForMnthErsn

        Dim cbo17 As New DataGridViewComboBoxCell       '帳票印刷時の日付の表示形式
        cbo17.DataSource() = Me.mPrtDateMaster
        cbo17.ValueMember = "Code"
        cbo17.DisplayMember = "Text"
        Me.DgvSystem.Item(1, Me.mPrtDateFormat) = cbo17
        cbo17.ReadOnly = False
        s = AppGlobal.System.PrtDateFormat

        ' Matches on the stored pattern text and sets the row index as the value, which equals
        ' that row's code because the codes are 0 to 3 in row order.
        For i = 0 To Me.mPrtDateMaster.Rows.Count - 1
            Dim wCode As String = s
            Dim strCode As String = Me.GetString(Me.mPrtDateMaster.Rows(i).Item("Text"))
            If wCode = strCode Then
                Me.DgvSystem.Item(1, Me.mPrtDateFormat).Value = CType(i, String)
                intTargetIndex = True
                Exit For
            End If
        Next

        Dim chk12 As New DataGridViewCheckBoxCell           '前日補正
        Me.DgvSystem.Item(1, Me.mRevision) = chk12
        chk12.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mRevision).Value = AppGlobal.System.Revision

        ' Digit counts per generation, two characters each, made numeric-only by the editing
        ' handler.
        Dim cbo18 As New DataGridViewTextBoxCell           '続柄コードの１世代の桁数（システム側）
        cbo18.MaxInputLength = 2
        Me.DgvSystem.Item(1, Me.mRelationSystemCode) = cbo18
        cbo18.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mRelationSystemCode).Value = AppGlobal.System.RelationSystemCode
        Dim cbo19 As New DataGridViewTextBoxCell           '続柄コードの１世代の桁数（HOST側）
        cbo19.MaxInputLength = 2
        Me.DgvSystem.Item(1, Me.mRelationHostCode) = cbo19
        cbo19.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mRelationHostCode).Value = AppGlobal.System.RelationHostCode

        Dim chk13 As New DataGridViewCheckBoxCell           '即時無効処理を行うか否か
        Me.DgvSystem.Item(1, Me.mInvalidProcess) = chk13
        chk13.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mInvalidProcess).Value = AppGlobal.System.InvalidProcess

        Dim chk14 As New DataGridViewCheckBoxCell           'EXCEL帳票を使用するか否か
        Me.DgvSystem.Item(1, Me.mUseExcelReport) = chk14
        chk14.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mUseExcelReport).Value = AppGlobal.System.UseExcelReport

        Dim chk15 As New DataGridViewCheckBoxCell           'EXCEL帳票プレビュー時にファイル保存するか否か
        Me.DgvSystem.Item(1, Me.mXLSPrevToSave) = chk15
        chk15.ReadOnly = False
        Me.DgvSystem.Item(1, Me.mXLSPrevToSave).Value = AppGlobal.System.XLSPrevToSave

        Return strAll

    End Function

    ''' <summary>
    ''' Fills DgvBefore with its 19 early-voting rows, mostly checkboxes, plus the default file
    ''' name, the proxy-vote threshold and the V6/V8 version combo.
    ''' </summary>
    Private Function initBeforeInfoDGV() As Boolean
        Dim strAll As Boolean = True

        Me.DgvBefore.RowCount = 0
        Me.DgvBefore.RowCount = Me.mBeforeInfoTitleTBL.Length

        Dim i As Integer

        For i = 0 To Me.mBeforeInfoTitleTBL.Length - 1
            Me.DgvBefore.Item(0, i).Value = Me.mBeforeInfoTitleTBL(i)
            Me.DgvBefore.Rows(i).HeaderCell.Value = (i + 1).ToString
        Next

        Dim chk17 As New DataGridViewCheckBoxCell           '当日用分割　既定項目選択
        Me.DgvBefore.Item(1, Me.mDivideDefaultAll) = chk17
        chk17.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mDivideDefaultAll).Value = AppGlobal.System.DivideDefaultAll

        Dim cbo4 As New DataGridViewTextBoxCell         '当日用分割 既定ファイル名
        cbo4.MaxInputLength = 20
        Me.DgvBefore.Item(1, Me.mDivideDefaultName1) = cbo4
        cbo4.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mDivideDefaultName1).Value = AppGlobal.System.DivideDefaultName1

        Dim chk1 As New DataGridViewCheckBoxCell            '滞在地投票受付時 宛名ラベル印刷を実行
        Me.DgvBefore.Item(1, Me.mAcceptPrintSendLabel) = chk1
        chk1.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptPrintSendLabel).Value = AppGlobal.System.AcceptPrintSendLabel

        Dim chk2 As New DataGridViewCheckBoxCell            '郵便投票受付時 宛名ラベル印刷を実行
        Me.DgvBefore.Item(1, Me.mAcceptPrintAddressLabel) = chk2
        chk2.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptPrintAddressLabel).Value = AppGlobal.System.AcceptPrintAddressLabel

        Dim chk3 As New DataGridViewCheckBoxCell            '施設投票受付時 不在者投票証印刷を実行
        Me.DgvBefore.Item(1, Me.mAcceptPrintCertificateHome) = chk3
        chk3.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptPrintCertificateHome).Value = AppGlobal.System.AcceptPrintCertificateHome

        Dim chk20 As New DataGridViewCheckBoxCell           '滞在地投票受付時 送付書印刷を実行
        Me.DgvBefore.Item(1, Me.mAcceptPrintSendStay) = chk20
        chk20.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptPrintSendStay).Value = AppGlobal.System.AcceptPrintSendStay

        '施設投票受付時 送付書印刷を実行
        Dim chk21 As New DataGridViewCheckBoxCell
        Me.DgvBefore.Item(1, Me.mAcceptPrintSendInstitution) = chk21
        chk21.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptPrintSendInstitution).Value = AppGlobal.System.AcceptPrintSendInstitution

        '郵便投票受付時 送付書印刷を実行
        Dim chk22 As New DataGridViewCheckBoxCell
        Me.DgvBefore.Item(1, Me.mAcceptPrintSendPost) = chk22
        chk22.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptPrintSendPost).Value = AppGlobal.System.AcceptPrintSendPost

        Dim chk4 As New DataGridViewCheckBoxCell            '投票拒否時受付処理を実行
        Me.DgvBefore.Item(1, Me.mAcceptReasonEnterAction) = chk4
        chk4.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptReasonEnterAction).Value = AppGlobal.System.AcceptReasonEnterAction

        Dim chk5 As New DataGridViewCheckBoxCell            '窓口別投票者数の帳票を印刷する
        Me.DgvBefore.Item(1, Me.mAcceptUseCountPrint) = chk5
        chk5.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptUseCountPrint).Value = AppGlobal.System.AcceptUseCountPrint

        Dim chk6 As New DataGridViewCheckBoxCell            '執行日以降の異動情報を取り込まない
        Me.DgvBefore.Item(1, Me.mDisregardAfterExecution) = chk6
        chk6.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mDisregardAfterExecution).Value = AppGlobal.System.DisregardAfterExecution

        '不在者調書での投票事由別集計票を使用する
        Dim chk23 As New DataGridViewCheckBoxCell
        Me.DgvBefore.Item(1, Me.mUseReportReasonTotal) = chk23
        chk23.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mUseReportReasonTotal).Value = AppGlobal.System.UseReportReasonTotal

        Dim chk26 As New DataGridViewCheckBoxCell           '約系参照時の交付数と返票数の計算
        Me.DgvBefore.Item(1, Me.mSubtractCountRetuen) = chk26
        chk26.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mSubtractCountRetuen).Value = AppGlobal.System.SubtractCountRetuen

        Dim cbo11 As New DataGridViewTextBoxCell            '別紙を使用する代理投票件数
        ' Two characters, so the threshold can be at most 99.
        cbo11.MaxInputLength = 2
        Me.DgvBefore.Item(1, Me.mUseAnotherPaperRptVote) = cbo11
        cbo11.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mUseAnotherPaperRptVote).Value = AppGlobal.System.UseAnotherPaperRptVote

        Dim chk8 As New DataGridViewCheckBoxCell            '資格ありの者が使う場合も別紙を使用する
        Me.DgvBefore.Item(1, Me.mUseQualifiedRptVote) = chk8
        chk8.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mUseQualifiedRptVote).Value = AppGlobal.System.UseQualifiedRptVote

        '不在者投票事務処理機能を使用する
        Dim chk12 As New DataGridViewCheckBoxCell
        Me.DgvBefore.Item(1, Me.mEnforceInstiTrans) = chk12
        chk12.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mEnforceInstiTrans).Value = AppGlobal.System.EnforceInstiTrans

        Dim cbo14 As New DataGridViewComboBoxCell           '請求区分マスタ（不在請求方法）
        ' Built here rather than in stockMasterTable; codes 0 and 1 are the indexes into
        ' mSelectDivRequest, which BtnUpdate_Click and getInputValues rely on.
        Me.mDivRequest = New DataTable
        Me.mDivRequest.Columns.Add("Code")
        Me.mDivRequest.Columns.Add("Text")

        For i = 0 To Me.mSelectDivRequest.Length - 1
            Me.mDivRequest.Rows.Add(i, Me.mSelectDivRequest(i))
        Next
        cbo14.DataSource() = Me.mDivRequest
        cbo14.ValueMember = "Code"
        cbo14.DisplayMember = "Text"
        Me.DgvBefore.Item(1, Me.mDivRequestVersion) = cbo14
        cbo14.ReadOnly = False
        ' Selects the row whose text equals the stored version; an unknown version leaves the cell
        ' empty, which is saved as "V6".
        For i = 0 To Me.mDivRequest.Rows.Count - 1
            Dim wCode As String = AppGlobal.System.DivRequestVersion
            Dim strCode As String = Me.GetString(Me.mDivRequest.Rows(i).Item("Text"))
            If wCode = strCode Then
                Me.DgvBefore.Item(1, Me.mDivRequestVersion).Value = Me.mDivRequest.Rows(i).Item("Code")
                Exit For
            End If
        Next

        Dim chk18 As New DataGridViewCheckBoxCell            'EtoSとの連携を行う
        Me.DgvBefore.Item(1, Me.mEtosCooperation) = chk18
        chk18.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mEtosCooperation).Value = AppGlobal.System.EtosCooperation

        '施設投票受付時にバーコード検索対応を行う 2015/02/06
        Dim chk24 As New DataGridViewCheckBoxCell
        Me.DgvBefore.Item(1, Me.mAcceptHomeReadBarcode) = chk24
        chk24.ReadOnly = False
        Me.DgvBefore.Item(1, Me.mAcceptHomeReadBarcode).Value = AppGlobal.System.AcceptHomeReadBarcode

        Return strAll

    End Function

    ''' <summary>
    ''' Fills DgvAfter with its 8 same-day rows: checkboxes, the restart count, the vote-rate combo
    ''' and the replacement text.
    ''' </summary>
    Private Function initAfterInfoDGV() As Boolean
        Dim strAll As Boolean = True

        Me.DgvAfter.RowCount = 0
        Me.DgvAfter.RowCount = Me.mAfterInfoTitleTBL.Length

        Dim i As Integer, s As String

        For i = 0 To Me.mAfterInfoTitleTBL.Length - 1
            Me.DgvAfter.Item(0, i).Value = Me.mAfterInfoTitleTBL(i)
            Me.DgvAfter.Rows(i).HeaderCell.Value = (i + 1).ToString
        Next

        Dim chk1 As New DataGridViewCheckBoxCell            '当日投票者数に期日前投票者数を含む
        Me.DgvAfter.Item(1, Me.mSumVoterAddBefore) = chk1
        chk1.ReadOnly = False
        Me.DgvAfter.Item(1, Me.mSumVoterAddBefore).Value = AppGlobal.System.SumVoterAddBefore

        Dim chk2 As New DataGridViewCheckBoxCell            '当日投票者数に不在者投票者数を含む
        Me.DgvAfter.Item(1, Me.mSumVoterAddAbsent) = chk2
        chk2.ReadOnly = False
        Me.DgvAfter.Item(1, Me.mSumVoterAddAbsent).Value = AppGlobal.System.SumVoterAddAbsent

        Dim cbo2 As New DataGridViewTextBoxCell         '再起動メッセージを表示する受付動作回数
        cbo2.MaxInputLength = 5
        Me.DgvAfter.Item(1, Me.mReactivationCount) = cbo2
        cbo2.ReadOnly = False
        Me.DgvAfter.Item(1, Me.mReactivationCount).Value = AppGlobal.System.ReactivationCount

        Dim cbo1 As New DataGridViewComboBoxCell            '投票率計算表示
        cbo1.DataSource() = Me.mVoteRateMaster
        cbo1.ValueMember = "Code"
        cbo1.DisplayMember = "Text"
        Me.DgvAfter.Item(1, Me.mRateShow) = cbo1
        cbo1.ReadOnly = False
        ' The enum's numeric text is matched against the "0" to "2" codes of mVoteRateMaster.
        s = AppGlobal.System.RateShow

        For i = 0 To Me.mVoteRateMaster.Rows.Count - 1
            Dim wCode As String = s
            Dim strCode As String = Me.GetString(Me.mVoteRateMaster.Rows(i).Item("Code"))
            If wCode = strCode Then
                Me.DgvAfter.Item(1, Me.mRateShow).Value = s
                Exit For
            End If
        Next

        Dim chk3 As New DataGridViewCheckBoxCell            '画面上の表示文言を置換
        Me.DgvAfter.Item(1, Me.mReplaceRetuen) = chk3
        chk3.ReadOnly = False
        Me.DgvAfter.Item(1, Me.mReplaceRetuen).Value = AppGlobal.System.ReplaceRetuen

        Dim cbo3 As New DataGridViewTextBoxCell         '置換文言
        cbo3.MaxInputLength = 5
        Me.DgvAfter.Item(1, Me.mReplaceRetuenText) = cbo3
        cbo3.ReadOnly = False
        Me.DgvAfter.Item(1, Me.mReplaceRetuenText).Value = AppGlobal.System.ReplaceRetuenText

        Dim chk5 As New DataGridViewCheckBoxCell            '投票録の項目で補正登録者数を使用（不在の受理数も）
        Me.DgvAfter.Item(1, Me.mUseReportTempVote) = chk5
        chk5.ReadOnly = False
        Me.DgvAfter.Item(1, Me.mUseReportTempVote).Value = AppGlobal.System.UseReportTempVote

        Dim chk4 As New DataGridViewCheckBoxCell            '投票録の項目で投票所投票者数の仮投票者数（不在者の不受理・拒否も）を使用
        Me.DgvAfter.Item(1, Me.mUseReportRevised) = chk4
        chk4.ReadOnly = False
        Me.DgvAfter.Item(1, Me.mUseReportRevised).Value = AppGlobal.System.UseReportRevised

        Return strAll

    End Function

    ''' <summary>
    ''' Runs a code/name query over a table or view and returns the result through wTable2, with
    ''' columns renamed Code, Text and Sort. Returns False, leaving wTable2 untouched, when the
    ''' database is missing, not created or the query fails.
    ''' </summary>
    Private Function GetMasterDataCodeItemString(ByRef bolEmptyItem As Boolean, ByRef strViewName As String, ByRef strCodeField As String, ByRef strNameField As String, ByRef strOrderField As String, Optional ByRef wTable2 As System.Data.DataTable = Nothing, Optional ByVal wWherePlus As String = Nothing) As Boolean
        If AppGlobal.DB Is Nothing Then Return False
        If AppGlobal.DB.IsCreated = False Then Return False

        Dim strAll As Boolean = True

        '検索情報の生成
        If (wWherePlus <> Nothing) Then
            If (wWherePlus.Length > 0) Then
                wWherePlus = " WHERE " & wWherePlus
            Else
                wWherePlus = String.Empty
            End If
        Else
            wWherePlus = String.Empty
        End If

        ' Example for 投票事由マスタ with no filter: SELECT [c_key]AS[Code],[c_data]AS[Text]
        ' ,[c_key]AS[Sort] FROM 投票事由マスタ  ORDER BY [c_key] ASC; a non-empty wWherePlus replaces
        ' @WHERE with " WHERE ..." instead.
        Dim strSQL As String = "SELECT [" & strCodeField & "]AS[Code],[" & strNameField & "]AS[Text] ,[" & strOrderField & "]AS[Sort] FROM " & strViewName & " @WHERE " & _
               "ORDER BY [" & strOrderField & "] ASC;"
        strSQL = strSQL.Replace("@WHERE", wWherePlus)

        Dim dsWork As DataTable = Nothing
        Try
            dsWork = AppGlobal.DB.GetDataTable(strSQL)
            ' wTable2 and dsWork refer to the same DataTable object.
            wTable2 = dsWork
        Catch ex As Exception
            ' The error box includes the SQL text that failed.
            Me.ShowErrorBox(AppGlobal.User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            strAll = False
        Finally
            If dsWork Is Nothing = False Then
                dsWork.Dispose()
                dsWork = Nothing
            End If
        End Try

        Return strAll
    End Function
    ''' <summary>
    ''' Builds every lookup table the grids bind to; Form_Shown calls it before any init method.
    ''' </summary>
    Private Sub stockMasterTable()
        Dim bolRes As Boolean
        Dim chk As Integer
        Dim wName As String

        '投票事由マスタ
        bolRes = Me.GetMasterDataCodeItemString(True, "投票事由マスタ", "c_key", "c_data", "c_key", Me.mVoteReasonMaster, Nothing)

        ' chk advances only when a row is kept, because Delete plus AcceptChanges removes the row
        ' and shifts the next one into its place. Example: rows "A", "", "B" are read at positions
        ' 0, 1, 1, and "B" is kept.
        chk = 0
        Dim i As Integer
        For i = 0 To Me.mVoteReasonMaster.Rows.Count - 1
            wName = Me.GetString(Me.mVoteReasonMaster.Rows(chk).Item("Text"))
            If Trim(wName) = "" Then
                Me.mVoteReasonMaster.Rows(chk).Delete()
                Me.mVoteReasonMaster.Rows(chk).AcceptChanges()
            Else
                chk = chk + 1
            End If
        Next

        ' Appended after filtering, so the "not selected" row is always last.
        Me.mVoteReasonMaster.Rows.Add(Me.NOT_SELECT_ID, Me.NOT_SELECT_TEXT)

        ' Fixed tables use untyped columns, which are String, so their codes compare as text with
        ' the strings built in the init methods.
        Me.mBarcodeIDMaster = New DataTable
        Me.mBarcodeIDMaster.Columns.Add("Code")
        Me.mBarcodeIDMaster.Columns.Add("Text")
        Me.mBarcodeIDMaster.Rows.Add(Me.BARCODE_USE_NONE_CD, Me.BARCODE_USE_NONE)
        Me.mBarcodeIDMaster.Rows.Add(Me.BARCODE_USE_ABS_CD, Me.BARCODE_USE_ABS)
        Me.mBarcodeIDMaster.Rows.Add(Me.BARCODE_USE_ALWAYS_CD, Me.BARCODE_USE_ALWAYS)

        ' Fills mUserIDMaster for the single sign-on ID combo.
        Call Me.getUserInformationData()

        Me.mTransVoteMaster = New DataTable
        Me.mTransVoteMaster.Columns.Add("Code")
        Me.mTransVoteMaster.Columns.Add("Text")
        Me.mTransVoteMaster.Rows.Add(Me.TRANS_ADD_VOTE_VOTE_CD, Me.TRANS_ADD_VOTE_VOTE)
        Me.mTransVoteMaster.Rows.Add(Me.TRANS_ADD_VOTE_ALWAYS_CD, Me.TRANS_ADD_VOTE_ALWAYS)
        Me.mTransVoteMaster.Rows.Add(Me.TRANS_ADD_VOTE_NONE_CD, Me.TRANS_ADD_VOTE_NONE)

        Me.mVoteRateMaster = New DataTable
        Me.mVoteRateMaster.Columns.Add("Code")
        Me.mVoteRateMaster.Columns.Add("Text")
        Me.mVoteRateMaster.Rows.Add(Me.VOTE_RATE_NONE_CD, Me.VOTE_RATE_NONE)
        Me.mVoteRateMaster.Rows.Add(Me.VOTE_RATE_INDIVIDUAL_CD, Me.VOTE_RATE_INDIVIDUAL)
        Me.mVoteRateMaster.Rows.Add(Me.VOTE_RATE_EXCLUSION_CD, Me.VOTE_RATE_EXCLUSION)

        ' Level is both the code and the sort key, so groups are listed by ascending level.
        bolRes = Me.GetMasterDataCodeItemString(True, "グループ情報", "レベル", "グループ", "レベル", Me.mGroupMaster, Nothing)

        '帳票印刷時の日付の表示形式
        Me.mPrtDateMaster = New DataTable
        Me.mPrtDateMaster.Columns.Add("Code")
        Me.mPrtDateMaster.Columns.Add("Text")
        Me.mPrtDateMaster.Rows.Add(Me.PRT_DATEFORMAT_CD_1, Me.PRT_DATEFORMAT_1)
        Me.mPrtDateMaster.Rows.Add(Me.PRT_DATEFORMAT_CD_2, Me.PRT_DATEFORMAT_2)
        Me.mPrtDateMaster.Rows.Add(Me.PRT_DATEFORMAT_CD_3, Me.PRT_DATEFORMAT_3)
        Me.mPrtDateMaster.Rows.Add(Me.PRT_DATEFORMAT_CD_4, Me.PRT_DATEFORMAT_4)

        Me.mPrtDateSMaster = New DataTable
        Me.mPrtDateSMaster.Columns.Add("Code")
        Me.mPrtDateSMaster.Columns.Add("Text")
        Me.mPrtDateSMaster.Rows.Add(Me.PRT_DATEFORMATS_CD_1, Me.PRT_DATEFORMATS_1)
        Me.mPrtDateSMaster.Rows.Add(Me.PRT_DATEFORMATS_CD_2, Me.PRT_DATEFORMATS_2)
        Me.mPrtDateSMaster.Rows.Add(Me.PRT_DATEFORMATS_CD_3, Me.PRT_DATEFORMATS_3)
        Me.mPrtDateSMaster.Rows.Add(Me.PRT_DATEFORMATS_CD_4, Me.PRT_DATEFORMATS_4)

    End Sub

    ''' <summary>
    ''' Loads the ID column of ユーザー情報 into mUserIDMaster and adds a NOT_SELECT_TEXT row at the end;
    ''' returns False when the database is unavailable or the query fails.
    ''' </summary>
    Private Function getUserInformationData() As Boolean
        Dim strAll As Boolean = True

        If AppGlobal.DB Is Nothing Then Return False
        If AppGlobal.DB.IsCreated = False Then Return False

        Dim strSQL As String
        '検索SQL生成
        strSQL = "SELECT [ID] " & _
                "FROM [ユーザー情報] "

        Dim dsWork As DataTable = Nothing
        Try
            dsWork = AppGlobal.DB.GetDataTable(strSQL)
            ' The extra row makes the "not selected" choice appear in the sign-on ID combo.
            dsWork.Rows.Add(Me.NOT_SELECT_TEXT)
            Me.mUserIDMaster = dsWork
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "ユーザー情報の取得中にエラーが発生しました。", ex, strSQL)
            strAll = False                        'ユーザー情報を取得できません
        Finally
            If Not dsWork Is Nothing Then
                dsWork.Dispose()
                dsWork = Nothing
            End If
        End Try

        Return strAll
    End Function


#End Region '内部処理部

End Class
