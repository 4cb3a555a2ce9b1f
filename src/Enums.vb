''' <summary>感嘆符に対応する切開区分</summary>
Public Enum AcceptClearKind

    NONE = 0
    KANA = 1
    BIRTHDAY = 2

End Enum

''' <summary>カナ区分</summary>
Public Enum AcceptKanaTextKind

    KANAHALF = 0
    HIRAGANA = 1

End Enum

''' <summary>代理人区分</summary>
Public Enum AcceptVoterTypeKind

    NONE = 0 '無し
    PROXY = 1 '代理
    SELF = 2 '自身

End Enum

''' <summary>バーコード項目の種別</summary>
Public Enum BarcodeItemKind

    NONE = &H80000000I
    投票区コード = 0
    簿冊番号
    頁番号
    行番号
    性別コード
    執行日ID
    個人番号
    名簿区分
    ''' <summary>
    ''' &amp;HFF is 255, so 8 through 254 have no member.
    ''' </summary>
    IRREGULAR = &HFF

End Enum

''' <summary>異動区分</summary>
Public Enum ChangeCodeKind00

    ''' <summary>
    ''' Unassigned members continue from the previous explicit value: 国外転出 11, 県外転出 12, 県内転出 13,
    ''' 転出取消 14; 死亡 41 through 失踪宣告 43; 職権消除 51, 職権回復 52.
    ''' </summary>
    NONE = 0

    国外転出 = 11
    県外転出
    県内転出
    転出取消

    死亡 = 41
    国籍喪失
    失踪宣告

    職権消除 = 51
    職権回復

End Enum

Public Enum ChangeCodeKind01

    ''' <summary>
    ''' 誤載 31 is followed by 新住所地 32, 四ヶ月抹消 33 and 補正登録 34.
    ''' </summary>
    NONE = 0

    十一条 = 21
    誤載 = 31
    新住所地
    四ヶ月抹消
    補正登録

End Enum

Public Enum ChangeCodeKind91

    ''' <summary>
    ''' 補正登録 is pinned to 34 although 他市登録 is 32, so 33 has no member here, and 補正登録 keeps the same
    ''' value 34 it has in ChangeCodeKind01.
    ''' </summary>
    NONE = 0

    四条 = 21
    誤載 = 31
    他市登録
    補正登録 = 34

End Enum

''' <summary>異動IDコード</summary>
Public Enum ChangeCodeID As Byte

    住基 = 0
    一般選挙 = 1

    農業委員会 = 11
    海区 = 21

    財産区 = 31

    土地改良区 = 41

    国民投票 = 91

End Enum

''' <summary>開票区情報入力制御区分</summary>
Public Enum CheckSettingKind

    ALWAYS
    NEVER
    FORCE

End Enum

''' <summary>データベースの種類</summary>
Public Enum DatabaseKind

    ''' <summary>
    ''' None is Integer.MinValue and SqlServer is 0, MdbJet 1, MdbJetDouble 2, so a zero-initialised
    ''' field reads as SqlServer, not None.
    ''' </summary>
    None = &H80000000I
    SqlServer = 0
    MdbJet
    MdbJetDouble

End Enum

