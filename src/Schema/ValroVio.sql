-- ValroVio のデータベース（SQL Server、DbKind SQL）のスキーマ
-- プログラムが読み書きするテーブルとビューを作り、起動とログインに要る行だけを登録する。
--   グループ「管理者」（レベル 255、全ての権限）、ユーザー ID「admin」パスワード「admin」（平文で照合）、
--   和暦マスタの明治～平成（令和は Login が起動時に追加する）。
-- Login が起動時に自分で作るビュー（期日前帳票リスト関連マスタ～期日前帳票その他関連マスタ、
-- 当日帳票状況関連マスタ・当日帳票投票数関連マスタ、入場券再発行理由マスタ、自治体情報マスタ、
-- 執行日別施設別不在交付件数）はここでは作らない（Login が無ければ作る）。
-- CREATE VIEW はバッチの先頭に置くため、ビューごとに GO で区切る。

-- ================================================================
-- コード・設定
-- ================================================================

-- 汎用コードマスタ（c_id ごとのコード表。名前付きのマスタはこの表のビュー）
CREATE TABLE [SENCOM] (
    [c_id] nvarchar(4) NOT NULL,
    [c_key] nvarchar(20) NOT NULL,
    [c_skey] nvarchar(20) NOT NULL,
    [c_data] nvarchar(100) NULL,
    [c_wk] nvarchar(100) NULL,
    [c_swk] nvarchar(100) NULL,
    [c_ad] nvarchar(200) NULL,
    [c_seki] nvarchar(100) NULL,
    [c_scd] nvarchar(20) NULL,
    [c_ad1] nvarchar(200) NULL,
    [c_ad2] nvarchar(200) NULL,
    CONSTRAINT [PK_SENCOM] PRIMARY KEY ([c_id], [c_key], [c_skey])
);

-- 汎用マスタ（ID ごとの設定値・コード表。設定端末はコンピューター名（大文字）、端末共通は空文字か NULL）
CREATE TABLE [汎用マスタ] (
    [ID] nvarchar(10) NULL,
    [設定端末] nvarchar(64) NULL,
    [CodeI] int NULL,
    [CodeS] nvarchar(50) NULL,
    [DataI] int NULL,
    [DataS] nvarchar(500) NULL,
    [DataD] datetime NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL
);

-- 汎用マスタと同じ列の表（ID の無い行を持つ）
CREATE TABLE [執行日IDマスタ] (
    [ID] nvarchar(10) NULL,
    [設定端末] nvarchar(64) NULL,
    [CodeI] int NULL,
    [CodeS] nvarchar(50) NULL,
    [DataI] int NULL,
    [DataS] nvarchar(500) NULL,
    [DataD] datetime NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL
);

CREATE TABLE [不可能選挙マスタ] (
    [ID] nvarchar(10) NULL,
    [設定端末] nvarchar(64) NULL,
    [CodeI] int NULL,
    [CodeS] nvarchar(50) NULL,
    [DataI] int NULL,
    [DataS] nvarchar(500) NULL,
    [DataD] datetime NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL
);

CREATE TABLE [F表記期日前マスタ] (
    [ID] nvarchar(10) NULL,
    [設定端末] nvarchar(64) NULL,
    [CodeI] int NULL,
    [CodeS] nvarchar(50) NULL,
    [DataI] int NULL,
    [DataS] nvarchar(500) NULL,
    [DataD] datetime NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL
);

CREATE TABLE [F表記当日マスタ] (
    [ID] nvarchar(10) NULL,
    [設定端末] nvarchar(64) NULL,
    [CodeI] int NULL,
    [CodeS] nvarchar(50) NULL,
    [DataI] int NULL,
    [DataS] nvarchar(500) NULL,
    [DataD] datetime NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL
);

CREATE TABLE [ラベルレイアウトマスタ] (
    [ID] nvarchar(10) NULL,
    [設定端末] nvarchar(64) NULL,
    [CodeI] int NULL,
    [CodeS] nvarchar(50) NULL,
    [DataI] int NULL,
    [DataS] nvarchar(500) NULL,
    [DataD] datetime NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL
);

