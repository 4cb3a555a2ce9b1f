-- 印刷用ＭＤＢの雛型 RPT\printdborg6.mdb（Jet SQL）。アカウントグループ設定の印刷はこれを tellaclp.mdb へ写して
-- TBL_GROUP に行を書き、AcPrint が [設定] に帳票名（グループ一覧（期日前）／グループ一覧（当日））を書いて Access で開く。

-- 印刷の指示（AcPrint が１行だけ書く）: Set1 印刷モード、Set2 帳票名、Set3 フォント名、Set4 部数（１部なら空）
CREATE TABLE [設定] (
    [Set1] TEXT(255),
    [Set2] TEXT(255),
    [Set3] TEXT(255),
    [Set4] TEXT(255)
);

-- グループ: lp_group グループ、lp_level レベルの名前、ほかはグループ情報の各機能の権限（R… の値）
CREATE TABLE [TBL_GROUP] (
    [lp_group] TEXT(255),
    [lp_level] TEXT(255),
    [lp_kReceipt] LONG,
    [lp_kProxy] LONG,
    [lp_kTicket] LONG,
    [lp_kReturn] LONG,
    [lp_kState] LONG,
    [lp_tReceipt] LONG,
    [lp_tProxy] LONG,
    [lp_tTicket] LONG,
    [lp_tReturn] LONG,
    [lp_reTicket] LONG,
    [lp_reTicketHome] LONG,
    [lp_hReceipt] LONG,
    [lp_DeliverPlace] LONG,
    [lp_DeliverHome] LONG,
    [lp_DeliverHomeLump] LONG,
    [lp_DeliverMail] LONG,
    [lp_DeliverSailorEntry] LONG,
    [lp_DeliverSailorPort] LONG,
    [lp_DeliverAbroad] LONG,
    [lp_AcceptGeneral] LONG,
    [lp_AcceptHomeLump] LONG,
    [lp_AcceptSailorPort] LONG,
    [lp_AcceptSailorSea] LONG,
    [lp_AcceptAntarctic] LONG,
    [lp_hReturn] LONG,
    [lp_Info] LONG,
    [lp_Master] LONG,
    [lp_Host] LONG,
    [lp_Server] LONG,
    [lp_Print] LONG,
    [lp_Barcode] LONG,
    [lp_Label] LONG,
    [lp_Message] LONG,
    [lp_Control] LONG,
    [lp_Account] LONG,
    [lp_Move] LONG,
    [lp_Details] LONG,
    [lp_Terminal] LONG
);