Public Enum ElectionKind

    ''' <summary>
    ''' 衆小 starts at 1 and the run ends with 国審 at 13. 農業 restarts at 50, giving 海区 51, 財産 52 and 土地
    ''' 53, and 国民 jumps to 99. Zero has no member, so a default-valued field holds an undefined
    ''' value rather than NONE.
    ''' </summary>
    NONE = &H80000000I
    衆小 = 1 '小選挙（衆議院比例代表選出議員選挙以外）
    衆比 '比例（衆議院比例代表選出議員選挙）
    衆補 '（衆議院議員補欠選挙）
    参小 '小選挙（参議院比例代表選出議員選挙以外）
    参比 '比例（参議院比例代表選出議員選挙）
    参補 '（参議院議員補欠選挙）
    知事 '（知事選挙）
    県議 '（都道府県の議会の議員の選挙）
    県補 '（知事選挙及び都道府県の議会の議員の補欠選挙）
    市長 '（市長選挙）
    市議 '（市の議会の議員の選挙）
    市補 '（市長選挙及び市の議会の議員の補欠選挙）
    国審 '（最高裁判所裁判官国民審査）
    農業 = 50 '（農業委員会委員の選挙）
    海区 '（海区漁業調整委員会委員の選挙）
    財産 '（財産区の議会の議員又は管理会の委員の選挙）
    土地 '（土地改良区の総会の役員の選挙）
    国民 = 99 '(国民投票)

End Enum

Public Enum ElectionListKind

    ''' <summary>
    ''' Every value is explicit, and 5 through 8 are unused.
    ''' </summary>
    NONE = &H80000000I
    通常 = 0
    農業委員会 = 1
    海区 = 2
    財産区 = 3
    土地改良区 = 4
    国民投票 = 9

End Enum

''' <summary>執行区分</summary>
Public Enum ElectionWorkKind

    ''' <summary>
    ''' 国政 is 1, 県政 2 and 市政 3; as in ElectionKind, 0 has no member.
    ''' </summary>
    NONE = &H80000000I
    国政 = 1
    県政
    市政

End Enum

''' <summary>和暦イニシャル変換 区分</summary>
Public Enum EraNameTextKind

    ''' <summary>
    ''' ONE_CHAR follows NORMAL as 1 and LOWER follows UPPER as 11, leaving 2–9 and 12–19
    ''' unassigned.
    ''' </summary>
    NORMAL = 0
    ONE_CHAR
    UPPER = 10 '大文字
    LOWER '小文字
    NUMBER = 20 '英数字

End Enum

''' <summary>エラー画面動作内容</summary>
Public Enum ErrorActionKind

    COMMON = 0
    DB_CONNECT
    DB_SELECT
    DB_UPDATE
    EXECUTE

End Enum

''' <summary>エラー画面発信元</summary>
Public Enum ErrorSenderKind

    COMMON = 0
    ACCEPT
    HOST
    PRINT

End Enum

''' <summary>FormAccept 及び派生クラスのデータセット状況</summary>
Public Enum FormAcceptStateKind

    ''' <summary>
    ''' UNINITIALIZE is 0, so a newly created field of this type starts in that state without any
    ''' assignment.
    ''' </summary>
    UNINITIALIZE    '未初期化
    NODATA          '初期化済みで対象データ無し
    DATA            '初期化済みで対象データ有り
    INITIALIZE_ERROR '初期化中にエラー発生

End Enum