-- SENCOM と同じ列の表
CREATE TABLE [選挙種別マスタ] (
    [c_id] nvarchar(4) NOT NULL,
    [c_key] nvarchar(20) NOT NULL,
    [c_skey] nvarchar(20) NOT NULL,
    [c_data] nvarchar(100) NULL,
    [c_wk] nvarchar(100) NULL,
    [c_swk] nvarchar(100) NULL,
    [c_ad] nvarchar(200) NULL,
    [c_seki] nvarchar(100) NULL,
    [c_scd] nvarchar(20) NULL,
    [c_ad1] nvarchar(200) NULL,
    [c_ad2] nvarchar(200) NULL,
    CONSTRAINT [PK_選挙種別マスタ] PRIMARY KEY ([c_id], [c_key], [c_skey])
);

CREATE TABLE [名簿印刷プリンタマスタ] (
    [c_id] nvarchar(4) NOT NULL,
    [c_key] nvarchar(20) NOT NULL,
    [c_skey] nvarchar(20) NOT NULL,
    [c_data] nvarchar(100) NULL,
    [c_wk] nvarchar(100) NULL,
    [c_swk] nvarchar(100) NULL,
    [c_ad] nvarchar(200) NULL,
    [c_seki] nvarchar(100) NULL,
    [c_scd] nvarchar(20) NULL,
    [c_ad1] nvarchar(200) NULL,
    [c_ad2] nvarchar(200) NULL,
    CONSTRAINT [PK_名簿印刷プリンタマスタ] PRIMARY KEY ([c_id], [c_key], [c_skey])
);

-- 異動事由（名簿区分・異動事由種別・異動事由コードごとの名称）
CREATE TABLE [異動事由コードマスタ] (
    [名簿区分] nvarchar(1) NOT NULL,
    [異動事由種別] int NOT NULL,
    [異動事由コード] int NOT NULL,
    [名称] nvarchar(50) NULL,
    [短縮名] nvarchar(20) NULL,
    [抄本表記] nvarchar(50) NULL,
    [優先順位] int NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_異動事由コードマスタ] PRIMARY KEY ([名簿区分], [異動事由種別], [異動事由コード])
);

-- メッセージの設定（MessageValue が読む列）
CREATE TABLE [メッセージマスタ] (
    [ID] int NOT NULL,
    [画面種別] int NOT NULL,
    [表示種別] int NULL,
    [メッセージ] nvarchar(1000) NULL,
    [アイコン種別] int NULL,
    [アイコンファイル] nvarchar(260) NULL,
    [サウンド種別] int NULL,
    [サウンドファイル] nvarchar(260) NULL,
    [点滅回数] tinyint NULL,
    [点滅間隔] smallint NULL,
    [点滅色１] int NULL,
    [点滅色２] int NULL,
    [背景色] int NULL,
    [文字色] int NULL,
    [タイトル] nvarchar(100) NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_メッセージマスタ] PRIMARY KEY ([ID], [画面種別])
);

-- 外字の変換表
CREATE TABLE [外字変換マスタ] (
    [外字ID] int NOT NULL,
    CONSTRAINT [PK_外字変換マスタ] PRIMARY KEY ([外字ID])
);

-- 郵便番号（f3 郵便番号、f7 都道府県、f8 市区町村、f9 町域）
CREATE TABLE [KEN_add] (
    [ID] int NOT NULL,
    [f3] nvarchar(7) NULL,
    [f7] nvarchar(20) NULL,
    [f8] nvarchar(50) NULL,
    [f9] nvarchar(100) NULL,
    CONSTRAINT [PK_KEN_add] PRIMARY KEY ([ID])
);

-- 自治体（h1 自治体コード、h2 市区町村名、h7 都道府県名）
CREATE TABLE [KEN_add2] (
    [h1] nvarchar(6) NOT NULL,
    [h2] nvarchar(50) NULL,
    [h7] nvarchar(20) NULL,
    CONSTRAINT [PK_KEN_add2] PRIMARY KEY ([h1])
);

-- ================================================================
-- アカウント
-- ================================================================

