-- 印刷用ＭＤＢの雛型 RPT\label2000.mdb（Jet SQL）。宛名ラベル（RS232c_Atena）とバーコードラベル（RS232c_send）は
-- これを tellaclp_atena.mdb / tellaclp_send.mdb へ写して行を書き、AcPrint が [設定] に帳票名を書いて Access で開く。

-- 印刷の指示（AcPrint が１行だけ書く）: Set1 印刷モード、Set2 帳票名、Set3 フォント名、Set4 部数（１部なら空）
CREATE TABLE [設定] (
    [Set1] TEXT(255),
    [Set2] TEXT(255),
    [Set3] TEXT(255),
    [Set4] TEXT(255)
);

-- バーコードラベル（帳票 rpt_label70 または System.BarLabelRptName）: SORT は並び順、L_key0～6 はラベルの各行
CREATE TABLE [label_sheet] (
    [SORT] LONG,
    [SORT2] TEXT(255),
    [L_key0] TEXT(255),
    [L_key1] TEXT(255),
    [L_key2] TEXT(255),
    [L_key3] TEXT(255),
    [L_key4] TEXT(255),
    [L_key5] TEXT(255),
    [L_key6] TEXT(255)
);

-- 宛名ラベル（帳票 atena_sheet_s）: 郵便番号、住所１（２行）、住所２（２行）、宛名
CREATE TABLE [atena_sheet] (
    [post] TEXT(255),
    [add1_1] TEXT(255),
    [add1_2] TEXT(255),
    [add2_1] TEXT(255),
    [add2_2] TEXT(255),
    [na1] TEXT(255)
);