''' <summary>親子情報ID</summary>
Public Enum FormIndex

    期日前_投票 = 100
    期日前_代理
    期日前_入場
    期日前_返票
    期日前_投票状況

    当日_投票 = 200
    当日_代理
    当日_入場
    当日_返票
    当日_前日補正

    返戻_個人 = 300
    返戻_世帯

    不在_投票所 = 400
    不在交付_滞在 = 410
    不在交付_施設
    不在交付_一括
    不在交付_郵便
    不在交付_船員船舶名簿
    不在交付_船員船舶指定
    不在交付_国外

    不在受理_一般 = 420
    不在受理_一括
    不在受理_船員指定
    不在受理_船員洋上
    不在受理_南極

    不在_返票 = 430

    帳票_メニュー = 500

    修正_投票情報 = 600
    修正_個人情報
    修正_二重一括
    修正_４抹一括

    登録_選挙 = 610
    登録_管轄区
    登録_多目的
    登録_施設

    連携_名簿取込 = 620
    連携_異動取込
    連携_ホスト転送
    連携_当日分割
    連携_当日取込

    管理_バックアップ = 630
    管理_リストア
    管理_初期化
    管理_汎用入替

    設計_バーコード = 700
    設計_ラベル
    設計_メッセージ
    設計_受付制御
    設計_アカウント
    設計_動作区分
    設計_詳細
    設計_端末

    商会_検索登録 = 800

End Enum

''' <summary>ファンクションモードの有効化区分</summary>
Public Enum FunctionEnabledKind

    ''' <summary>
    ''' ALWAYS is 0 and NONE is 4, so a field left at its default reads as ALWAYS, not NONE.
    ''' </summary>
    ALWAYS '常時
    NOERROR 'エラー無し
    NODATA
    DATA
    NONE

End Enum

''' <summary>ラベル項目</summary>
Public Enum LabelItem

    ''' <summary>
    ''' バーコード 0 through 投票所名称 26 count up one by one, so inserting a member mid-list would shift
    ''' every later value.
    ''' </summary>
    NONE = &H80000000I

    バーコード = 0
    漢字氏名
    カナ氏名半角
    カナ氏名全角
    生年月日
    名簿番号
    選挙名称
    投票事由
    投票区名
    性別漢字
    性別MW表記
    性別MF表記
    選挙管理委員会名
    施設管理番号
    選挙短縮名
    施設名
    発行日時
    発行場所
    市区町村名
    選挙管理委員長名
    選挙区名
    半角空白
    発行日付
    投票方法
    人数カウンタ
    請求方法
    投票所名称

End Enum