-- Login.vb の作り直しと同じ定義（UserAccount.checkGroupTable がこの権限列を見る）
CREATE TABLE [グループ情報] (
    [グループ] nvarchar(20) COLLATE Japanese_CI_AS NOT NULL,
    [レベル] tinyint NOT NULL,
    [R期日前受付] tinyint NOT NULL,
    [R期日前代理登録] tinyint NOT NULL,
    [R期日前入場券再発行] tinyint NOT NULL,
    [R期日前返票] tinyint NOT NULL,
    [R期日前投票状況] tinyint NOT NULL,
    [R当日投票受付] tinyint NOT NULL,
    [R当日代理登録] tinyint NOT NULL,
    [R当日入場券再発行] tinyint NOT NULL,
    [R当日返票] tinyint NOT NULL,
    [R入場券返戻] tinyint NOT NULL,
    [R入場券返戻世帯] tinyint NOT NULL,
    [R不在受付] tinyint NOT NULL,
    [R不在交付滞在地] tinyint NOT NULL,
    [R不在交付施設] tinyint NOT NULL,
    [R不在交付施設一括] tinyint NOT NULL,
    [R不在交付郵便] tinyint NOT NULL,
    [R不在交付船員（登録地）] tinyint NOT NULL,
    [R不在交付船員（指定港）] tinyint NOT NULL,
    [R不在交付国外] tinyint NOT NULL,
    [R不在一般受理] tinyint NOT NULL,
    [R不在受理施設一括] tinyint NOT NULL,
    [R不在受理船員（指定港）] tinyint NOT NULL,
    [R不在受理船員（洋上）] tinyint NOT NULL,
    [R不在受理南極] tinyint NOT NULL,
    [R不在返票] tinyint NOT NULL,
    [R情報修正] tinyint NOT NULL,
    [Rマスタ登録] tinyint NOT NULL,
    [Rホスト連携] tinyint NOT NULL,
    [Rサーバー管理] tinyint NOT NULL,
    [R帳票] tinyint NOT NULL,
    [Rバーコード設計] tinyint NOT NULL,
    [Rラベル設計] tinyint NOT NULL,
    [Rメッセージ設定] tinyint NOT NULL,
    [R受付画面制御] tinyint NOT NULL,
    [Rアカウント設定] tinyint NOT NULL,
    [R動作区分] tinyint NOT NULL,
    [R詳細設定] tinyint NOT NULL,
    [R端末情報登録] tinyint NOT NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) COLLATE Japanese_CI_AS NULL,
    CONSTRAINT [PK_グループ情報] PRIMARY KEY ([グループ])
);

-- パスワードは平文（UserAccount.Login が入力と比べる）
CREATE TABLE [ユーザー情報] (
    [ID] nvarchar(20) NOT NULL,
    [パスワード] nvarchar(20) NULL,
    [グループ] nvarchar(20) NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_ユーザー情報] PRIMARY KEY ([ID])
);

-- ================================================================
-- 選挙と管轄区
-- ================================================================

CREATE TABLE [選挙情報] (
    [ID] int NOT NULL,
    [選挙名] nvarchar(100) NULL,
    [選挙略称] nvarchar(50) NULL,
    [名簿区分] nvarchar(1) NULL,
    [選挙区分] tinyint NULL,
    [執行区分] tinyint NULL,
    [執行日] datetime NULL,
    [公示日] datetime NULL,
    [受付開始日] datetime NULL,
    [投票開始日] datetime NULL,
    [交付開始日] datetime NULL,
    [交付終了日] datetime NULL,
    [選挙権年齢] int NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_選挙情報] PRIMARY KEY ([ID])
);

-- Constituency.TableNames の 8 表（列はマスタ登録_管轄区Basis の Index 列挙の名前）
CREATE TABLE [投票区情報] (
    [投票区コード] nvarchar(10) NOT NULL,
    [投票区名] nvarchar(50) NULL,
    [投票所名] nvarchar(100) NULL,
    [開設時間帯] nvarchar(50) NULL,
    [住所] nvarchar(200) NULL,
    [電話番号] nvarchar(20) NULL,
    [FAX番号] nvarchar(20) NULL,
    [開票区コード] nvarchar(10) NULL,
    [指定投票区] tinyint NULL,
    [検索時背景色] int NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_投票区情報] PRIMARY KEY ([投票区コード])
);