''' <summary>確認用メッセージ番号</summary>
Public Enum MessageID As Short

    ''' <summary>
    ''' As Short caps values at 32767, and the largest here is 4203. Each run restarts at an
    ''' explicit base and unassigned members count up from it; for example, PERSONINF新住所地未登録 is 11
    ''' and PERSONINF再転入回復日あり is 12.
    ''' </summary>
    PERSONINFメモ = 0

    PERSONINF受付済 = 10
    PERSONINF新住所地未登録
    PERSONINF再転入回復日あり
    PERSONINF書類呈示引続居住証明 = 50
    PERSONINF書類呈示船員南極
    PERSONINF書類呈示船員南極不在一括

    PERSONINF属性不一致交付 = 100
    PERSONINF属性不一致受理一般
    PERSONINF属性不一致受理船員
    PERSONINF属性不一致受理南極

    SEARCHINF条件未設定 = 1000
    SEARCHINF再検索未設定
    SEARCHINF日付不正
    SEARCHINF検索不可画面属性
    SEARCHINF検索不可画面バーコード
    SEARCHINF世帯検索不能
    SEARCHINF世帯検索対象未表示
    SEARCHINF名簿番号入力不正
    SEARCHINF名簿番号入力抜け
    ''' <summary>
    ''' Counting up from SEARCHINF条件未設定 1000 makes this member 1009.
    ''' </summary>
    SEARCHINF入力不可項目入力済み

    SEARCHINF抽出件数過多 = 1050
    SEARCHINF抽出なし
    SEARCHINF抽出なしバーコード
    SEARCHINF抽出なし単身世帯

    SEARCHINF受付可能選挙なし = 1100
    SEARCHINF受付可能選挙なし交付
    SEARCHINF受付可能選挙なし受理
    SEARCHINF受付可能選挙なし受理南極
    SEARCHINF受付可能選挙なし受理船員
    SEARCHINF受付可能選挙なし返票

    SEARCHINF受付場所受付不可開票区 = 1110

    SEARCHINF期日前対象者 = 1150
    SEARCHQUS期日前対象者
    SEARCHINF不在者対象者
    SEARCHQUS不在者対象者

    SEARCHINFコード桁数不正 = 1200

    ACCEPTINF受付完了期日前 = 2000
    ACCEPTINF受付完了期日前返票
    ACCEPTINF受付完了当日
    ACCEPTINF受付完了当日返票
    ACCEPTINF受付完了不在直接
    ACCEPTINF受付完了交付
    ACCEPTINF受付完了一括交付
    ACCEPTINF受付完了受理
    ACCEPTINF受付完了一括受理
    ACCEPTINF受付完了不在返票
    ''' <summary>
    ''' The explicit 2010 equals what counting from 2000 already gives, and so does 2014 below.
    ''' These keep this member and later ones fixed if earlier members are added, though such an
    ''' addition could then duplicate 2010.
    ''' </summary>
    ACCEPTINF受付完了返戻 = 2010
    ACCEPTINF受付完了代理
    ACCEPTINF受付完了代理更新
    ACCEPTINF受付完了再発行
    ACCEPTINF取消完了 = 2014
    ACCEPTINF取消完了再発行
    ACCEPTINF取消完了返戻
    ACCEPTINF取消完了交付
    ACCEPTINF取消完了受理
    ACCEPTINF取消完了返票

    ACCEPTQUS受付実施 = 2050
    ACCEPTQUS受付実施一括交付
    ACCEPTQUS受付実施一括受理
    ACCEPTQUS受付実施返戻世帯
    ACCEPTQUS拒否実施
    ACCEPTQUS拒否実施代理
    ACCEPTQUS取消実施
    ACCEPTQUS取消実施再発行
    ACCEPTQUS取消実施返戻
    ''' <summary>
    ''' Counting from 2050 ends at 2058 on the line above, so 2059 has no member; 取消実施交付 through
    ''' 取消実施返票 become 2061–2063.
    ''' </summary>
    ACCEPTQUS取消実施返戻世帯 = 2060
    ACCEPTQUS取消実施交付
    ACCEPTQUS取消実施受理
    ACCEPTQUS取消実施返票

    ACCEPTINF不在対象者 = 2100
    ACCEPTQUS不在対象者
    ACCEPTINF不在対象選挙
    ACCEPTQUS不在対象選挙
    ACCEPTQUS不在対象期日前実施
    ACCEPTINF期日前対象者
    ACCEPTQUS期日前対象者
    ACCEPTINF期日前対象選挙
    ACCEPTQUS期日前対象選挙
    ''' <summary>
    ''' Counting up from ACCEPTINF不在対象者 2100 reaches 2109 here.
    ''' </summary>
    ACCEPTQUS期日前対象不在実施
    ACCEPTINF再発行不可 = 2150
    ACCEPTINF再発行不可処理日
    ACCEPTQUS期日前再発行のみ
    ACCEPTINF期日前再発行のみ
    ACCEPTQUS当日再発行のみ
    ACCEPTINF当日再発行のみ

    ACCEPTQUS本日外受付 = 2200
    ACCEPTINF本日外受付当日
    ACCEPTQUS立会人未設定受付
    ''' <summary>
    ''' 立会人未設定受付 is 2202, so 2203 has no member.
    ''' </summary>
    ACCEPTQUS代理補助者登録 = 2204

    ACCEPTINF選挙未選択 = 2250
    ACCEPTINF不可選挙選択
    ACCEPTINF不可選挙選択取消
    ACCEPTINF受付日未指定
    ACCEPTINF日付入力不正
    ACCEPTINF項目未入力
    ACCEPTINF項目未指定
    ACCEPTINF項目未選択

    ACCEPTINF期日前不可端末 = 2300
    ACCEPTINF期日前拒否不可端末
    ACCEPTINF当日不可端末
    ACCEPTINF当日拒否不可端末
    ACCEPTINF当日不可選挙選択

    ACCEPTINF拒否不可画面 = 2350
    ACCEPTINF代理登録不可画面 = 2400
    ACCEPTINF代理投票未実行
    ACCEPTINF代理投票済未選択
    ACCEPTINF代理済投票以外選択
    ACCEPTINF返戻理由変更不可 = 2450
    ACCEPTINF返戻日変更不可
    ACCEPTINF世帯一括件数過多 = 2500
    ACCEPTINF世帯一括該当なし
    ACCEPTINF送付先内容確認 = 2550
    ACCEPTINF送付先内容確認未入力

    ACCEPTINF取消不可画面 = 2600
    ACCEPTINF取消投票未実行
    ACCEPTINF取消返戻未実行
    ACCEPTINF取消返戻未実行世帯
    ACCEPTINF取消返戻再発行済世帯
    ACCEPTINF取消交付以外
    ACCEPTINF取消受理以外
    ACCEPTINF取消返票以外
    ACCEPTINF取消当日以外

    PRINTQUSラベル実行バーコード = 3000
    PRINTQUSラベル実行宛名施設
    PRINTQUSラベル実行宛名個人
    PRINTQUSラベル実行宛名送付先
    PRINTQUSラベル実行宛名異動先
    PRINTQUS実行入場券 = 3050
    ''' <summary>
    ''' 3101 leaves 3051–3100 empty, and 転用登録再発行日返戻日 is 3102.
    ''' </summary>
    PRINTQUS転用登録再発行日処理日 = 3101
    PRINTQUS転用登録再発行日返戻日

    PRINTINFラベル実行不可画面 = 3200
    ''' <summary>
    ''' 3251 skips 3201–3250, and the run reaches 3256 at PRINTINF項目未指定.
    ''' </summary>
    PRINTINF宛名施設該当なし = 3251
    PRINTINF宛名送付先情報なし
    PRINTINFバーコード対象未指定
    PRINTINF宣誓書対象未指定
    PRINTINF不在対象未指定
    PRINTINF項目未指定

    PRINTINF返戻受付なし = 3300
    PRINTINF再発行受付なし

    OTHERQUS画面消去確認F3 = 4000
    OTHERQUS画面消去確認F4
    OTHERQUS編集破棄
    OTHERQUS編集破棄施設選択実施
    OTHERQUS編集破棄画面終了
    OTHERINFバーコード読取受付
    OTHERQUSバーコード検索による破棄確認

    OTHERQUS選挙人指定追加 = 4050
    OTHERQUS選挙人指定解除
    OTHERINF選挙人交付済なし

    OTHERQUS当日投票数更新確認 = 4100
    OTHERQUS当日投票数更新完了
    OTHERINF当日投票数システム日付不正
    OTHERINF当日投票数該当情報なし

    OTHERINF世帯情報使用不可端末 = 4150
    OTHERINF施設番号不正
    OTHERINF施設番号未登録
    OTHERINF選挙人指定重複

    OTHERINF項目未入力 = 4200
    OTHERINF項目未選択
    OTHERINF項目入力値不正
    ''' <summary>
    ''' Counting from OTHERINF項目未入力 4200 gives 4203 here, the largest MessageID value.
    ''' </summary>
    OTHERINF項目選択不能

End Enum

Public Enum MessageIconKind As Byte

    NONE = 0

    SYS_INFORMATION
    SYS_WARNING
    SYS_ERROR
    SYS_QUESTION

    ''' <summary>
    ''' ExclamationMark shares value 2 with SYS_WARNING, so ToString or Enum.GetName on 2 may return
    ''' either name; compare by value, not by name.
    ''' </summary>
    ExclamationMark = SYS_WARNING '感嘆符（警告アイコン）

    ''' <summary>
    ''' 255 is the largest Byte value.
    ''' </summary>
    CUSTOM = 255

End Enum

Public Enum MessageShowKind As Byte

    NONE '非表示

    BOX_OK '可視：OKボタンのみ
    BOX_YESNO_Y '可視：OK、キャンセルボタン（初期選択：OKボタン）
    BOX_YESNO_N '可視：OK、キャンセルボタン（初期選択：キャンセルボタン）

    ''' <summary>
    ''' STATUSBAR is 10, set apart from the box kinds 1–3.
    ''' </summary>
    STATUSBAR = 10 'ステータスバー可視

End Enum

Public Enum MessageTypeCustomKind As Byte

    GENERAL                                         'カスタム非対象
    CUSTOM_期日前                                   '当日・返戻
    CUSTOM_当日                                     '期日前・返戻
    CUSTOM_返戻                                     '期日前・当日
    CUSTOM_不在                                     '期日前

End Enum

Public Enum OathLabelKind

    NONE '対象外
    ONE_BY_ONE '都度印刷
    REPRESENT '代表印刷

End Enum

'''<summary>参考率対象の表示区分</summary>
Public Enum RateShowKind

    NONE
    INDIVIDUAL  '個別のみ
    EXCLUSION   '欠抹・拒否除外(推奨)

End Enum

''' <summary>通知音区分</summary>
Public Enum SoundKind

    NONE = 0 '無し

    CONSOLE_BEEP '.NET Framework - BEEP

    SYSTEM_BEEP = 10 '.NET Framework - System.Media.SystemSounds.Beep.Play()
    SYSTEM_EXCLAMATION '.NET Framework - System.Media.SystemSounds.Exclamation.Play()
    SYSTEM_ASTERISK '.NET Framework - System.Media.SystemSounds.Asterisk.Play()
    SYSTEM_HAND '.NET Framework - System.Media.SystemSounds.Hand.Play()
    SYSTEM_QUESTION '.NET Framework - System.Media.SystemSounds.Question.Play()

    ''' <summary>
    ''' Members group by value: CONSOLE_BEEP is 1, the SYSTEM_ kinds 10–14 and CUSTOM 255.
    ''' </summary>
    CUSTOM = 255 '直接 - AppDomain.CurrentDomain.BaseDirectory \ fileName.wav を .NETFramework - System.Media.SoundPlayer().Play()