CREATE TABLE [開票区情報] (
    [開票区コード] nvarchar(10) NOT NULL,
    [開票区名] nvarchar(50) NULL,
    [開票区略称] nvarchar(20) NULL,
    [PDFPath] nvarchar(260) NULL,
    [検索時背景色] int NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_開票区情報] PRIMARY KEY ([開票区コード])
);

CREATE TABLE [選挙区情報] (
    [選挙区コード] nvarchar(10) NOT NULL,
    [選挙種別] tinyint NULL,
    [選挙区名] nvarchar(50) NULL,
    [表示用選挙区コード] nvarchar(10) NULL,
    [検索時背景色] int NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_選挙区情報] PRIMARY KEY ([選挙区コード])
);

CREATE TABLE [受付場所情報] (
    [受付場所コード] nvarchar(10) NOT NULL,
    [受付場所名] nvarchar(50) NULL,
    [背景色] int NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_受付場所情報] PRIMARY KEY ([受付場所コード])
);

CREATE TABLE [行政区情報] (
    [行政区コード] nvarchar(10) NOT NULL,
    [行政区名] nvarchar(50) NULL,
    [選挙管理委員長名] nvarchar(50) NULL,
    [検索時背景色] int NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_行政区情報] PRIMARY KEY ([行政区コード])
);

CREATE TABLE [選挙区内開票区情報] (
    [選挙区コード] nvarchar(10) NOT NULL,
    [開票区コード] nvarchar(10) NOT NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_選挙区内開票区情報] PRIMARY KEY ([選挙区コード], [開票区コード])
);

CREATE TABLE [行政区内開票区情報] (
    [行政区コード] nvarchar(10) NOT NULL,
    [開票区コード] nvarchar(10) NOT NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_行政区内開票区情報] PRIMARY KEY ([行政区コード], [開票区コード])
);

CREATE TABLE [受付可能開票区情報] (
    [受付場所コード] nvarchar(10) NOT NULL,
    [開票区コード] nvarchar(10) NOT NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_受付可能開票区情報] PRIMARY KEY ([受付場所コード], [開票区コード])
);

-- ================================================================
-- 選挙人
-- ================================================================

-- 日付の列のうち 生年月日・登録日・転入届出日・転入日・再転入回復日 は yyyyMMdd の整数
CREATE TABLE [選挙人台帳] (
    [個人番号] bigint NOT NULL,
    [名簿区分] nvarchar(1) NOT NULL,
    [執行日] datetime NOT NULL,
    [執行日ID] int NULL,
    [投票区コード] nvarchar(10) NULL,
    [簿冊番号] int NULL,
    [頁番号] int NULL,
    [行番号] int NULL,
    [性別] tinyint NULL,
    [登録日] int NULL,
    [バーコード] nvarchar(50) NULL,
    [在外選挙人証番号] nvarchar(20) NULL,
    [在外選挙人証画像パス] nvarchar(260) NULL,
    [国籍区分] nvarchar(2) NULL,
    [住所コード] nvarchar(30) NULL,
    [世帯コード] bigint NULL,
    [世帯主名] nvarchar(60) NULL,
    [続柄コード] nvarchar(20) NULL,
    [カナ氏名] nvarchar(60) NULL,
    [漢字氏名] nvarchar(60) NULL,
    [通称名] nvarchar(60) NULL,
    [通称名カナ] nvarchar(60) NULL,
    [生年月日] int NULL,
    [郵便番号] nvarchar(8) NULL,
    [現住所１] nvarchar(100) NULL,
    [現住所２] nvarchar(100) NULL,
    [転入届出日] int NULL,
    [転入日] int NULL,
    [前住所自治体コード] nvarchar(6) NULL,
    [前住所郵便番号] nvarchar(8) NULL,
    [前住所１] nvarchar(100) NULL,
    [前住所２] nvarchar(100) NULL,
    [再転入回復日] int NULL,
    [異動先自治体コード] nvarchar(6) NULL,
    [異動先郵便番号] nvarchar(8) NULL,
    [異動先住所１] nvarchar(100) NULL,
    [異動先住所２] nvarchar(100) NULL,
    [選挙人属性] nvarchar(2) NULL,
    [在宅代理補助者氏名] nvarchar(60) NULL,
    [資格区分] nvarchar(2) NULL,
    [メモ] nvarchar(200) NULL,
    [特定外字フラグ] nvarchar(1) NULL,
    [予備１] nvarchar(100) NULL,
    [予備２] nvarchar(100) NULL,
    [予備３] nvarchar(100) NULL,
    [予備４] nvarchar(100) NULL,
    [修正日] datetime NULL,
    [修正理由] nvarchar(2) NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_選挙人台帳] PRIMARY KEY ([個人番号], [名簿区分], [執行日])
);

-- 付帯項目（項目名は汎用マスタ ID 'SFT00'）
CREATE TABLE [選挙人台帳付帯情報] (
    [個人番号] bigint NOT NULL,
    [名簿区分] nvarchar(1) NOT NULL,
    [執行日] datetime NOT NULL,
    [項目１] nvarchar(100) NULL,
    [項目２] nvarchar(100) NULL,
    [項目３] nvarchar(100) NULL,
    [項目４] nvarchar(100) NULL,
    [項目５] nvarchar(100) NULL,
    [項目６] nvarchar(100) NULL,
    [項目７] nvarchar(100) NULL,
    [項目８] nvarchar(100) NULL,
    [項目９] nvarchar(100) NULL,
    [項目１０] nvarchar(100) NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_選挙人台帳付帯情報] PRIMARY KEY ([個人番号], [名簿区分], [執行日])
);

-- 異動日・異動届出日は yyyyMMdd の整数（無しは -2147483648）
CREATE TABLE [選挙人異動情報] (
    [個人番号] bigint NOT NULL,
    [名簿区分] nvarchar(1) NOT NULL,
    [執行日] datetime NOT NULL,
    [異動事由種別] int NOT NULL,
    [異動事由コード] int NOT NULL,
    [異動届出日] int NULL,
    [異動日] int NULL,
    [異動処理日] datetime NULL,
    [異動修正区分] int NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_選挙人異動情報] PRIMARY KEY ([個人番号], [名簿区分], [執行日], [異動事由種別], [異動事由コード])
);

CREATE TABLE [入場券返送情報] (
    [個人番号] bigint NOT NULL,
    [名簿区分] nvarchar(1) NOT NULL,
    [執行日] datetime NOT NULL,
    [入場券返送理由] nvarchar(14) NULL,
    [入場券返送日] datetime NULL,
    [問い合わせ日] datetime NULL,
    [入場券再発行理由] nvarchar(14) NULL,
    [入場券再発行日] datetime NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_入場券返送情報] PRIMARY KEY ([個人番号], [名簿区分], [執行日])
);

-- ================================================================
-- 投票
-- ================================================================

-- 取消日時が NULL の行が有効。処理ID は選挙ごとの連番
CREATE TABLE [投票情報] (
    [個人番号] bigint NOT NULL,
    [名簿区分] nvarchar(1) NOT NULL,
    [執行日] datetime NOT NULL,
    [選挙ID] int NOT NULL,
    [処理ID] int NOT NULL,
    [取消日時] datetime NULL,
    [受付区分] nvarchar(2) NULL,
    [投票状態] nvarchar(2) NULL,
    [投票事由] nvarchar(2) NULL,
    [名簿対照処理日時] datetime NULL,
    [名簿対照処理端末] nvarchar(64) NULL,
    [投票日] datetime NULL,
    [投票方法] nvarchar(2) NULL,
    [投票結果] nvarchar(2) NULL,
    [投票場所] nvarchar(10) NULL,
    [投票処理日時] datetime NULL,
    [投票処理端末] nvarchar(64) NULL,
    [不在請求日] datetime NULL,
    [不在請求方法] nvarchar(2) NULL,
    [不在請求者区分] nvarchar(2) NULL,
    [不在交付日] datetime NULL,
    [不在交付方法] nvarchar(2) NULL,
    [不在交付場所] nvarchar(10) NULL,
    [不在交付処理日時] datetime NULL,
    [不在交付処理端末] nvarchar(64) NULL,
    [不在受理日] datetime NULL,
    [不在受理方法] nvarchar(2) NULL,
    [不在受理結果] nvarchar(2) NULL,
    [不在受理場所] nvarchar(10) NULL,
    [不在受理処理日時] datetime NULL,
    [不在受理処理端末] nvarchar(64) NULL,
    [不在証明書発行] tinyint NULL,
    [投票立会人１] nvarchar(60) NULL,
    [投票立会人２] nvarchar(60) NULL,
    [代理事由] nvarchar(2) NULL,
    [代理補助者氏名１] nvarchar(60) NULL,
    [代理補助者氏名２] nvarchar(60) NULL,
    [返票事由] nvarchar(2) NULL,
    [返票受付日] datetime NULL,
    [返票受付場所] nvarchar(10) NULL,
    [返票受付処理日時] datetime NULL,
    [返票受付処理端末] nvarchar(64) NULL,
    [拒否理由] nvarchar(2) NULL,
    [不在施設番号] nvarchar(10) NULL,
    [不在交付一括処理ID] int NULL,
    [不在受理一括処理ID] int NULL,
    [不在返票一括処理ID] int NULL,
    [カウンタ] nvarchar(20) NULL,
    [滞在地転送先郵便番号] nvarchar(8) NULL,
    [滞在地転送先住所１] nvarchar(100) NULL,
    [滞在地転送先住所２] nvarchar(100) NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_投票情報] PRIMARY KEY ([個人番号], [名簿区分], [執行日], [選挙ID], [処理ID])
);