End Enum

''' <summary>
''' 7 has no member; 海区 3, 財産区 4 and 土地改良区 5 follow 農業委員会 2.
''' </summary>
Public Enum SystemDataKind As Integer

    一般 = 0
    市役所 = 1
    農業委員会 = 2
    海区
    財産区
    土地改良区
    信教Access = 6
    署名簿 = 8

End Enum

Public Enum SystemNameKind As Integer

    COMPUTER
    LOGONUSER
    LOGONDOMAIN

End Enum

Public Enum TerminalModeKind As Integer

    SERVER
    SPECIFIC

End Enum

Public Enum TransPrefAddVoterKind As Integer

    ''' <summary>
    ''' VOTED_ADD is 0, so it is the default of an unassigned field.
    ''' </summary>
    VOTED_ADD '投票種別・交付・返票（単抽出）・入場時の場合、選挙人を追加(推奨)
    ALWAYS_ADD '常に選挙人を追加
    NONE '選挙人は追加しない

End Enum

Public Enum UseIDKind As Integer

    ''' <summary>
    ''' NONE is -1, so a default-valued field holds ABSENCEUSE (0), not NONE.
    ''' </summary>
    NONE = -1
    ABSENCEUSE '不在投票所用
    ALWAYS '端末共有時

End Enum

''' <summary>アカウントの機能制限区分</summary>
Public Enum UserAccountFunction
    ''' <summary>
    ''' With no Flags attribute and sequential values 0–3, members cannot be combined: 検索 Or 受付
    ''' gives 3, which is 取消.
    ''' </summary>
    ALL
    検索
    受付
    取消
End Enum

''' <summary>投票状況区分</summary>
Public Enum VoteStateKind

    ''' <summary>
    ''' 交付 1 through 名簿対照 10 count up one by one.
    ''' </summary>
    NONE = &H80000000I

    交付 = 1
    受理
    返票
    保留
    拒否

    期日前
    当日
    交付無効
    受理無効
    名簿対照

End Enum

Public Enum WayOfNoElectionKind

    ''' <summary>
    ''' With NONE at -1, the default value 0 is COUNTING.
    ''' </summary>
    NONE = -1
    COUNTING '開票区数
    CONSTITUENCY '選挙区数

End Enum