-- 署名簿（商会）。照合 '0' が有効
CREATE TABLE [署名簿情報] (
    [個人番号] bigint NOT NULL,
    [名簿区分] nvarchar(1) NOT NULL,
    [執行日] datetime NOT NULL,
    [処理ID] int NOT NULL,
    [署名簿記入日] datetime NULL,
    [簿冊番号] int NULL,
    [頁番号] int NULL,
    [行番号] int NULL,
    [照合] nvarchar(10) NULL,
    [署名簿受付日] datetime NULL,
    [署名簿処理端末] nvarchar(64) NULL,
    [UpdateTime] datetime NULL,
    [UpdateUser] nvarchar(20) NULL,
    CONSTRAINT [PK_署名簿情報] PRIMARY KEY ([個人番号], [名簿区分], [執行日], [処理ID])
);

CREATE TABLE [投票者数情報] (
    [種別] nvarchar(10) NOT NULL,
    [選挙ID] int NOT NULL,
    [選挙区コード] nvarchar(10) NOT NULL,
    [投票場所] nvarchar(10) NOT NULL,
    [投票日] datetime NOT NULL,
    [性別] tinyint NOT NULL,
    CONSTRAINT [PK_投票者数情報] PRIMARY KEY ([種別], [選挙ID], [選挙区コード], [投票場所], [投票日], [性別])
);

CREATE TABLE [投票録情報] (
    [選挙ID] int NOT NULL,
    [投票日] datetime NOT NULL,
    [投票場所] nvarchar(10) NOT NULL,
    CONSTRAINT [PK_投票録情報] PRIMARY KEY ([選挙ID], [投票日], [投票場所])
);

CREATE TABLE [投票立会人情報] (
    [選挙ID] int NOT NULL,
    [投票日] datetime NOT NULL,
    [投票場所] nvarchar(10) NOT NULL,
    [選任種別] nvarchar(2) NOT NULL,
    [立会人ID] int NOT NULL,
    [立会人名] nvarchar(60) NULL,
    CONSTRAINT [PK_投票立会人情報] PRIMARY KEY ([選挙ID], [投票日], [投票場所], [選任種別], [立会人ID])
);

CREATE TABLE [投票録集計情報] (
    [選挙ID] int NOT NULL,
    [投票日] datetime NOT NULL,
    [投票場所] nvarchar(10) NOT NULL,
    [項目ID] int NOT NULL,
    CONSTRAINT [PK_投票録集計情報] PRIMARY KEY ([選挙ID], [投票日], [投票場所], [項目ID])
);

CREATE TABLE [投票録投票者情報] (
    [選挙ID] int NOT NULL,
    [投票日] datetime NOT NULL,
    [投票場所] nvarchar(10) NOT NULL,
    [項目ID] int NOT NULL,
    [投票者ID] int NOT NULL,
    CONSTRAINT [PK_投票録投票者情報] PRIMARY KEY ([選挙ID], [投票日], [投票場所], [項目ID], [投票者ID])
);

-- ================================================================
-- ホスト連携（レイアウト）
-- ================================================================

CREATE TABLE [ホスト取込設定情報] (
    [レイアウト番号] int NOT NULL,
    [項目コード] nvarchar(50) NOT NULL,
    [設定値] nvarchar(500) NULL,
    CONSTRAINT [PK_ホスト取込設定情報] PRIMARY KEY ([レイアウト番号], [項目コード])
);

CREATE TABLE [ホスト取込項目情報] (
    [レイアウト番号] int NOT NULL,
    [項目コード] int NOT NULL,
    [先頭] nvarchar(10) NULL,
    [取込項目コード] nvarchar(10) NULL,
    [項目名] nvarchar(100) NULL,
    [幅] nvarchar(10) NULL,
    [属性] nvarchar(10) NULL,
    [個別属性] nvarchar(50) NULL,
    [型] nvarchar(10) NULL,
    [該当値] nvarchar(100) NULL,
    [必須] nvarchar(1) NULL,
    [代替] nvarchar(10) NULL,
    [結合] nvarchar(10) NULL,
    [結合区切り] nvarchar(10) NULL,
    CONSTRAINT [PK_ホスト取込項目情報] PRIMARY KEY ([レイアウト番号], [項目コード])
);

CREATE TABLE [ホスト転送設定情報] (
    [レイアウト番号] int NOT NULL,
    [項目コード] nvarchar(50) NOT NULL,
    [設定値] nvarchar(500) NULL,
    CONSTRAINT [PK_ホスト転送設定情報] PRIMARY KEY ([レイアウト番号], [項目コード])
);

CREATE TABLE [ホスト転送項目情報] (
    [レイアウト番号] int NOT NULL,
    [項目コード] int NOT NULL,
    [変換区分] nvarchar(2) NOT NULL,
    [桁数] nvarchar(10) NULL,
    [選挙番号] nvarchar(10) NULL,
    [フィールド名] nvarchar(100) NULL,
    [フラグ] nvarchar(100) NULL,
    [フラグON値] nvarchar(100) NULL,
    [フラグOFF値] nvarchar(100) NULL,
    CONSTRAINT [PK_ホスト転送項目情報] PRIMARY KEY ([レイアウト番号], [項目コード], [変換区分])
);

CREATE TABLE [ホスト連携情報] (
    [c_id] nvarchar(4) NOT NULL,
    [c_key] nvarchar(20) NOT NULL,
    [c_skey] nvarchar(20) NOT NULL,
    CONSTRAINT [PK_ホスト連携情報] PRIMARY KEY ([c_id], [c_key], [c_skey])
);
GO

-- ================================================================
-- SENCOM のビュー（c_id ごと）
-- ================================================================
CREATE VIEW [目次マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='00');
GO
CREATE VIEW [投票区マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='02');
GO
CREATE VIEW [投票方法マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='03');
GO
CREATE VIEW [投票事由マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='04');
GO
CREATE VIEW [施設分類マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='07');
GO
CREATE VIEW [施設マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='08');
GO
CREATE VIEW [請求区分マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='09');
GO
CREATE VIEW [投票状態マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='12');
GO
CREATE VIEW [入場券返送理由マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='13');
GO
CREATE VIEW [修正理由マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='14');
GO
CREATE VIEW [選挙人属性マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='15');
GO
CREATE VIEW [施設区分マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='16');
GO
CREATE VIEW [選挙区分マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='21');
GO
CREATE VIEW [名簿区分マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='25');
GO
CREATE VIEW [不在受理結果マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='31');
GO
CREATE VIEW [代理事由マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='37');
GO
CREATE VIEW [和暦マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='38');
GO
CREATE VIEW [続柄コードマスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='A1');
GO
CREATE VIEW [町丁目マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='A5');
GO
CREATE VIEW [国籍区分マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='R1');
GO
CREATE VIEW [拒否理由マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='R3');
GO
CREATE VIEW [不在請求者区分マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='R4');
GO
CREATE VIEW [不在交付方法マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='R5');
GO
CREATE VIEW [不在受理方法マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='R6');
GO
CREATE VIEW [受付区分マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='R7');
GO
CREATE VIEW [返票事由マスタ] AS (SELECT * FROM [SENCOM] WHERE [c_id]='R8');
GO

-- ================================================================
-- 汎用マスタのビュー（ID ごと）
-- ================================================================
CREATE VIEW [管理マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='SET00');
GO
CREATE VIEW [年代マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='AGE10');
GO
CREATE VIEW [異動事由住基マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHR00');
GO
CREATE VIEW [異動事由一般マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHR01');
GO
CREATE VIEW [異動事由農業マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHR11');
GO
CREATE VIEW [異動事由海区マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHR21');
GO
CREATE VIEW [異動事由財産マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHR31');
GO
CREATE VIEW [異動事由土地マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHR41');
GO
CREATE VIEW [異動事由国民マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHR91');
GO
-- 全ての異動事由（CHR00 と名簿区分ごとの CHR<名簿区分>1）
CREATE VIEW [異動事由マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID] LIKE 'CHR%');
GO
CREATE VIEW [異動事由短縮マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHS00');
GO
CREATE VIEW [異動事由抄本表記マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='CHT00');
GO
CREATE VIEW [ラベル項目マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='LBM00');
GO
CREATE VIEW [帳票レイアウトマスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='PLY00');
GO
CREATE VIEW [ホスト変換投票状態マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='SCH12');
GO
CREATE VIEW [ホスト変換名簿区分マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='SCH25');
GO
CREATE VIEW [ホスト変換受付区分マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='SCHR7');
GO
CREATE VIEW [速報集計時刻マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='TIM10');
GO
CREATE VIEW [投票状態抄本表記マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='TJO00');
GO
CREATE VIEW [バーコード設計マスタ] AS (SELECT * FROM [汎用マスタ] WHERE [ID]='BCD00');
GO

-- ================================================================
-- 起動とログインに要る行
-- ================================================================

-- 管理者グループ（レベル 255：SE、全ての権限）
INSERT INTO [グループ情報] ([グループ], [レベル],
    [R期日前受付], [R期日前代理登録], [R期日前入場券再発行], [R期日前返票], [R期日前投票状況],
    [R当日投票受付], [R当日代理登録], [R当日入場券再発行], [R当日返票], [R入場券返戻], [R入場券返戻世帯],
    [R不在受付], [R不在交付滞在地], [R不在交付施設], [R不在交付施設一括], [R不在交付郵便],
    [R不在交付船員（登録地）], [R不在交付船員（指定港）], [R不在交付国外],
    [R不在一般受理], [R不在受理施設一括], [R不在受理船員（指定港）], [R不在受理船員（洋上）], [R不在受理南極], [R不在返票],
    [R情報修正], [Rマスタ登録], [Rホスト連携], [Rサーバー管理], [R帳票],
    [Rバーコード設計], [Rラベル設計], [Rメッセージ設定], [R受付画面制御], [Rアカウント設定],
    [R動作区分], [R詳細設定], [R端末情報登録], [UpdateTime], [UpdateUser])
VALUES (N'管理者', 255,
    1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1,
    1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1,
    1, 1, 1, 1, 1,
    1, 1, 1, GETDATE(), N'admin');

-- ログインユーザー（ID admin、パスワード admin）
INSERT INTO [ユーザー情報] ([ID], [パスワード], [グループ], [UpdateTime], [UpdateUser])
VALUES (N'admin', N'admin', N'管理者', GETDATE(), N'admin');

-- 和暦マスタ（c_key 元号番号、c_skey 開始日 yyyyMMdd、c_data 元号、c_wk 頭文字）
INSERT INTO [SENCOM] ([c_id], [c_key], [c_skey], [c_data], [c_wk]) VALUES ('38', '1', '18680908', N'明治', 'M');
INSERT INTO [SENCOM] ([c_id], [c_key], [c_skey], [c_data], [c_wk]) VALUES ('38', '2', '19120730', N'大正', 'T');
INSERT INTO [SENCOM] ([c_id], [c_key], [c_skey], [c_data], [c_wk]) VALUES ('38', '3', '19261225', N'昭和', 'S');
INSERT INTO [SENCOM] ([c_id], [c_key], [c_skey], [c_data], [c_wk]) VALUES ('38', '4', '19890108', N'平成', 'H');
GO
