''' <summary>
''' Validates a host-data import layout for CSV or fixed-length records and turns each record into
''' one 選挙人台帳 structure for DB registration. Callers construct it with a CDB, call 初期設定 to load the
''' code masters and the municipality table, then clear the layout with 設定クリア and fill it with 設定追加,
''' one call per layout row. 設定チェック validates the position-keyed array m桁別設定情報 and, on success,
''' builds the field-keyed m項目別設定情報 along with the width and name arrays. For each record, 取込データ識別
''' first validates and converts every field into m項目別設定情報, filling the per-field error array. It
''' then copies the values into mobj選挙人台帳, which callers read through ＤＢ登録データ; 選挙情報取得 must run first
''' whenever vote-information codes (A/B/C) are configured.
''' </summary>
Friend Class Cホスト項目設定管理

#Region "enum"

    ''' <summary>ファイル形式</summary>
    Friend Enum ファイル形式enum
        ＣＳＶ = 0
        固定長 = 1
    End Enum

#End Region

#Region "メンバ定数"
    ' 項目属性
    Private Const mstr項目属性_フラグ As String = "flag"
    ''' <summary>
    ''' "jiyu" marks a 異動事由 column. If no start position has two or more details and one of them is
    ''' "jiyu", 設定チェック rewrites every "jiyu" attribute to "jiyuf". When a "jiyuf" value matches no
    ''' 該当値 it is simply cleared. A "jiyu" value that matches nothing can still become 最新異動事由削除
    ''' through the invalidation codes.
    ''' </summary>
    Private Const mstr項目属性_異動事由 As String = "jiyu"
    Private Const mstr項目属性_異動事由フラグ As String = "jiyuf"
    ' フラグ項目設定値
    Private Const mstrフラグ項目設定値_ON As String = "1"
    Private Const mstrフラグ項目設定値_OFF As String = "0"
    ' 詳細項目Index値
    Private Const mint詳細Index_１項目複数データ As Integer = 9999

#End Region

#Region "パブリック変数"
    ''' <summary>
    ''' 日付エラー修正 lets 日付データチェック turn a zero day or month into 01 and fall back to the last day of the
    ''' month. 住所１分割 splits code 102 into 102 and 103. 全角変換 accepts the converted full-width text
    ''' instead of raising 全角項目半角あり.
    ''' </summary>
    Friend オプション_日付エラー修正 As Boolean = False
    Friend オプション_住所１分割 As Boolean = False
    Friend オプション_全角変換 As Boolean = False
    Friend オプション_未設定異動事由コード() As String = New String() {}
    ''' <summary>
    ''' Used only when Is異動データ処理 is on and the array has at least two entries. Entry 0 is compared
    ''' with the layout position of a column, and entry 1 is the incoming value that is turned into
    ''' 最新異動事由削除 for that column.
    ''' </summary>
    Friend オプション_最新異動無効化異動事由コード() As String = New String() {}
    ''' <summary>
    ''' These are saved into the ledger only when the layout produced exactly one field, before any
    ''' record values are stored. A value from the record for the same code is then combined or
    ''' replaced according to 登録データ設定.
    ''' </summary>
    Friend デフォルト項目コード As String = ""
    Friend デフォルト項目設定値 As String = ""

    ''' <summary>
    ''' Is異動データ処理 leaves blank "f" values unconverted, enables the invalidation codes and suppresses
    ''' the default 選挙人属性 of "1". Is強制登録処理 makes checks blank any value they could not accept,
    ''' instead of keeping the raw text.
    ''' </summary>
    Friend Is異動データ処理 As Boolean = False
    Friend Is強制登録処理 As Boolean = False
    ''' <summary>
    ''' Field index of item code 001 in m項目別設定情報, or -1 when the layout has no such field. It is
    ''' recomputed on every successful 設定チェック.
    ''' </summary>
    Friend 個人番号項目Index As Integer = -1

    ''' <summary>
    ''' Field indexes of codes 082, 104, 105 and 106. 住所コード文字数チェック uses them to flag the right entry
    ''' of the per-field error array and, under forced registration, to blank the matching ledger
    ''' member.
    ''' </summary>
    Private 住所コードIndex As Integer = -1
    Private 番地コードIndex As Integer = -1
    Private 号コードIndex As Integer = -1
    Private 枝番コードIndex As Integer = -1
    ''' <summary>
    ''' Maximum length of the stored 現住所住所コード; 0 turns the length check off. It is parsed during
    ''' 項目別設定情報作成, and a failed parse also resets it to 0.
    ''' </summary>
    Private 住所コード最大文字数 As Integer = 0
#End Region

#Region "プライベート変数"
    ' エラー関連(固定)
    Private mstrエラー内容 As String
    ' システム設定
    Private mst自治体コード As DataTable
    ''' <summary>
    ''' Taken from c_wk of the first row of master "18". 転出異動事由県内県外取得 compares only its first two
    ''' characters with the destination municipality code.
    ''' </summary>
    Private mstr自治体コード As String = ""
    ''' <summary>
    ''' Prefecture name followed by municipality name. 項目別データ置換え strips it from the front of code
    ''' 102 when 自治体住所削除 is on, and an empty value makes オプション修正 switch that option off.
    ''' </summary>
    Private mstr自治体名 As String = String.Empty
    ' オプション
    Friend オプション_自治体住所削除 As Boolean = False
    ''' <summary>
    ''' 異動先住所 fills 異動先住所１ (code 223) from the municipality table when the record gives only a
    ''' destination code. オプション修正 clears it for each record if that table was not loaded.
    ''' </summary>
    Friend オプション_異動先住所 As Boolean = False
    Friend オプション_カナ氏名変換 As Boolean = False
    ' 続柄コードマスタ
    Private mint続柄コード１世代自桁数 As Integer = AppGlobal.System.RelationSystemCode
    Private mint続柄コード１世代ホスト桁数 As Integer = AppGlobal.System.RelationHostCode
    ''' <summary>
    ''' 県内県外判定 is set by 設定チェック when code 313 or code 312 is not configured. In that case transfer
    ''' codes 12 and 13 are recomputed from the destination municipality. 選挙人属性取込 records whether
    ''' code 201 is configured.
    ''' </summary>
    Private mbln異動事由県内県外判定 As Boolean = False
    Private mbln選挙人属性取込 As Boolean = False
    ' 項目設定配列(Index：固定長データの項目先頭位置)
    Private m桁別設定情報() As st項目 = New st項目() {}
    ' 項目設定配列(Index：有効データ項目)
    Private m項目別設定情報() As st項目 = New st項目() {}
    ''' <summary>
    ''' Output of 項目別設定情報作成, one entry per field. Fixed-length runs of undefined positions become
    ''' one gap entry with width equal to the run length and name "". Callers read these arrays
    ''' through 項目長配列 and 項目名配列 to split a record before calling 取込データ識別.
    ''' </summary>
    Private mint項目長配列() As Integer = New Integer() {}
    Private mstr項目名配列() As String = New String() {}
    ' ＤＢ登録データ
    Private mobj選挙人台帳 As C選挙人台帳管理.st選挙人台帳
    ' 項目名マスタ
    Private mobj項目名管理_投票区 As C項目名管理
    ''' <summary>
    ''' One lookup list per master kind, loaded by 項目名データ検索実行. 項目コードデータチェック picks the list from the
    ''' text that follows "c" in a column attribute.
    ''' </summary>
    Private mobj項目名管理_続柄 As C項目名管理
    Private mobj項目名管理_町丁目 As C項目名管理
    Private mobj項目名管理_選挙人属性 As C項目名管理
    Private mobj項目名管理_国籍区分 As C項目名管理
    Private mobj項目名管理_和暦元号 As C項目名管理
    Private mobj項目名管理_自治体 As C項目名管理
    Private mobj項目名管理_投票状態 As C項目名管理
    ' 外字文字列
    Friend 外字文字列() As String = New String() {}
    ' 最新異動事由無効化時
    Friend Const 最新異動事由削除 As String = "DELETE"

    ''' <summary>
    ''' Filled by 選挙情報取得. 投票情報保存共通処理 copies each element's ID into the first slots when it creates
    ''' the vote-information array, so it must be set before any A/B/C code is saved.
    ''' </summary>
    Private mobjElectionData配列() As ElectionData
#End Region

#Region "構造体"

    ''' <summary>項目属性定義</summary>
    Private Structure st異動事由
        ''' <summary>
        ''' Pairs collected while a record is mapped. They are saved to the ledger only after every
        ''' other item, because saving a transfer reason reads the destination municipality code
        ''' that may be stored later in the loop.
        ''' </summary>
        Public str異動事由種別 As String
        Public str異動事由コード As String
    End Structure

    ''' <summary>複数項目条件情報</summary>
    Friend Structure st複数項目条件
        ''' <summary>複数項目条件位置</summary>
        Public int位置 As Integer
        ''' <summary>複数項目条件ホストデータ</summary>
        Public str読込値 As String
        ''' <summary>複数項目条件設定値 </summary>
        Public str登録値 As String
    End Structure

    ''' <summary>項目設定情報</summary>
    Friend Structure st項目設定
        ''' <summary>項目コード</summary>
        Public str項目CD As String
        ''' <summary>項目名</summary>
        Public str項目名 As String
        ''' <summary>必須項目</summary>
        Public bln必須 As Boolean
        ''' <summary>属性</summary>
        Public str属性 As String
        ''' <summary>個別属性（名簿登録日、現住所住所コード、（付帯県）転入届出日・事由）</summary>
        Public str個別属性 As String
        ''' <summary>NULL 不可</summary>
        Public blnNull不可 As Boolean
        ''' <summary>型</summary>
        Public str型 As String
        ''' <summary>幅（固定長の場合のみ)</summary>
        Public str幅 As String
        ''' <summary>該当値</summary>
        Public str該当値 As String
        ''' <summary>行番号</summary>
        Public int行番号 As Integer
        ''' <summary>取り込み時値（取込データで、登録前に置き換える）</summary>
        Public str取込値 As String
        ''' <summary>代替（１：優先）</summary>
        Public int代替 As Integer
        ''' <summary>結合（取込データで、複数処理時に値を結合する）１：上位項目を後ろに結合、２：自データを後ろに結合</summary>
        Public int結合 As Integer
        ''' <summary>
        ''' Separator placed between old and new values when 結合 is 1 or 2. A negative int複数項目条件
        ''' deletes the column's value, and 1 maps it through 複数項目条件情報. Each int位置 there starts as a
        ''' layout start position and is rewritten to a field index; 0 means the column itself.
        ''' </summary>
        Public str結合区切り As String
        Public int複数項目条件 As Integer
        Public 複数項目条件情報() As st複数項目条件
        ''' <summary>登録デフォルト値（先頭に登録する固定値）</summary>
        Public str登録デフォルト値 As String
        ''' <summary>設定不正（設定された内容が不正な場合、不正理由を返す）</summary>
        Public str設定不正 As String
    End Structure

    ''' <summary>
    ''' One layout position in m桁別設定情報, or one field in m項目別設定情報. int詳細Index is -2 for a missing or
    ''' undefined column and -1 for no match or a missing required value. It is 0..n for the chosen
    ''' detail, or 9999 when every detail holds its own substring.
    ''' </summary>
    Private Structure st項目
        ''' <summary>取込値</summary>
        Friend str取込値 As String
        ''' <summary>項目設定データIndex</summary>
        Friend int詳細Index As Integer
        ''' <summary>
        ''' Reset to an all-False value at the start of every record, so the flags describe only the
        ''' current record.
        ''' </summary>
        Friend strエラー As st取込エラー
        Friend 項目詳細() As st項目設定
        ''' <summary>
        ''' Copy of オプション_最新異動無効化異動事由コード, set only on the field whose position matched entry 0.
        ''' </summary>
        Friend str無効化異動事由コード() As String
        ''' <summary>
        ''' Set only on the position-keyed entry. It maps a layout start position to its field index
        ''' so that 複数項目条件 positions can be translated.
        ''' </summary>
        Friend 項目Index As Integer

        ''' <summary>
        ''' Returns detail intIndex without a range check. Callers first test 詳細項目件数, and detail 0
        ''' supplies the width, name and code of the whole column.
        ''' </summary>
        Default Friend ReadOnly Property 詳細項目(ByVal intIndex As Integer) As st項目設定
            Get
                Return 項目詳細(intIndex)
            End Get
        End Property

        ''' <summary>
        ''' A position that never received 詳細項目追加 has a Nothing array and counts as undefined.
        ''' </summary>
        Friend ReadOnly Property 詳細項目件数() As Integer
            Get
                If 項目詳細 Is Nothing Then Return 0
                Return 項目詳細.GetLength(0)
            End Get
        End Property

        ''' <summary>
        ''' Appends one detail by growing the array by one element. Details keep their insertion
        ''' order, so the first row added for a start position becomes detail 0.
        ''' </summary>
        Friend Sub 詳細項目追加(ByVal obj項目詳細 As st項目設定)
            Dim work件数 As Integer = 0
            If 項目詳細 IsNot Nothing Then work件数 = 項目詳細.GetUpperBound(0) + 1
            ReDim Preserve 項目詳細(work件数)
            項目詳細(work件数) = obj項目詳細
        End Sub
    End Structure

    ''' <summary>
    ''' Layout validation flags. 設定チェック indexes the caller's array by each detail's int行番号, so that
    ''' array must cover every row number used.
    ''' </summary>
    Friend Structure st項目設定エラー
        Public bln先頭重複 As Boolean
        Public bln幅不統一 As Boolean
        Public bln項目重なり As Boolean
        Public bln該当値未設定_複数項目 As Boolean
        Public bln該当値未設定_フラグ項目 As Boolean
        Public bln該当値桁数オーバー As Boolean
        Public bln該当値同一 As Boolean
        Public bln該当値入力不正 As Boolean
    End Structure

    ''' <summary>設定取込データエラー情報(各項目毎で判定)</summary>
    Friend Structure st取込エラー
        ''' <summary>必須項目未設定</summary>
        Public bln必須項目未設定 As Boolean
        ''' <summary>該当値以外</summary>
        Public bln該当値以外 As Boolean
        ''' <summary>日付項目形式不一致</summary>
        Public bln日付形式不一致 As Boolean
        ''' <summary>データ長オーバー</summary>
        Public blnデータ長オーバー As Boolean
        ''' <summary>項目コード未登録</summary>
        Public bln項目コード未登録 As Boolean
        ''' <summary>異動データ(１データに異動事由項目がなく、異動情報の設定がない)</summary>
        Public bln異動事由なし As Boolean
        ''' <summary>全角項目半角あり</summary>
        Public bln全角項目半角あり As Boolean
        ''' <summary>非数値データ項目</summary>
        Public bln非数値データ As Boolean
        ''' <summary>項目マスタ設定不正</summary>
        Public bln取込項目マスタ不正 As Boolean

        ''' <summary>エラークリア</summary>
        Friend Sub エラークリア()
        End Sub

        ''' <summary>該当エラー有り</summary>
        Friend Function Isエラー(ByRef obj取込エラー As st取込エラー) As Boolean
            ' Returns True when any of the nine record flags is set. It also ORs those flags into
            ' obj取込エラー, so repeated calls build a union of errors across fields.
            Dim ret As Boolean = False

            If blnデータ長オーバー Or _
               bln該当値以外 Or _
               bln項目コード未登録 Or _
               bln取込項目マスタ不正 Or _
               bln日付形式不一致 Or _
               bln必須項目未設定 Or _
               bln異動事由なし Or _
               bln全角項目半角あり Or _
               bln非数値データ Then

                ret = True
                If Not IsNothing(obj取込エラー) Then
                    obj取込エラー.blnデータ長オーバー = obj取込エラー.blnデータ長オーバー Or blnデータ長オーバー
                    obj取込エラー.bln該当値以外 = obj取込エラー.bln該当値以外 Or bln該当値以外
                    obj取込エラー.bln項目コード未登録 = obj取込エラー.bln項目コード未登録 Or bln項目コード未登録
                    obj取込エラー.bln取込項目マスタ不正 = obj取込エラー.bln取込項目マスタ不正 Or bln取込項目マスタ不正
                    obj取込エラー.bln日付形式不一致 = obj取込エラー.bln日付形式不一致 Or bln日付形式不一致
                    obj取込エラー.bln必須項目未設定 = obj取込エラー.bln必須項目未設定 Or bln必須項目未設定
                    obj取込エラー.bln異動事由なし = obj取込エラー.bln異動事由なし Or bln異動事由なし
                    obj取込エラー.bln全角項目半角あり = obj取込エラー.bln全角項目半角あり Or bln全角項目半角あり
                    obj取込エラー.bln非数値データ = obj取込エラー.bln非数値データ Or bln非数値データ
                End If
            End If

            Return ret
        End Function
    End Structure
#End Region

#Region "プライベート メソッド"

    ''' <summary>
    ''' Searches every detail of every field for the item code. It only sees layouts that passed
    ''' 設定チェック, because m項目別設定情報 is empty until then, and in that case it returns False.
    ''' </summary>
    Private Function Is取り込み項目設定(ByVal str取り込み項目コード As String) As Boolean
        Dim blnRet As Boolean = False

        For ix項目 As Integer = 0 To Me.m項目別設定情報.GetUpperBound(0)
            For ix詳細項目 As Integer = 0 To Me.m項目別設定情報(ix項目).詳細項目件数 - 1
                If Me.m項目別設定情報(ix項目).詳細項目(ix詳細項目).str項目CD = str取り込み項目コード Then
                    ' 取り込み項目に設定あり
                    blnRet = True
                    Exit For
                End If
            Next ix詳細項目
            If blnRet Then Exit For
        Next ix項目

        Return blnRet
    End Function

#End Region

#Region "プロパティ"

    ''' <summary>エラー内容</summary>
    Public ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property

    ''' <summary>
    ''' True once 参照情報取得 has built a municipality name from the system settings or from the
    ''' municipality table.
    ''' </summary>
    Public ReadOnly Property Isシステム稼動自治体名有効() As Boolean
        Get
            Return mstr自治体名 <> ""
        End Get
    End Property

    ''' <summary>自治体マスタ設定有り</summary>
    Public ReadOnly Property Is自治体情報マスタ有効() As Boolean
        Get
            ' mst自治体コード is assigned only when the query returned rows, so both the Nothing test
            ' and the row count guard 移動先住所取得 against a missing table.
            If IsNothing(mst自治体コード) Then
                Return False
            ElseIf mst自治体コード.Rows.Count < 1 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Code 023 is the page number, so this reports whether page numbers come from the host data.
    ''' </summary>
    Public ReadOnly Property Is頁番号取り込み() As Boolean
        Get
            Return Is取り込み項目設定("023")
        End Get
    End Property

    Public ReadOnly Property 項目長配列() As Integer()
        Get
            Return mint項目長配列
        End Get
    End Property

    Public ReadOnly Property 項目名配列() As String()
        Get
            Return mstr項目名配列
        End Get
    End Property

    Friend ReadOnly Property ＤＢ登録データ() As C選挙人台帳管理.st選挙人台帳
        Get
            Return mobj選挙人台帳
        End Get
    End Property

#End Region

#Region "パブリック メソッド"

    ''' <summary>
    ''' Every master list shares the same CDB. Nothing is loaded until 初期設定 runs.
    ''' </summary>
    Public Sub New(ByRef objAdoDB As CDB)
        mobj項目名管理_投票区 = New C項目名管理(objAdoDB)
        mobj項目名管理_続柄 = New C項目名管理(objAdoDB)
        mobj項目名管理_町丁目 = New C項目名管理(objAdoDB)
        mobj項目名管理_選挙人属性 = New C項目名管理(objAdoDB)
        mobj項目名管理_国籍区分 = New C項目名管理(objAdoDB)
        mobj項目名管理_和暦元号 = New C項目名管理(objAdoDB)
        mobj項目名管理_自治体 = New C項目名管理(objAdoDB)
        mobj項目名管理_投票状態 = New C項目名管理(objAdoDB)
    End Sub

    ''' <summary>
    ''' The masters load first and the municipality table second. The first failure stops the chain
    ''' and leaves its message in エラー内容.
    ''' </summary>
    Friend Function 初期設定() As Boolean
        Dim blnRet As Boolean = False

        ' 項目名マスタ検索
        blnRet = 項目名データ検索実行()
        ' 参照情報取得
        If blnRet Then
            blnRet = 参照情報取得()
        End If
        Return blnRet
    End Function

    ''' <summary>
    ''' Only the position-keyed array is emptied. The field-keyed arrays keep the previous layout
    ''' until a later 設定チェック succeeds.
    ''' </summary>
    Friend Sub 設定クリア()
        ReDim m桁別設定情報(-1)
    End Sub

    ''' <summary>
    ''' str先頭 is the 1-based start column (the column number for CSV) and must be numeric for CInt.
    ''' The array grows so that the index equals the start, and slot 0 is never used because every
    ''' later loop starts at 1. Rows sharing a start become extra details of that position.
    ''' </summary>
    Friend Sub 設定追加(ByVal str先頭 As String, _
                         ByRef obj項目設定 As st項目設定)
        Dim int先頭 As Integer = CInt(str先頭)

        If m桁別設定情報.GetUpperBound(0) < int先頭 Then
            ReDim Preserve m桁別設定情報(int先頭)
        End If
        m桁別設定情報(int先頭).詳細項目追加(obj項目設定)
    End Sub

    ''' <summary>
    ''' Returns False and marks エラー情報 per row for these cases: a missing 該当値 on flag or 異動事由 rows, a
    ''' recorded 設定不正, multi-detail positions with missing or equal 該当値 or unequal widths, and
    ''' fixed-length overlap. Only a fully valid layout is converted by 項目別設定情報作成.
    ''' </summary>
    Friend Function 設定チェック(ByVal enmファイル形式 As ファイル形式enum, _
                                  ByRef エラー情報() As st項目設定エラー) As Boolean
        Dim blnRet As Boolean = True
        Dim blnCheck As Boolean = False
        Dim ix項目 As Integer
        Dim ix詳細項目 As Integer
        Dim ix他項目 As Integer
        Dim blnErrChk1項目チェック As Boolean
        Dim ix重複項目 As Integer

        ' Position 0 is never filled by 設定追加, so the scan starts at 1.
        For ix項目 = 1 To m桁別設定情報.GetUpperBound(0)
            With m桁別設定情報(ix項目)
                If .詳細項目件数 >= 1 Then
                    For ix詳細項目 = 0 To .詳細項目件数 - 1
                        ' Flag and 異動事由 rows are resolved by matching 該当値, so an empty one can
                        ' never match.
                        If .詳細項目(ix詳細項目).str属性 = mstr項目属性_フラグ OrElse _
                           .詳細項目(ix詳細項目).str属性 = mstr項目属性_異動事由 Then
                            If .詳細項目(ix詳細項目).str該当値 = "" Then
                                エラー情報(.詳細項目(ix詳細項目).int行番号).bln該当値未設定_フラグ項目 = True
                                blnRet = False
                            End If
                        End If

                        ' Any non-Nothing reason, including an empty string, counts as invalid
                        ' input for that row.
                        If Not IsNothing(.詳細項目(ix詳細項目).str設定不正) Then
                            エラー情報(.詳細項目(ix詳細項目).int行番号).bln該当値入力不正 = True
                            blnRet = False
                        End If
                    Next ix詳細項目

                    ' Several details at one start position are told apart by their 該当値. Each
                    ' needs one, and in fixed-length files they must share a width. Example: two
                    ' rows at position 10 with 該当値 "1" and "1" both get 該当値同一.
                    If .詳細項目件数 >= 2 Then
                        For ix詳細項目 = 0 To .詳細項目件数 - 1
                            If .詳細項目(ix詳細項目).str該当値 = "" Then
                                エラー情報(.詳細項目(ix詳細項目).int行番号).bln該当値未設定_複数項目 = True
                                blnRet = False
                            End If
                            If .詳細項目(ix詳細項目).str属性 = mstr項目属性_異動事由 Then
                                blnCheck = True
                            End If
                        Next ix詳細項目

                        ' Compares each pair once (i < j). A width mismatch marks both rows, and
                        ' an equal 該当値 marks both rows.
                        For ix詳細項目 = 0 To .詳細項目件数 - 2
                            For ix他項目 = ix詳細項目 + 1 To .詳細項目件数 - 1
                                If enmファイル形式 = ファイル形式enum.固定長 Then
                                    If .詳細項目(ix詳細項目).str幅 <> .詳細項目(ix他項目).str幅 Then
                                        エラー情報(.詳細項目(ix詳細項目).int行番号).bln幅不統一 = True
                                        エラー情報(.詳細項目(ix他項目).int行番号).bln幅不統一 = True
                                        blnRet = False
                                    End If
                                End If
                                If .詳細項目(ix詳細項目).str該当値 <> "" Then
                                    If .詳細項目(ix詳細項目).str該当値 = .詳細項目(ix他項目).str該当値 Then
                                        エラー情報(.詳細項目(ix詳細項目).int行番号).bln該当値同一 = True
                                        エラー情報(.詳細項目(ix他項目).int行番号).bln該当値同一 = True
                                        blnRet = False
                                    End If
                                End If
                            Next ix他項目
                        Next ix詳細項目
                    End If
                    ' Overlap check for fixed-length files: a column starting at p with width w
                    ' owns positions p+1 to p+w-1. Example: start 5 and width 3 checks positions 6
                    ' and 7, and a row at 6 marks both columns.
                    If enmファイル形式 = ファイル形式enum.固定長 Then
                        blnErrChk1項目チェック = False
                        For ix重複項目 = ix項目 + 1 To (ix項目 + CInt(.詳細項目(0).str幅) - 1)
                            ' Positions past the last configured start cannot overlap, so the scan
                            ' stops at the array end.
                            If ix重複項目 > Me.m桁別設定情報.GetUpperBound(0) Then Exit For
                            With m桁別設定情報(ix重複項目)
                                If .詳細項目件数 <> 0 Then
                                    blnErrChk1項目チェック = True
                                    For ix詳細項目 = 0 To .詳細項目件数 - 1
                                        エラー情報(.詳細項目(ix詳細項目).int行番号).bln項目重なり = True
                                    Next ix詳細項目
                                End If
                            End With
                        Next ix重複項目
                        If blnErrChk1項目チェック Then
                            For ix詳細項目 = 0 To .詳細項目件数 - 1
                                エラー情報(.詳細項目(ix詳細項目).int行番号).bln項目重なり = True
                            Next ix詳細項目
                            blnRet = False
                        End If
                    End If

                End If
            End With
        Next ix項目

        ' 異動事由項目が１項目もない場合、異動事由項目を異動事由フラグ項目にする
        If Not blnCheck Then
            For ix項目 = 1 To m桁別設定情報.GetUpperBound(0)
                With m桁別設定情報(ix項目)
                    If .詳細項目件数 >= 1 Then
                        For ix詳細項目 = 0 To .詳細項目件数 - 1
                            If .詳細項目(ix詳細項目).str属性 = mstr項目属性_異動事由 Then
                                ' Written through the full array path, so the stored position
                                ' entry itself receives the new attribute.
                                m桁別設定情報(ix項目).項目詳細(ix詳細項目).str属性 = mstr項目属性_異動事由フラグ
                            End If
                        Next ix詳細項目
                    End If
                End With
            Next ix項目
        End If
        ' Runs only on a valid layout. The item-code checks below need the field-keyed array that
        ' 項目別設定情報作成 has just built.
        If blnRet Then
            項目別設定情報作成(enmファイル形式)
            ' Either of codes 313 or 312 missing from the layout turns on recomputation of
            ' transfer codes 12 and 13 from the destination code.
            If Not Is取り込み項目設定("313") OrElse Not Is取り込み項目設定("312") Then
                mbln異動事由県内県外判定 = True
            End If
            mbln選挙人属性取込 = Is取り込み項目設定("201")
        End If

        Return blnRet
    End Function

    ''' <summary>
    ''' Turns the position-keyed layout into the field order used by records. In fixed-length files
    ''' a defined column skips its width, and a run of undefined positions is merged into one gap
    ''' field. Example: position 1 has width 3, positions 4–5 are empty and position 6 has width 2;
    ''' this gives widths [3,2,2] and names [name1,"",name6]. In CSV files every empty position
    ''' becomes its own empty field.
    ''' </summary>
    Private Sub 項目別設定情報作成(ByVal enmファイル形式 As ファイル形式enum)
        Dim blnDefine As Boolean
        Dim ix項目 As Integer
        Dim int項目長 As Integer
        Dim ix複数項目条件 As Integer
        Dim ix複数項目条件対象 As Integer

        Dim int項目Index As Integer = -1
        blnDefine = True
        ' Every output array and field index is rebuilt from scratch, so codes dropped from the
        ' layout report -1 again.
        ReDim mint項目長配列(-1)
        ReDim mstr項目名配列(-1)
        ReDim m項目別設定情報(-1)
        個人番号項目Index = -1
        住所コードIndex = -1
        番地コードIndex = -1
        号コードIndex = -1
        枝番コードIndex = -1
        住所コード最大文字数 = 0

        ' blnDefine is True while a gap field is open. It starts True so that a leading gap is
        ' opened only by the int項目Index < 0 test.
        For ix項目 = 1 To m桁別設定情報.GetUpperBound(0)
            With m桁別設定情報(ix項目)
                If .詳細項目件数 >= 1 Then
                    blnDefine = False
                    int項目Index += 1

                    If enmファイル形式 = ファイル形式enum.固定長 Then
                        ReDim Preserve mint項目長配列(int項目Index)
                        int項目長 = CInt(m桁別設定情報(ix項目)(0).str幅)
                        mint項目長配列(int項目Index) = int項目長
                    End If
                    ReDim Preserve mstr項目名配列(int項目Index)
                    mstr項目名配列(int項目Index) = m桁別設定情報(ix項目)(0).str項目名
                    ReDim Preserve m項目別設定情報(int項目Index)

                    ' Copying the structure copies the reference to the 項目詳細 array, so the field
                    ' entry and the position entry share their detail rows.
                    m項目別設定情報(int項目Index) = m桁別設定情報(ix項目)
                    m桁別設定情報(ix項目).項目Index = int項目Index

                    If enmファイル形式 = ファイル形式enum.固定長 Then
                        ' Together with the loop step this jumps to the first position after the
                        ' column. Example: start 1 and width 3 continue at 4.
                        ix項目 += int項目長 - 1
                    End If

                    If int項目Index >= 0 Then
                        ' Records where codes 001 and 082/104/105/106 landed. The address length
                        ' limit comes from 個別属性 for 082 and from 属性 for 104–106. The last of these
                        ' in layout order sets the value, and a failed TryParse sets it to 0.
                        Select Case m項目別設定情報(int項目Index)(0).str項目CD
                            Case "001"
                                個人番号項目Index = int項目Index
                            Case "082"
                                住所コードIndex = int項目Index
                                Integer.TryParse(m項目別設定情報(int項目Index)(0).str個別属性, 住所コード最大文字数)
                            Case "104"
                                番地コードIndex = int項目Index
                                Integer.TryParse(m項目別設定情報(int項目Index)(0).str属性, 住所コード最大文字数)
                            Case "105"
                                号コードIndex = int項目Index
                                Integer.TryParse(m項目別設定情報(int項目Index)(0).str属性, 住所コード最大文字数)
                            Case "106"
                                枝番コードIndex = int項目Index
                                Integer.TryParse(m項目別設定情報(int項目Index)(0).str属性, 住所コード最大文字数)
                        End Select
                    End If

                    ' ix項目 is compared after the width skip, so for a fixed-length column it holds
                    ' the last position of the column, and for CSV it holds the column number. A
                    ' match copies the whole option array onto the field.
                    If Is異動データ処理 AndAlso _
                        オプション_最新異動無効化異動事由コード.Length >= 2 Then
                        If ix項目.ToString = オプション_最新異動無効化異動事由コード(0).Trim Then
                            m項目別設定情報(int項目Index).str無効化異動事由コード = オプション_最新異動無効化異動事由コード
                        End If
                    End If
                Else
                    ' Undefined position. A fixed-length file opens a new gap field only after a
                    ' defined column or at the very start, then adds 1 to the gap width. A CSV
                    ' file gives every undefined column its own empty field.
                    If enmファイル形式 = ファイル形式enum.固定長 Then
                        If int項目Index < 0 Or Not blnDefine Then
                            int項目Index += 1
                            ReDim Preserve mint項目長配列(int項目Index)
                            mint項目長配列(int項目Index) = 0
                            ReDim Preserve mstr項目名配列(int項目Index)
                            mstr項目名配列(int項目Index) = ""
                            blnDefine = True
                            ReDim Preserve m項目別設定情報(int項目Index)
                        End If
                        mint項目長配列(int項目Index) += 1
                    Else
                        int項目Index += 1
                        ReDim Preserve mstr項目名配列(int項目Index)
                        mstr項目名配列(int項目Index) = ""
                        ReDim Preserve m項目別設定情報(int項目Index)
                    End If
                End If
            End With
        Next ix項目

        ' 複数項目条件の位置（桁位置）を項目Indexにセットし直す。
        For ix項目 = 0 To Me.m項目別設定情報.Length - 1
            ' Only detail 0's conditions are translated. A nonzero position p becomes
            ' m桁別設定情報(p).項目Index; for example, a condition on the column starting at 12 that
            ' became field 4 now reads 4.
            If Me.m項目別設定情報(ix項目).詳細項目件数 >= 1 AndAlso _
                Me.m項目別設定情報(ix項目).項目詳細(0).int複数項目条件 >= 1 Then
                For ix複数項目条件 = 0 To Me.m項目別設定情報(ix項目).項目詳細(0).複数項目条件情報.Length - 1
                    If Me.m項目別設定情報(ix項目).項目詳細(0).複数項目条件情報(ix複数項目条件).int位置 <> 0 Then
                        ix複数項目条件対象 = Me.m項目別設定情報(ix項目).項目詳細(0).複数項目条件情報(ix複数項目条件).int位置
                        Me.m項目別設定情報(ix項目).項目詳細(0).複数項目条件情報(ix複数項目条件).int位置 = Me.m桁別設定情報(ix複数項目条件対象).項目Index
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Entry point for one record; str項目別データ must follow the field order of 項目名配列. The DB mapping
    ''' runs when validation passed or when forced registration is allowed. The result is True only
    ''' when both steps succeed, and 取込データＤＢ登録用取得 may add errors of its own.
    ''' </summary>
    Friend Function 取込データ識別(ByRef str項目別データ() As String, _
                                    ByRef str項目別エラー() As st取込エラー, _
                                    ByRef bln強制登録可 As Boolean) As Boolean
        Dim blnRet As Boolean = True

        blnRet = 項目別データ識別(str項目別データ, str項目別エラー, bln強制登録可)
        If blnRet OrElse bln強制登録可 Then
            blnRet = blnRet And 取込データＤＢ登録用取得(str項目別エラー)
        End If

        Return blnRet
    End Function

#Region "プライベート メソッド"

    ''' <summary>
    ''' 登録処理中に置き換える項目があるかを判定する
    ''' </summary>
    ''' <param name="str項目コード">項目コード</param>
    ''' <param name="str取込データ">取込データ</param>
    ''' <returns>処理中置き換えデータ</returns>
    Private Function 項目別データ置換え(ByVal str項目コード As String, _
                                        ByRef str取込データ As String) As String
        ' Returns "" for "no replacement", and callers then keep their original value. Code 021 is
        ' zero-padded to the system width (for example "7" with width 3 becomes "007"). Code 042
        ' is converted to half-width katakana, and code 102 loses a leading municipality name.
        ' Left and Substring together drop exactly the prefix when it matches.
        Dim str置換えデータ As String = ""
        Dim work市区町村名 As String

        Select Case str項目コード
            Case "021"
                If str取込データ <> "" Then
                    ' An empty 投票区 is left empty rather than padded to all zeros.
                    str置換えデータ = str取込データ.PadLeft(AppGlobal.System.PlacePollsCode, "0"c)
                End If
            Case "042"
                If オプション_カナ氏名変換 Then
                    str置換えデータ = StrConv(str取込データ, VbStrConv.Narrow Or VbStrConv.Katakana)
                End If
            Case "102"
                If オプション_自治体住所削除 Then
                    work市区町村名 = String.Empty
                    ' Left returns the whole string when it is shorter than the name, so a short
                    ' address never matches and is returned unchanged.
                    work市区町村名 = Left(str取込データ, mstr自治体名.Length)
                    If mstr自治体名 = work市区町村名 Then
                        str置換えデータ = str取込データ.Substring(mstr自治体名.Length)
                    Else
                        str置換えデータ = str取込データ
                    End If
                End If
            Case "221"
        End Select

        Return str置換えデータ
    End Function

    ''' <summary>
    ''' Runs at the start of every record. It switches off options whose data is missing, and turns
    ''' nothing back on.
    ''' </summary>
    Private Sub オプション修正()
        If Not Me.Isシステム稼動自治体名有効 Then オプション_自治体住所削除 = False
        If Not Me.Is自治体情報マスタ有効() Then オプション_異動先住所 = False
    End Sub

    ''' <summary>
    ''' 設定と登録データの対比・置き換え処理
    ''' </summary>
    ''' <param name="str項目別データ">入力データ設定</param>
    ''' <param name="str項目別エラー">エラー内容</param>
    ''' <param name="bln強制登録可">条件定義項目が未定義の場合にＤＢデータとする</param>
    ''' <returns>True:エラーなし</returns>
    Private Function 項目別データ識別(ByRef str項目別データ() As String, _
                                      ByRef str項目別エラー() As st取込エラー, _
                                      ByRef bln強制登録可 As Boolean) As Boolean
        Dim blnRet As Boolean = True
        Dim str処理中データ As String               ' 処理中データ
        Dim ix項目 As Integer                     ' 項目Loopカウンタ
        Dim ix詳細項目 As Integer                  ' 詳細項目カウンタ

        'エラー設定
        Dim strCheck As st取込エラー

        オプション修正()
        ' There is one error entry per input field. Layout fields past the end of the input are
        ' cleared and not processed for this record.
        ReDim str項目別エラー(str項目別データ.Length - 1)

        For ix項目 = 0 To m項目別設定情報.GetUpperBound(0)
            If str項目別データ.GetUpperBound(0) < ix項目 Then
                m項目別設定情報(ix項目).str取込値 = ""
                m項目別設定情報(ix項目).int詳細Index = -2
                Continue For
            End If

            With m項目別設定情報(ix項目)
                ' Values are trimmed before any check. The detail index is reset to 0, and the
                ' error flags start from a default all-False structure.
                .str取込値 = str項目別データ(ix項目).Trim
                .int詳細Index = 0
                .strエラー = strCheck

                Select Case .詳細項目件数
                    Case 0
                        .int詳細Index = -2  '　取込データが該当データがなかったので未定義対象とは判定しない
                    Case Else
                        '最大桁数以上の取り込み値を最大桁数まで削除する。
                        Dim 最大桁数 As Integer = 0
                        ' A declared width cuts longer input. For example, "ABCDEFG" with width
                        ' "5" becomes "ABCDE"; a missing or non-numeric width parses to 0 and
                        ' leaves the text intact.
                        Integer.TryParse(.項目詳細(0).str幅, 最大桁数)
                        If 最大桁数 > 0 Then
                            If .str取込値.Length > 最大桁数 Then
                                .str取込値 = .str取込値.Substring(0, 最大桁数)
                            End If
                        End If

                        ' A negative condition marks a column that is read but never stored. The
                        ' value is cleared, so the DB mapping skips it.
                        If .項目詳細(0).int複数項目条件 < 0 Then
                            ' 削除項目
                            .str取込値 = ""

                        ' Columns that are neither 異動事由 nor 異動事由フラグ are converted by value. Those
                        ' two attributes are resolved by 該当値 matching in the last branch.
                        ElseIf .項目詳細(0).str属性 <> mstr項目属性_異動事由 AndAlso _
                            .項目詳細(0).str属性 <> mstr項目属性_異動事由フラグ Then

                            If .詳細項目件数 = 1 Then
                                ' 単項目数データ
                                .int詳細Index = 0
                                ' The replacement is applied before type checking, so for example
                                ' a padded 投票区 is what the master lookup sees.
                                str処理中データ = 項目別データ置換え(.項目詳細(0).str項目CD, .str取込値)
                                If str処理中データ <> "" Then
                                    .str取込値 = str処理中データ
                                End If
                                ' When conditions apply, the mapped result replaces the column
                                ' value even on failure. On failure the error is also copied to
                                ' every field the conditions read, so the user sees all the
                                ' columns involved.
                                Select Case .項目詳細(0).int複数項目条件
                                    Case 1
                                        Dim stri As Integer
                                        '項目の詳細（複数項目条件指定項目）は設定項目がOKかチェックする
                                        If Not 複数項目条件置き換え(.項目詳細(0), str項目別データ, ix項目, str処理中データ) Then
                                            .strエラー.bln該当値以外 = True
                                            blnRet = False
                                            str項目別エラー(ix項目) = .strエラー
                                            ' Positions here are field indexes after 項目別設定情報作成.
                                            ' Position 0 means this column, which has already
                                            ' received the error.
                                            For stri = 0 To .項目詳細(0).複数項目条件情報.Length - 1
                                                If Not .項目詳細(0).複数項目条件情報(stri).int位置 = 0 Then
                                                    str項目別エラー(.項目詳細(0).複数項目条件情報(stri).int位置) = .strエラー
                                                End If
                                            Next stri

                                        End If
                                        ' On a failed mapping this is "" because 複数項目条件置き換え clears
                                        ' it, so a rejected value is never stored.
                                        .str取込値 = str処理中データ
                                End Select
                                ' The two halves are checked separately, but only the first half
                                ' goes through the required-value check. The second half is kept
                                ' in detail 0's 取込値 and saved as code 103 by the DB mapping.
                                If .項目詳細(0).str項目CD = "102" AndAlso オプション_住所１分割 Then
                                    ' 住所１分割時　　住所項目 ⇒ 住所１，住所２
                                    Dim strPreData As String = ""
                                    Dim strNextData As String = ""
                                    Call 文字列２分割(.str取込値, strPreData, strNextData)
                                    ' 現住所１データチェック
                                    If Not 取込データチェック(strPreData, .項目詳細(.int詳細Index), .strエラー, bln強制登録可) _
                                    OrElse Not 必須項目未設定チェック(m項目別設定情報(ix項目), bln強制登録可) Then
                                        blnRet = False
                                        str項目別エラー(ix項目) = .strエラー
                                    End If
                                    ' 現住所２データチェック
                                    If Not 取込データチェック(strNextData, .項目詳細(.int詳細Index), .strエラー, bln強制登録可) Then
                                        blnRet = False
                                        str項目別エラー(ix項目) = .strエラー
                                    End If

                                    .str取込値 = strPreData
                                    ' The detail array is shared with the position-keyed layout,
                                    ' so this value persists there until the next record
                                    ' overwrites it.
                                    .項目詳細(0).str取込値 = strNextData    ' 現住所２は項目詳細(0)の取込値に保持する
                                ' Splits the relation code into generations of mint続柄コード１世代ホスト桁数
                                ' characters. Example: with 2 host digits and 3 system digits,
                                ' "0102" is checked as "01" and "02". A rejected chunk contributes
                                ' three spaces, and an accepted chunk contributes the text
                                ' returned by the check.
                                ElseIf .項目詳細(0).str項目CD = "062" AndAlso _
                                       mint続柄コード１世代ホスト桁数 > 0 AndAlso _
                                       .str取込値 <> "" Then
                                    ' 続柄１世代コード分割時
                                    Dim str取込データ As String = ""
                                    Dim strData As String
                                    Dim strSeed As String
                                    Dim ix桁 As Integer
                                    Dim blnCheck As Boolean

                                    blnCheck = True
                                    ' Mid$ returns a shorter last chunk when the length is not a
                                    ' multiple of the step.
                                    For ix桁 = 1 To .str取込値.Length Step mint続柄コード１世代ホスト桁数
                                        strData = _
                                            Mid$(.str取込値, ix桁, mint続柄コード１世代ホスト桁数)
                                        If Not 取込データチェック(strData, .項目詳細(.int詳細Index), .strエラー, bln強制登録可) Then
                                            blnCheck = False
                                            strSeed = New String(" "c, mint続柄コード１世代自桁数)
                                            str取込データ &= strSeed
                                        Else
                                            str取込データ &= strData
                                        End If
                                    Next ix桁
                                    If Not blnCheck Then
                                        blnRet = False
                                        str項目別エラー(ix項目) = .strエラー
                                    End If
                                    ' 14文字超えは強制登録時にクリアする
                                    If str取込データ.Length > 14 AndAlso Is強制登録処理 Then
                                        ' Under forced registration the relation code is dropped
                                        ' entirely if it exceeds 14 characters.
                                        str取込データ = ""
                                    End If
                                    .str取込値 = str取込データ
                                Else
                                    ' Default path for a single-detail column: a type and length
                                    ' check plus the required-value check, with errors stored
                                    ' under this field.
                                    If Not 取込データチェック(.str取込値, .項目詳細(.int詳細Index), .strエラー, bln強制登録可) _
                                    OrElse Not 必須項目未設定チェック(m項目別設定情報(ix項目), bln強制登録可) Then
                                        blnRet = False
                                        str項目別エラー(ix項目) = .strエラー
                                    End If
                                End If
                            Else
                                ' Several details at one start position each cut their own
                                ' substring out of the column. The DB mapping then saves every
                                ' detail separately (index 9999).
                                .int詳細Index = mint詳細Index_１項目複数データ
                                For ix詳細項目 = 0 To .詳細項目件数 - 1
                                    ' 該当値は「開始桁,桁数」の形式

                                    Dim int開始桁 As Integer
                                    Dim intデータ長 As Integer
                                    Dim int最終 As Integer
                                    ' Despite their names, the text before the comma is the
                                    ' 1-based start and the text after it is the length. Example:
                                    ' "3,4" on "ABCDEFGH" gives Substring(2,4) = "CDEF". A value
                                    ' of length 5 gives "CDE", and a value shorter than 3 gives
                                    ' "".
                                    int開始桁 = .項目詳細(ix詳細項目).str該当値.IndexOf(",")
                                    intデータ長 = CInt(CStr(.項目詳細(ix詳細項目).str該当値).Substring(0, int開始桁))
                                    int最終 = CInt(CStr(.項目詳細(ix詳細項目).str該当値).Substring(int開始桁 + 1))

                                    Dim strデータ As String = ""
                                    If .str取込値.Length >= intデータ長 Then
                                        If .str取込値.Length >= intデータ長 + int最終 - 1 Then
                                            strデータ = .str取込値.Substring(intデータ長 - 1, int最終)
                                        Else
                                            strデータ = .str取込値.Substring(intデータ長 - 1)
                                        End If
                                    End If

                                    ' Replacement and checking use each detail's own item code, so
                                    ' a detail can be converted differently from its neighbours.
                                    str処理中データ = 項目別データ置換え(.項目詳細(ix詳細項目).str項目CD, strデータ)
                                    If str処理中データ <> "" Then
                                        strデータ = str処理中データ
                                    End If
                                    If Not 取込データチェック(strデータ, .項目詳細(ix詳細項目), .strエラー, bln強制登録可) Then
                                        blnRet = False
                                        str項目別エラー(ix項目) = .strエラー
                                    ElseIf strデータ.Length = 0 AndAlso _
                                        .項目詳細(ix詳細項目).bln必須 Then
                                        '未設定データが、この項目の必須データの場合、条件定義の該当なしと判定する
                                        .int詳細Index = -1
                                        .strエラー.bln必須項目未設定 = True
                                        blnRet = False
                                        str項目別エラー(ix項目) = .strエラー
                                    End If
                                    ' Stored per detail, because in the 9999 case the DB mapping
                                    ' reads each detail's 取込値 rather than the column value.
                                    .項目詳細(ix詳細項目).str取込値 = strデータ
                                Next ix詳細項目
                            End If
                        Else
                            ' 異動事由 columns: a required-value failure stops here. Otherwise a
                            ' non-empty value is matched against each detail's comma-separated
                            ' 該当値.
                            If Not 必須項目未設定チェック(m項目別設定情報(ix項目), bln強制登録可) Then
                                blnRet = False
                                str項目別エラー(ix項目) = .strエラー
                            ElseIf .str取込値.Length > 0 Then
                                Dim str該当値() As String
                                .int詳細Index = -1
                                For ix詳細項目 = 0 To .詳細項目件数 - 1
                                    ' Split gives the list of accepted texts. Contains needs an
                                    ' exact whole-element match, so "1" does not match "10".
                                    str該当値 = Split(.項目詳細(ix詳細項目).str該当値, ",")
                                    If str該当値.Contains(.str取込値) Then
                                        ' 該当あり
                                        .int詳細Index = ix詳細項目
                                        ' The stored value becomes the detail's item code without
                                        ' its first character; for example, code "3xy" is stored
                                        ' as "xy".
                                        .str取込値 = .項目詳細(ix詳細項目).str項目CD.Substring(1)
                                        Exit For
                                    End If
                                Next ix詳細項目
                                ' No detail matched. A flag column is cleared; a 異動事由 column whose
                                ' value equals invalidation entry 1 gets the delete marker with
                                ' detail 0; anything else is cleared.
                                If .int詳細Index = -1 Then
                                    If .項目詳細(0).str属性 = mstr項目属性_異動事由フラグ Then
                                        ' 異動事由フラグ項目の場合、取込値をクリアする
                                        .str取込値 = ""
                                    ElseIf Not IsNothing(.str無効化異動事由コード) AndAlso _
                                            .str無効化異動事由コード.Length >= 2 AndAlso _
                                            .str無効化異動事由コード(1) = .str取込値 Then
                                        ' Detail 0 is chosen so that the DB mapping reads that
                                        ' detail's 個別属性 as the reason kind and collects the
                                        ' 最新異動事由削除 marker.
                                        .int詳細Index = 0
                                        .str取込値 = 最新異動事由削除
                                    Else
                                        .str取込値 = ""
                                    End If
                                End If
                            End If
                        End If
                End Select
            End With
        Next ix項目
        Return blnRet
    End Function

    '重複条件指定の場合の置き換えメソッド
    Private Function 複数項目条件置き換え(ByRef 項目詳細 As st項目設定, ByRef str項目別データ() As String, ByVal int項目Index As Integer, ByRef str置換えデータ As String) As Boolean

        ' Checks the conditions in order and stops at the first whose 読込値 equals the trimmed value
        ' at its position. Example: given conditions (0,"A","1") and (5,"X","2") with this column
        ' "B" and field 5 "X", it returns True with "2". If every read value is empty it returns
        ' True with "". If none match, it uses a non-empty 登録デフォルト値, otherwise it returns False
        ' with "".
        Dim blnRet As Boolean = False
        Dim ix複数項目条件 As Integer
        Dim bln未入力 As Boolean = True

        For ix複数項目条件 = 0 To 項目詳細.複数項目条件情報.Length - 1
            '項目設定データの0番指定は処理中データを見てこの設定データの処理中のデータを取得する
            If 項目詳細.複数項目条件情報(ix複数項目条件).int位置 = 0 Then
                ' Position 0 reads the column being processed, and other positions read the field
                ' at that index.
                str置換えデータ = str項目別データ(int項目Index).Trim
            Else
                str置換えデータ = str項目別データ(項目詳細.複数項目条件情報(ix複数項目条件).int位置).Trim
            End If

            If str置換えデータ <> "" Then
                bln未入力 = False
            End If
            ' Only the first match counts, so condition order decides ties.
            If 項目詳細.複数項目条件情報(ix複数項目条件).str読込値 = str置換えデータ Then
                str置換えデータ = 項目詳細.複数項目条件情報(ix複数項目条件).str登録値
                blnRet = True
                Exit For
            End If
        Next ix複数項目条件
        'すべての条件項目が未入力項目の場合は読込み条件がなかったことになる
        If Not blnRet Then
            ' Every referenced value was blank, so the last value read is "" and the column stays
            ' empty without an error.
            If bln未入力 Then
                blnRet = True
            ElseIf 項目詳細.str登録デフォルト値 <> "" Then
                blnRet = True
                str置換えデータ = 項目詳細.str登録デフォルト値
            Else
                str置換えデータ = ""
            End If
        End If

        Return blnRet
    End Function

    Private Sub 文字列２分割(ByVal str文字列 As String, ByRef str前半 As String, _
                              ByRef str後半 As String)
        Dim ix全 As Integer
        Dim int位置１ As Integer
        Dim int位置２ As Integer

        str前半 = str文字列
        str後半 = ""
        With str文字列
            ' 先に現れる全角空白または半角空白２個で分割する
            If str文字列.Length > 0 Then
                ix全 = 0
                ' Skips leading spaces so that padding before the address is not taken as the
                ' separator.
                Do While str文字列.Substring(ix全, 1) = "　" OrElse _
                    str文字列.Substring(ix全, 1) = " "
                    ix全 += 1
                Loop
                int位置１ = str文字列.IndexOf("　", ix全)
                int位置２ = str文字列.IndexOf("  ", ix全)
                ' Both separators found: whichever comes first wins. The lengths differ (1 for
                ' full-width, 2 for half-width), so the second part starts after the matching
                ' separator length.
                If int位置１ > 0 And int位置２ > 0 Then
                    If int位置１ < int位置２ Then
                        str前半 = str文字列.Substring(0, int位置１)
                        str後半 = str文字列.Substring(int位置１ + 1)
                    Else
                        str前半 = str文字列.Substring(0, int位置２)
                        str後半 = str文字列.Substring(int位置２ + 2)
                    End If
                ElseIf int位置１ > 0 Then   ' 全角空白
                    str前半 = str文字列.Substring(0, int位置１)
                    str後半 = str文字列.Substring(int位置１ + 1)
                ElseIf int位置２ > 0 Then   '半角空白２個
                    str前半 = str文字列.Substring(0, int位置２)
                    str後半 = str文字列.Substring(int位置２ + 2)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fails only when the value is empty and at least one detail is marked 必須. The field is passed
    ''' ByRef, so the -1 index and the flag are written into the stored array entry.
    ''' </summary>
    Private Function 必須項目未設定チェック(ByRef obj項目別設定情報 As st項目, _
                                             ByRef bln強制登録可 As Boolean) As Boolean
        Dim blnRet As Boolean = True
        Dim ix詳細項目 As Integer

        With obj項目別設定情報
            ' A non-empty value always passes, whatever the details say.
            If .str取込値.Length = 0 Then
                '未設定データが、この項目の必須データの場合、条件定義の該当なしと判定する
                For ix詳細項目 = 0 To .詳細項目件数 - 1
                    If .項目詳細(ix詳細項目).bln必須 Then
                        .int詳細Index = -1
                        .strエラー.bln必須項目未設定 = True
                        blnRet = False
                        Exit For
                    End If
                Next ix詳細項目
            End If
        End With

        Return blnRet
    End Function

    ''' <summary>
    ''' Checks and normalizes one value according to the first character of 属性. strデータ receives the
    ''' converted text, and flags accumulate in strエラー. It returns True when the value is accepted.
    ''' When blnエラー設定済 is set under forced registration, the value is blanked.
    ''' </summary>
    Private Function 取込データチェック(ByRef strデータ As String, _
                                         ByVal 項目詳細 As st項目設定, _
                                         ByRef strエラー As st取込エラー, _
                                         ByRef bln強制登録可 As Boolean) As Boolean
        Dim blnRet As Boolean = False
        Dim blnエラー設定済 As Boolean = False      ' エラーをセットしたか
        Dim bln時刻エラー修正 As Boolean
        Dim bln日付エラー修正 As Boolean
        Dim int数値 As Byte
        Dim lng数値 As Long
        Dim int数値2 As Integer
        Dim str時刻 As String = ""
        Dim str日付 As String = ""
        Dim blnチェック As Boolean = False

        Dim str外字戻し As String

        With 項目詳細
            ' The type letters are t (time), d (date), f (flag), j (code from 該当値), c (master
            ' code), z (full-width), n/N (numeric). Any other attribute text is taken as a plain
            ' maximum length.
            Select Case .str属性.Substring(0, 1)
                ' A value of only zeros, such as "0000", or only blanks counts as "no time" and is
                ' accepted as "".
                Case "t"
                    '時刻
                    If strデータ = StrDup(strデータ.Length, "0") OrElse _
                        strデータ.Trim = "" Then
                        strデータ = ""
                        blnRet = True
                    Else
                        ' A value that time parsing rejects is flagged and marked for blanking. A
                        ' repaired time is kept but returns False with 日付形式不一致.
                        str時刻 = 時刻データチェック(CStr(.str型), strデータ, bln時刻エラー修正)
                        If str時刻 <> "" Then
                            strデータ = str時刻
                            If Not bln時刻エラー修正 Then
                                blnRet = True
                            Else
                                blnRet = False
                                strエラー.bln日付形式不一致 = True
                            End If
                        Else
                            strエラー.bln日付形式不一致 = True
                            blnエラー設定済 = True
                        End If
                    End If
                ' Dates follow the same all-zeros/blank rule as times, so "00000000" becomes "".
                Case "d"
                    '日付
                    If strデータ = StrDup(strデータ.Length, "0") OrElse _
                        strデータ.Trim = "" Then
                        strデータ = ""
                        blnRet = True
                    Else
                        ' A repaired date keeps the repaired text but returns False with 日付形式不一致.
                        ' Under forced registration it is not blanked, because blnエラー設定済 stays
                        ' False.
                        str日付 = 日付データチェック(CStr(.str型), strデータ, bln日付エラー修正)
                        If str日付 <> "" Then
                            ' Only the exact attribute "date" keeps the yyyy/MM/dd text. Other
                            ' d-attributes pass the date through Format.ToGG with "yyyyMMdd".
                            If .str属性 = "date" Then
                                strデータ = str日付
                            Else
                                strデータ = Format.ToGG(str日付, "yyyyMMdd")
                            End If
                            If Not bln日付エラー修正 Then
                                blnRet = True
                            Else
                                blnRet = False
                                strエラー.bln日付形式不一致 = True
                            End If
                        Else
                            ' An invalid date is flagged. With slashes removed, an integer value
                            ' is kept as its numeric text (leading zeros dropped) and survives
                            ' forced registration; anything else is marked for blanking.
                            strエラー.bln日付形式不一致 = True
                            str外字戻し = strデータ.Replace("/", "")
                            If Not Integer.TryParse(str外字戻し, int数値2) Then
                                blnエラー設定済 = True
                                strデータ = str外字戻し
                            Else
                                strデータ = int数値2.ToString
                            End If
                        End If
                    End If
                ' Turns the value into "1" when it equals any comma-separated 該当値 and into "0"
                ' otherwise. Example: 該当値 "A,B" with "B" gives "1". In 異動データ処理 a blank value stays
                ' blank instead of becoming "0".
                Case "f"
                    '固定値変換
                    If Is異動データ処理 AndAlso strデータ.Trim = "" Then
                    Else
                        Dim str戻り値 As String = "0"
                        Dim str該当値() As String

                        ' Always accepted; a non-matching value becomes "0" rather than an error.
                        str該当値 = Split(.str該当値, ",")
                        For Each str該当値内容 As String In str該当値
                            If strデータ = str該当値内容 Then
                                str戻り値 = "1"
                                Exit For
                            End If
                        Next
                        strデータ = str戻り値
                    End If
                    blnRet = True
                ' A match stores characters 2–3 of the item code (for example "3xy" gives "xy"),
                ' and anything else becomes Nothing. This is always accepted.
                Case "j"
                    '項目取得
                    If .str該当値 = strデータ Then
                        strデータ = .str項目CD.Substring(1, 2)
                    Else
                        strデータ = Nothing
                    End If
                    blnRet = True
                ' The rest of the attribute names the master kind, so "c02" looks up the 投票区 list.
                ' A found code over 14 characters is an error except for code 082.
                Case "c"
                    '項目コード取得
                    str日付 = 項目コードデータチェック(.str属性.Substring(1), strデータ)
                    If str日付 <> "" Then
                        If str日付.Length > 14 AndAlso _
                           .str項目CD <> "082" Then

                            strエラー.blnデータ長オーバー = True
                            blnエラー設定済 = True
                        Else
                            strデータ = str日付
                            blnRet = True
                        End If
                    Else
                        ' Not found in the master: an empty value fails only when required, 1–14
                        ' characters means an unregistered code, and a longer value is also marked
                        ' for blanking.
                        Select Case strデータ.Length()
                            Case 0
                                If .bln必須 Then
                                    strエラー.bln必須項目未設定 = True
                                Else
                                    blnRet = True
                                End If
                            Case 1 To 14
                                strエラー.bln項目コード未登録 = True
                            Case Else
                                strエラー.blnデータ長オーバー = True
                                blnエラー設定済 = True
                        End Select
                    End If
                ' Checks that the text is already full-width, apart from 外字 strings. The length
                ' limit after "z" (for example "z20") is applied to the text after conversion.
                Case "z"
                    '全角チェック
                    blnチェック = True
                    Dim str文字列 As String = ""

                    ' Conversion turns a double half-width space into one full-width space, so
                    ' that text counts as already full-width only if nothing else changed.
                    If 全角データチェック(strデータ, str文字列, True) Then
                        strデータ = str文字列
                    Else
                        If オプション_全角変換 Then
                            strデータ = str文字列
                        Else
                            blnチェック = False
                            strエラー.bln全角項目半角あり = True
                        End If
                    End If
                    ' The length check runs even after a width error. The return value keeps the
                    ' width result, and a length failure also marks the value for blanking.
                    str日付 = .str属性.Substring(1)
                    If データ長チェック(strデータ, str日付, strエラー) Then
                        blnRet = blnチェック
                    Else
                        blnエラー設定済 = True
                    End If
                ' Blank input is accepted as "". Non-numeric input fails. "n" parses by item code
                ' and rewrites the number without leading zeros ("007" becomes "7"). "N" keeps the
                ' text and checks only its length against the digits after the letter.
                Case "n", "N"
                    str日付 = .str属性.Substring(1)
                    If strデータ.Trim = "" Then
                        strデータ = ""
                        blnRet = True
                    ElseIf IsNumeric(strデータ) Then
                        ' Code 041 must parse as a Byte equal to 1 or 2, and code 403 as a Byte of
                        ' at most 2. Codes 001 and 061 use Long; every other code uses Integer.
                        If .str属性.Substring(0, 1) = "n" Then
                            Select Case .str項目CD
                                Case "041"
                                    ' A parse failure, such as an out-of-range "300" for a Byte,
                                    ' is reported as データ長オーバー. An out-of-set value such as "3" is
                                    ' reported as 項目コード未登録 and is not blanked.
                                    If Not Byte.TryParse(strデータ, int数値) Then
                                        blnエラー設定済 = True
                                    Else
                                        strデータ = int数値.ToString
                                        If strデータ = "1" OrElse strデータ = "2" Then
                                            blnRet = True
                                        Else
                                            strエラー.bln項目コード未登録 = True
                                        End If
                                    End If
                                Case "001", "061"
                                    If Not Long.TryParse(strデータ, lng数値) Then
                                        blnエラー設定済 = True
                                    Else
                                        strデータ = lng数値.ToString
                                        blnRet = True
                                    End If
                                Case "403"
                                    If Not Byte.TryParse(strデータ, int数値) Then
                                        blnエラー設定済 = True
                                    Else
                                        strデータ = int数値.ToString
                                        ' 2011.3.23 資格区分選択肢増加に伴い変更
                                        If int数値 <= 2 Then
                                            blnRet = True
                                        Else
                                            strエラー.bln項目コード未登録 = True
                                        End If
                                    End If
                                Case Else
                                    If Not Integer.TryParse(strデータ, int数値2) Then
                                        blnエラー設定済 = True
                                    Else
                                        strデータ = int数値2.ToString
                                        blnRet = True
                                    End If
                            End Select
                            ' Every parse failure in the "n" branch is reported as a length
                            ' overflow, because it sets blnエラー設定済.
                            If blnエラー設定済 Then
                                strエラー.blnデータ長オーバー = True
                            End If

                        Else
                            ' "N" keeps leading zeros, so "007" needs a limit of at least 3.
                            If データ長チェック(strデータ, str日付, strエラー) Then
                                blnRet = True
                            Else
                                blnエラー設定済 = True
                            End If
                        End If
                    Else
                        strエラー.bln非数値データ = True
                        blnエラー設定済 = True
                    End If
                ' The attribute itself is the maximum length, for example "10". Postal code fields
                ' drop hyphens first, so "123-4567" is checked as 7 characters.
                Case Else
                    str日付 = .str属性
                    Select Case .str項目CD
                        Case "222", "101", "124"
                            '郵便番号
                            strデータ = strデータ.Replace("-", "")
                    End Select
                    If データ長チェック(strデータ, str日付, strエラー) Then
                        blnRet = True
                    Else
                        blnエラー設定済 = True
                    End If
            End Select
        End With
        ' Under forced registration, values that cannot be kept in any form are stored as empty
        ' instead of the raw text.
        If blnエラー設定済 AndAlso _
            Is強制登録処理 Then
            strデータ = ""
        End If

        Return blnRet
    End Function

    ''' <summary>
    ''' True when the text is no longer than the numeric limit. A non-numeric limit is a setting
    ''' error, not a data error, and is reported as 取込項目マスタ不正.
    ''' </summary>
    Private Function データ長チェック(ByVal strデータ As String, _
                                      ByVal str項目長 As String, _
                                      ByRef strエラー As st取込エラー) As Boolean
        Dim blnRet As Boolean = False

        ' IsNumeric guards the CInt on the next line, so a limit such as "" or "abc" never reaches
        ' the conversion.
        If IsNumeric(str項目長) Then
            If strデータ.Length <= CInt(str項目長) Then
                blnRet = True
            Else
                strエラー.blnデータ長オーバー = True
            End If
        Else
            strエラー.bln取込項目マスタ不正 = True
        End If

        Return blnRet
    End Function

    ''' <summary>
    ''' Normalizes a time to HH:mm:ss. It returns "" when the value does not fit the format or does
    ''' not parse, and 取込データチェック treats "" as a format mismatch.
    ''' </summary>
    Private Function 時刻データチェック(ByVal str形式 As String, _
                                        ByVal str時刻データ As String, _
                                        ByRef bln時刻エラー修正 As Boolean) As String
        Dim work時刻 As Date
        Dim ix時 As Integer
        Dim str編集時刻 As String = ""
        Dim str固定時刻DB As String = ""
        Dim strwork() As String = New String(2) {"", "", ""}
        Dim bln検証 As Boolean = False                      ' データ時刻OK
        Dim strwork2() As String

        ' データ形式の事前処理
        Select Case str時刻データ
            Case Else
                ' For colon formats the value must split into exactly 3 parts for "hh:mm:ss" and 2
                ' for "hh:mm". Any other part count leaves the result empty.
                If str形式.IndexOf(":") > 0 Then
                    strwork2 = str時刻データ.Split(CChar(":"))
                    Select Case str形式
                        Case "hh:mm:ss"
                            bln検証 = (strwork2.Length = 3)
                        Case "hh:mm"
                            bln検証 = (strwork2.Length = 2)
                    End Select
                    If bln検証 Then
                        For ix時 = 0 To strwork2.Length - 1
                            strwork(ix時) = strwork2(ix時)
                        Next ix時
                    End If
                Else
                    If str時刻データ.Length = str形式.Length OrElse _
                       str時刻データ.Length = str形式.Length - 1 Then
                        Select Case str形式
                            Case "hh:mm:ss"
                                strwork(0) = str時刻データ.Substring(0, str時刻データ.Length - 4)
                                strwork(1) = str時刻データ.Substring(str時刻データ.Length - 4, 2)
                                strwork(2) = str時刻データ.Substring(str時刻データ.Length - 2, 2)
                                bln検証 = True
                            Case "hh:mm"
                                strwork(0) = str時刻データ.Substring(0, str時刻データ.Length - 2)
                                strwork(1) = str時刻データ.Substring(str時刻データ.Length - 2, 2)
                                strwork(2) = "00"
                                bln検証 = True
                        End Select
                    End If
                End If
        End Select
        ' データ時刻検証
        If bln検証 Then
            ' The parts are joined with colons and must parse as a time before they are
            ' reformatted.
            str固定時刻DB = strwork(0) & ":" & strwork(1) & ":" & strwork(2)
            If Format.TryParseDate(str固定時刻DB, work時刻) Then
                str編集時刻 = Format.ToGG(str固定時刻DB, "HH:mm:ss")
            End If
        End If
        Return str編集時刻
    End Function

    ''' <summary>
    ''' Normalizes a date to yyyy/MM/dd, or returns "" when it cannot be read. Era formats first
    ''' replace the leading era digits with the kanji era name from master "38". Then day, month and
    ''' year are separated, and the date is parsed. If that fails and the option is on, the first of
    ''' the month is tried and the result becomes that month's last day.
    ''' </summary>
    Private Function 日付データチェック(ByVal str形式 As String, _
                                        ByVal str日付データ As String, _
                                        ByRef bln日付エラー修正 As Boolean) As String
        Dim work日付 As Date                    ' 検証用日付データ
        Dim ix日付指定 As Integer
        Dim strTarget As String
        Dim str編集日付 As String = ""    ' 返却日付
        Dim ix日付桁 As Integer
        Dim str補正日付 As String = ""      ' 補正日付
        Dim strwork() As String = New String(2) {"", "", ""}
        Dim str月文字 As String
        Dim str日文字 As String
        Dim str和暦元号 As String = ""

        ' 和暦元号の変換
        Select Case str形式
            ' A single era digit is looked up in the era master. If the digit is unknown, the
            ' whole value becomes "" and the date is rejected.
            Case "nyy/mm/dd", "nyymmdd"
                str和暦元号 = 元号数字to元号漢字(str日付データ.Substring(0, 1))
                If str和暦元号.Length Then
                    str日付データ = str和暦元号 & str日付データ.Substring(1)
                Else
                    str日付データ = ""
                End If
            ' Two era digits have leading zeros trimmed before lookup, so "05" is looked up as
            ' "5".
            Case "nnyy/mm/dd", "nnyymmdd"
                str和暦元号 = 元号数字to元号漢字(str日付データ.Substring(0, 2).TrimStart(CChar("0")))
                If str和暦元号.Length Then
                    str日付データ = str和暦元号 & str日付データ.Substring(2)
                Else
                    str日付データ = ""
                End If
        End Select

        ' 年月日取り出し
        ' 年月日区切り文字確認
        Select Case True
            ' With separators the scan runs from the right: digits build the day, each non-digit
            ' moves to the month, and then the remaining prefix is the year. Example: "2023/4/1"
            ' gives year "2023", month "4" and day "1".
            Case str形式.IndexOf("/") > 0
                ix日付指定 = 2
                For ix日付桁 = str日付データ.Length - 1 To 0 Step -1
                    strTarget = str日付データ.Substring(ix日付桁, 1)
                    If IsNumeric(strTarget) Then
                        strwork(ix日付指定) = strTarget & strwork(ix日付指定)
                    Else
                        ix日付指定 -= 1
                    End If
                    If ix日付指定 = 0 Then
                        strwork(ix日付指定) = str日付データ.Substring(0, ix日付桁)
                        Exit For
                    End If
                Next ix日付桁
            ' Without separators the last four characters are month and day. "20230401" gives
            ' "2023", "04" and "01", and values shorter than 6 characters stay empty.
            Case Else
                If str日付データ.Length >= 6 Then
                    strwork(0) = str日付データ.Substring(0, str日付データ.Length - 4)
                    strwork(1) = str日付データ.Substring(str日付データ.Length - 4, 2)
                    strwork(2) = str日付データ.Substring(str日付データ.Length - 2, 2)
                End If
        End Select
        ' Four-digit-year formats reject a year of any other length by emptying it, which makes
        ' the parse fail.
        If str形式.Substring(0, 4) = "yyyy" Then
            If strwork(0).Length <> 4 Then
                strwork(0) = ""
            End If
        End If
        bln日付エラー修正 = False
        ' With the option on, a day or month of "0"/"00" becomes "01" and is flagged as repaired.
        ' The first-of-month fallback string is built only here.
        If オプション_日付エラー修正 Then
            '月日エラー時..月日決定
            ' 日付エラー情報保持
            str月文字 = StrConv(strwork(2), VbStrConv.Narrow)
            str日文字 = StrConv(strwork(1), VbStrConv.Narrow)
            If str月文字 = "0" OrElse str月文字 = "00" Then
                strwork(2) = "01"
                bln日付エラー修正 = True
            End If
            If str日文字 = "0" OrElse str日文字 = "00" Then
                strwork(1) = "01"
                bln日付エラー修正 = True
            End If

            ' 補正用文字列
            str補正日付 = strwork(0) & "/" & strwork(1) & "/01"
        End If
        ' The parts are reassembled with slashes for the main parse attempt.
        strTarget = strwork(0) & "/" & strwork(1) & "/" & strwork(2)

        ' データ日付検証
        If Format.TryParseDate(strTarget, work日付) Then
            str編集日付 = Format.ToGG(strTarget, "yyyy/MM/dd")
        ElseIf Format.TryParseDate(str補正日付, work日付) Then
            ' Fallback example: "2023/02/30" fails, so "2023/02/01" parses and one month minus one
            ' day gives "2023/02/28", flagged as repaired.
            str編集日付 = Format.ToGG(work日付.AddMonths(1).AddDays(-1), "yyyy/MM/dd")
            bln日付エラー修正 = True
        End If

        Return str編集日付
    End Function

    ''' <summary>
    ''' Returns the c_data of the era master row whose key matches the digits, or "" when the lookup
    ''' returns a negative index.
    ''' </summary>
    Private Function 元号数字to元号漢字(ByVal str元号数字 As String) As String
        Dim intIndex As Integer
        Dim str元号漢字 As String = ""

        With mobj項目名管理_和暦元号
            intIndex = .項目名抽出データ検索(str元号数字)
            If intIndex >= 0 Then
                str元号漢字 = mobj項目名管理_和暦元号(intIndex).c_data
            End If
        End With
        Return str元号漢字
    End Function

    ''' <summary>
    ''' Rebuilds the ledger structure from the converted fields. It resets the ledger and stores
    ''' default and field values by item code. It then fills the default attribute and the
    ''' destination address, checks the address code length and saves the collected reasons. Finally
    ''' it handles a missing reason. It returns False when an error is added here.
    ''' </summary>
    Private Function 取込データＤＢ登録用取得(ByRef str項目別エラー() As st取込エラー) As Boolean
        Dim blnRet As Boolean = True
        Dim blnFind異動事由データ As Boolean    ' 異動事由データを見つけたらTrueになる
        Dim int異動エラー用Index最新 As Integer ' 異動エラー用Index
        Dim str異動CD最新 As String = ""              ' 処理中異動事由
        Dim str異動種別CD As String = ""         ' 処理中異動事由種別
        Dim str世帯主 As String = ""
        Dim ary異動() As st異動事由

        Dim str番地コード As String = ""

        blnFind異動事由データ = False
        int異動エラー用Index最新 = 0
        ReDim ary異動(-1)

        ' ＤＢ登録データ取得
        mobj選挙人台帳 = Nothing
        ' データ設定 stays True while members are being filled and is switched off before the
        ' validation steps at the end.
        mobj選挙人台帳.データ設定 = True

        ReDim mobj選挙人台帳.異動情報(-1)
        ' デフォルト設定項目の設定
        If m項目別設定情報.Length = 1 Then
            ' The default item is stored first, so record values for the same code meet an
            ' existing value in 登録データ設定.
            Me.取込データＤＢ登録用項目別保存(Me.デフォルト項目コード, Me.デフォルト項目設定値, Nothing)
        End If
        ' 入力データ存在
        For ix項目 As Integer = 0 To m項目別設定情報.GetUpperBound(0)
            With m項目別設定情報(ix項目)
                ' Empty or Nothing values are never stored, so a cleared column leaves the ledger
                ' member untouched.
                If Not IsNothing(.str取込値) AndAlso .str取込値.Length Then
                    Select Case .int詳細Index
                        ' Here an unmatched 異動事由 column records reason code "0" under its 個別属性
                        ' kind. 未定義異動コードデータ無効化 may later blank such codes.
                        Case -1
                            If .項目詳細(0).str属性 = mstr項目属性_異動事由 Then
                                blnFind異動事由データ = True
                                str異動CD最新 = "0"
                                str異動種別CD = .項目詳細(0).str個別属性
                                Call 取込データＤＢ登録用異動情報保存(str異動種別CD, str異動CD最新)
                            End If
                        ' Every detail stores its own substring under its own item code and 代替,
                        ' and 結合 is not used.
                        Case mint詳細Index_１項目複数データ
                            ' 複数項目指定の固定データ
                            For ix詳細項目 As Integer = 0 To .詳細項目件数 - 1
                                With .項目詳細(ix詳細項目)
                                    Call 取込データＤＢ登録用項目別保存(.str項目CD, .str取込値, .int代替)
                                End With
                            Next ix詳細項目
                        ' Single-detail or matched columns. 代替, 結合 and the separator come from the
                        ' chosen detail, not from detail 0.
                        Case Is >= 0
                            '代替区分　=　項目設定データ（単項目）と一致する
                            Dim int項目設定代替区分 As Integer
                            Dim int項目設定結合区分 As Integer
                            Dim str項目設定結合区切り As String
                            Dim str項目最新項目CD As String            ' 項目CD


                            int項目設定代替区分 = .項目詳細(.int詳細Index).int代替
                            int項目設定結合区分 = .項目詳細(.int詳細Index).int結合
                            str項目設定結合区切り = .項目詳細(.int詳細Index).str結合区切り
                            str項目最新項目CD = .項目詳細(.int詳細Index).str項目CD

                            Select Case str項目最新項目CD
                                ' Code 141: str番地コード holds the first 141 value stored. A later 141
                                ' column whose detail has 代替 greater than 1 is skipped entirely.
                                ' The index of the stored column is kept so that a missing reason
                                ' can be reported against it.
                                Case "141"
                                    If str番地コード <> "" Then
                                        If .項目詳細(.int詳細Index).int代替 > 1 Then
                                            Continue For
                                        End If
                                    End If
                                    str番地コード = .str取込値
                                    int異動エラー用Index最新 = ix項目
                                    Call 取込データＤＢ登録用項目別保存(str項目最新項目CD, m項目別設定情報(ix項目).str取込値, int項目設定代替区分)
                                    '異動事由はすべての種別で設定する。
                                Case "3" To "3zzzzz"
                                    ' This branch catches every code starting with "3", by string
                                    ' comparison. The delete marker is collected but does not
                                    ' count as a found reason.
                                    If m項目別設定情報(ix項目).str取込値 <> 最新異動事由削除 Then
                                        blnFind異動事由データ = True
                                    End If
                                    str異動CD最新 = m項目別設定情報(ix項目).str取込値
                                    str異動種別CD = m項目別設定情報(ix項目).項目詳細(.int詳細Index).str個別属性
                                    ' Reasons are only collected here and saved after the loop,
                                    ' once the destination code is known.
                                    ReDim Preserve ary異動(ary異動.Length)
                                    With ary異動(ary異動.Length - 1)
                                        .str異動事由種別 = str異動種別CD
                                        .str異動事由コード = str異動CD最新
                                    End With
                                Case Else
                                    ' Generic path: the value is stored with its combine rule. A
                                    ' split address also stores its second half as code 103 with
                                    ' 代替 0.
                                    Call 取込データＤＢ登録用項目別保存(str項目最新項目CD, m項目別設定情報(ix項目).str取込値, int項目設定代替区分, int項目設定結合区分, str項目設定結合区切り)
                                    If str項目最新項目CD = "102" AndAlso オプション_住所１分割 Then
                                        取込データＤＢ登録用項目別保存("103", m項目別設定情報(ix項目).項目詳細(0).str取込値, 0)
                                    End If
                            End Select
                    End Select
                End If
            End With
        Next ix項目

        ' Attribute "1" is added without a 代替, so an existing value is kept.
        If Not Is異動データ処理 AndAlso Not mbln選挙人属性取込 Then
            ' 異動データ処理以外且つ選挙人属性取込無しの場合、選挙人属性を1とする。
            取込データＤＢ登録用項目別保存("201", "1", Nothing)
        End If

        ' 対象データ設定
        ' 住所取得　2009.5.15
        If オプション_異動先住所 AndAlso _
            Me.mobj選挙人台帳.異動先住所１ = "" AndAlso _
            Me.mobj選挙人台帳.異動先自治体コード <> "" Then

            ' Runs after all fields are stored, so both the empty-address test and the destination
            ' code reflect the whole record.
            str世帯主 = 移動先住所取得(Me.mobj選挙人台帳.異動先自治体コード)
            If str世帯主 <> "" Then
                取込データＤＢ登録用項目別保存("223", str世帯主, 0)
            End If
        End If

        ' Filling is finished, so the flag is cleared before the checks that may blank members.
        mobj選挙人台帳.データ設定 = False
        ' The length limit comes from the layout; 0 means no check.
        If 住所コード最大文字数 > 0 Then
            If Not 住所コード文字数チェック(str項目別エラー) Then
                blnRet = False
            End If
        End If

        ' Saved after the field loop because transfer codes 12, 13 and 15 are recomputed from the
        ' destination municipality code stored in that loop.
        For ix選挙人異動情報 As Integer = 0 To ary異動.Length - 1
            '　最新の推移データ設定
            取込データＤＢ登録用異動情報保存(ary異動(ix選挙人異動情報).str異動事由種別, _
                                       ary異動(ix選挙人異動情報).str異動事由コード)
        Next

        ' A record with an 異動日 (code 141) but no reason is an error reported on the 141 column. A
        ' record with reasons but neither date has its code-"0" reasons cleared.
        If Not blnFind異動事由データ Then
            If str番地コード.Length Then
                ' 異動事由なしエラー設定
                str項目別エラー(int異動エラー用Index最新).bln異動事由なし = True
                blnRet = False
            End If
        ElseIf mobj選挙人台帳.異動届出日 Is Nothing AndAlso _
            mobj選挙人台帳.異動日 Is Nothing Then
            ' 異動届出日・異動日がNullの場合無効化処理する。
            Call 未定義異動コードデータ無効化(str項目別エラー)
        End If
        Return blnRet
    End Function

    ''' <summary>
    ''' If the stored 現住所住所コード is longer than 住所コード最大文字数, every address-code field present in the
    ''' layout gets データ長オーバー. Under forced registration the matching ledger members are also set to
    ''' Nothing. Example: with limit 10, a 12-character code marks all four fields.
    ''' </summary>
    Private Function 住所コード文字数チェック(ByRef str項目別エラー() As st取込エラー) As Boolean
        Dim ret As Boolean = True

        ' 住所コードサイズチェック
        If Not IsNothing(mobj選挙人台帳.現住所住所コード) AndAlso _
            mobj選挙人台帳.現住所住所コード.Length > 住所コード最大文字数 Then

            If 住所コードIndex >= 0 Then
                str項目別エラー(住所コードIndex).blnデータ長オーバー = True
                If Is強制登録処理 Then
                    mobj選挙人台帳.現住所住所コード = Nothing
                End If
            End If
            If 番地コードIndex >= 0 Then
                str項目別エラー(番地コードIndex).blnデータ長オーバー = True
                If Is強制登録処理 Then
                    mobj選挙人台帳.現住所_番地 = Nothing
                End If
            End If
            If 号コードIndex >= 0 Then
                str項目別エラー(号コードIndex).blnデータ長オーバー = True
                If Is強制登録処理 Then
                    mobj選挙人台帳.現住所_号 = Nothing
                End If
            End If
            If 枝番コードIndex >= 0 Then
                str項目別エラー(枝番コードIndex).blnデータ長オーバー = True
                If Is強制登録処理 Then
                    mobj選挙人台帳.現住所_枝番 = Nothing
                End If
            End If
            ret = False
        End If

        Return ret
    End Function


    ''' <summary>
    ''' Blanks the placeholder reason "0" in the ledger. It also withdraws the 該当値以外 error from
    ''' unmatched 異動事由 columns, so such a record is no longer rejected for that column.
    ''' </summary>
    Private Sub 未定義異動コードデータ無効化(ByRef str項目別エラー() As st取込エラー)
        ' 未定義異動コードデータ無効化
        For ix異動情報 As Integer = 0 To mobj選挙人台帳.異動情報.Length - 1
            ' Only the exact placeholder "0" is cleared, and real reason codes stay as they are.
            If mobj選挙人台帳.異動情報(ix異動情報).異動事由コード = "0" Then
                mobj選挙人台帳.異動情報(ix異動情報).異動事由コード = ""
            End If
        Next ix異動情報

        ' Matches columns whose value is non-empty and whose index is -1, which are the columns
        ' that fed the placeholder.
        For ix項目 As Integer = 0 To m項目別設定情報.GetUpperBound(0)
            With m項目別設定情報(ix項目)
                If .str取込値 IsNot Nothing AndAlso .str取込値.Length AndAlso .int詳細Index = -1 Then
                    ' 該当値なしの異動事由項目の場合
                    If .項目詳細(0).str属性 = mstr項目属性_異動事由 Then
                        str項目別エラー(ix項目).bln該当値以外 = False
                    End If
                End If
            End With
        Next ix項目
    End Sub

    ''' <summary>
    ''' Must run before a record containing vote-information codes is mapped, because the vote array
    ''' takes its election IDs from this data.
    ''' </summary>
    Friend Sub 選挙情報取得(ByVal dat執行日 As DateTime, _
                            ByVal int名簿区分 As ElectionListKind)
        mobjElectionData配列 = Election.GetElectionDataArray(dat執行日, int名簿区分)
    End Sub

    ''' <summary>
    ''' Adds one (kind, code) reason pair unless the same pair is already present. Codes "12" and
    ''' "13" (from "312"/"313") are recomputed from the destination when the judgement is on. Code
    ''' "15" is always recomputed, without the overseas check, and sets 予備１ to "1".
    ''' </summary>
    Friend Sub 取込データＤＢ登録用異動情報保存(ByVal str異動事由種別 As String, _
                                                  ByVal str異動事由 As String)
        Dim Index As Integer
        Dim blnFind異動事由 As Boolean

        ' GetUpperBound is -1 on the emptied array, so the duplicate loop is skipped and the first
        ' pair goes to slot 0.
        Index = mobj選挙人台帳.異動情報.GetUpperBound(0)
        blnFind異動事由 = False
        ' 2009.7.4 転出データ判定処理
        If mbln異動事由県内県外判定 Then
            ' Substring(1, 2) reduces each code to its last two characters, which is the form the
            ' reason values take after matching.
            If str異動事由 = "313".Substring(1, 2) Or _
               str異動事由 = "312".Substring(1, 2) Then

                str異動事由 = 転出異動事由県内県外取得(mobj選挙人台帳.異動先自治体コード, True)

            End If
        End If
        ' Code "15" is rewritten to the in-prefecture or out-of-prefecture result, so it is never
        ' stored as "15".
        If str異動事由 = "315".Substring(1, 2) Then
            str異動事由 = 転出異動事由県内県外取得(mobj選挙人台帳.異動先自治体コード, False)
            mobj選挙人台帳.予備１ = "1"
        End If
        ' Duplicates are detected on both kind and code, so the same code under two kinds is
        ' stored twice.
        For ix異動情報 As Integer = 0 To Index
            ' 重複判定
            If mobj選挙人台帳.異動情報(ix異動情報).異動事由種別 = str異動事由種別 AndAlso _
                mobj選挙人台帳.異動情報(ix異動情報).異動事由コード = str異動事由 Then
                blnFind異動事由 = True
                Exit For
            End If
        Next ix異動情報

        ' 異動事由追加
        If Not blnFind異動事由 Then
            ' ReDim Preserve grows the ledger's array by one while keeping the earlier pairs.
            ReDim Preserve mobj選挙人台帳.異動情報(Index + 1)
            With mobj選挙人台帳.異動情報(Index + 1)
                .異動事由種別 = str異動事由種別
                .異動事由コード = str異動事由
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns "13" (same prefecture or no usable destination) or "12" (other prefecture). With
    ''' bln国外転出 on, it returns "11" when the destination prefix is above 47. Example: destination
    ''' "1234" is padded to "01234" and prefix "01" is compared with the own code's prefix.
    ''' </summary>
    Private Function 転出異動事由県内県外取得(ByVal str異動先自治体コード As String, _
                                       Optional ByVal bln国外転出 As Boolean = False) As String
        ' This default also covers a destination that is Nothing, blank or all zeros.
        Dim strRet As String = "313".Substring(1, 2)

        If Not str異動先自治体コード Is Nothing AndAlso _
            str異動先自治体コード.Replace("0", "").Trim.Length Then

            ' One character is padded to 2 and three or more to 5; a 2-character code is compared
            ' as it is.
            Select Case str異動先自治体コード.Length
                Case 1
                    str異動先自治体コード = str異動先自治体コード.PadLeft(2, CChar("0"))
                Case Is >= 3
                    str異動先自治体コード = str異動先自治体コード.PadLeft(5, CChar("0"))
            End Select
            ' The first two characters of both codes are compared; a match keeps the default.
            If Left(str異動先自治体コード, 2) = Left(mstr自治体コード, 2) Then
            Else
                If bln国外転出 Then
                    ' ParseInteger reads the two-character prefix, and only its numeric value
                    ' decides between "11" and "12".
                    If Format.ParseInteger(Left(str異動先自治体コード, 2)) > 47 Then
                        strRet = "311".Substring(1, 2)
                    Else
                        strRet = "312".Substring(1, 2)
                    End If
                Else
                    strRet = "312".Substring(1, 2)
                End If
            End If
        End If

        Return strRet
    End Function

    ''' <summary>
    ''' Looks up a destination code in the municipality table and returns a display name for 異動先住所１.
    ''' A code in the own prefecture gives the municipality name alone; otherwise the prefecture
    ''' name comes first. An unknown code gives "国外", and a code of two characters or fewer gives
    ''' "".
    ''' </summary>
    Private Function 移動先住所取得(ByVal str異動先自治体コード As String) As String
        Dim row市区町村マスタ() As DataRow
        Dim str検索情報 As String
        Dim str市区町村名 As String = ""

        ' Only codes longer than two characters are looked up. They are padded to 5 digits to
        ' match the table's key form, for example "1234" becomes "01234".
        If str異動先自治体コード.Length > 2 Then
            ' どちらかが5桁の場合は5桁比較にする
            str異動先自治体コード = str異動先自治体コード.PadLeft(5, CChar("0"))
            str検索情報 = String.Empty
            ' Single quotes are doubled for the DataTable.Select filter.
            str検索情報 = "([自治体コード] = '" & str異動先自治体コード.Replace("'", "''") & "')"
            row市区町村マスタ = mst自治体コード.Select(str検索情報)

            ' 該当自治体データあり　完全一致する自治体コードを捜し値を取得する
            If row市区町村マスタ.Length > 0 Then
                ' 県内県外判定
                If Left(str異動先自治体コード, 2) = Left(AppGlobal.System.LocalCode, 2) Then
                    ' The columns follow the query aliases: 0 is the code, 1 the municipality name
                    ' and 2 the prefecture name.
                    str市区町村名 = CStr(row市区町村マスタ(0).Item(1))
                Else
                    str市区町村名 = CStr(row市区町村マスタ(0).Item(2)) & _
                                          CStr(row市区町村マスタ(0).Item(1))
                End If

            Else
                ' 該当自治体データなし（無効）
                str市区町村名 = "国外"
            End If
        End If
        Return str市区町村名
    End Function

    '  ＤＢ登録用項目別保存
    Private Sub 取込データＤＢ登録用項目別保存(ByVal str項目CD As String, _
                                           ByVal str取込値 As String, _
                                           ByVal int代替 As Integer, _
                                           Optional ByVal int結合 As Integer = 0, _
                                           Optional ByVal str結合区切り As String = "")
        ' Maps an item code to its ledger member and passes the value through 登録データ設定, so every
        ' store follows the same 代替/結合 rules. Codes not listed here are ignored.
        Dim Index As Integer

        ' The A, B and C ranges are string ranges, so "A00" to "A99" are vote dates, "B" codes
        ' vote states and "C" codes vote times.
        Select Case str項目CD
            Case "001"      '0001:個人番号
                登録データ設定(mobj選挙人台帳.個人番号, str取込値, int代替, int結合, str結合区切り)
            Case "003"      '0003:バーコード
                登録データ設定(mobj選挙人台帳.バーコード, str取込値, int代替, int結合, str結合区切り)
            Case "026"
                登録データ設定(mobj選挙人台帳.名簿登録日, str取込値, int代替, int結合, str結合区切り)
            Case "021"      '0021:投票区
                登録データ設定(mobj選挙人台帳.投票区, str取込値, int代替, int結合, str結合区切り)
            Case "022"      '0022:簿冊番号
                登録データ設定(mobj選挙人台帳.簿冊番号, str取込値, int代替, int結合, str結合区切り)
            Case "023"      '0023:頁番号
                登録データ設定(mobj選挙人台帳.頁番号, str取込値, int代替, int結合, str結合区切り)
            Case "024"      '0024:行番号
                登録データ設定(mobj選挙人台帳.行番号, str取込値, int代替, int結合, str結合区切り)
            Case "041"      '0041:性別
                登録データ設定(mobj選挙人台帳.性別, str取込値, int代替, int結合, str結合区切り)
            Case "042"      '0042:カナ氏名
                登録データ設定(mobj選挙人台帳.カナ氏名, str取込値, int代替, int結合, str結合区切り)
            Case "043"      '0043:漢字氏名
                登録データ設定(mobj選挙人台帳.漢字氏名, str取込値, int代替, int結合, str結合区切り)
            Case "044"      '0044:生年月日
                登録データ設定(mobj選挙人台帳.生年月日, str取込値, int代替, int結合, str結合区切り)
            Case "045"      '0045:カナ_氏
                登録データ設定(mobj選挙人台帳.カナ氏, str取込値, int代替, int結合, str結合区切り)
            Case "046"      '0046:カナ_名
                登録データ設定(mobj選挙人台帳.カナ名, str取込値, int代替, int結合, str結合区切り)
            Case "047"      '0047:漢字_氏
                登録データ設定(mobj選挙人台帳.漢字氏, str取込値, int代替, int結合, str結合区切り)
            Case "048"      '0048:漢字_名
                登録データ設定(mobj選挙人台帳.漢字名, str取込値, int代替, int結合, str結合区切り)
            Case "082"      '0082:現住所住所ＣＯＤ
                登録データ設定(mobj選挙人台帳.現住所住所コード, str取込値, int代替, int結合, str結合区切り)
            Case "101"      '0101:現住所郵便番号
                登録データ設定(mobj選挙人台帳.現住所郵便番号, str取込値, int代替, int結合, str結合区切り)
            Case "102"      '0102:現住所１
                登録データ設定(mobj選挙人台帳.現住所１, str取込値, int代替, int結合, str結合区切り)
            Case "103"      '0103:現住所２
                登録データ設定(mobj選挙人台帳.現住所２, str取込値, int代替, int結合, str結合区切り)
            Case "104"      '0104:現住所_番地
                登録データ設定(mobj選挙人台帳.現住所_番地, str取込値, int代替, int結合, str結合区切り)
            Case "105"      '0105:現住所_号
                登録データ設定(mobj選挙人台帳.現住所_号, str取込値, int代替, int結合, str結合区切り)
            Case "106"      '0106:現住所_枝番
                登録データ設定(mobj選挙人台帳.現住所_枝番, str取込値, int代替, int結合, str結合区切り)
            Case "121"      '0121:転入届出日
                登録データ設定(mobj選挙人台帳.転入届出日, str取込値, int代替, int結合, str結合区切り)
            Case "122"      '0122:転入日
                登録データ設定(mobj選挙人台帳.転入日, str取込値, int代替, int結合, str結合区切り)
            Case "123"      '0123:前住所自治体コード
                登録データ設定(mobj選挙人台帳.前住所自治体コード, str取込値, int代替, int結合, str結合区切り)
            Case "124"      '0124:前住所郵便番号
                登録データ設定(mobj選挙人台帳.前住所郵便番号, str取込値, int代替, int結合, str結合区切り)
            Case "125"      '0125:前住所１
                登録データ設定(mobj選挙人台帳.前住所１, str取込値, int代替, int結合, str結合区切り)
            Case "126"      '0126:前住所２
                登録データ設定(mobj選挙人台帳.前住所２, str取込値, int代替, int結合, str結合区切り)
            Case "127"      '0127:再転入回復日
                登録データ設定(mobj選挙人台帳.再転入回復日, str取込値, int代替, int結合, str結合区切り)
            Case "141"      '0141:異動日
                登録データ設定(mobj選挙人台帳.異動日, str取込値, int代替, int結合, str結合区切り)
            Case "142"      '0142:異動届出日
                登録データ設定(mobj選挙人台帳.異動届出日, str取込値, int代替, int結合, str結合区切り)
            Case "201"      '0201:選挙人属性
                登録データ設定(mobj選挙人台帳.選挙人属性, str取込値, int代替, int結合, str結合区切り)
            Case "221"      '0221:異動先自治体
                登録データ設定(mobj選挙人台帳.異動先自治体コード, str取込値, int代替, int結合, str結合区切り)
            Case "222"      '0222:異動先郵便番号
                登録データ設定(mobj選挙人台帳.異動先郵便番号, str取込値, int代替, int結合, str結合区切り)
            Case "223"      '0223:異動先住所1
                登録データ設定(mobj選挙人台帳.異動先住所１, str取込値, int代替, int結合, str結合区切り)
            Case "224"      '0224:異動先住所2
                登録データ設定(mobj選挙人台帳.異動先住所２, str取込値, int代替, int結合, str結合区切り)
            Case "061"      '0061:世帯コード
                登録データ設定(mobj選挙人台帳.世帯コード, str取込値, int代替, int結合, str結合区切り)
            Case "062"      '0062:続柄
                登録データ設定(mobj選挙人台帳.続柄コード, str取込値, int代替, int結合, str結合区切り)
            Case "063"      '世帯主氏名
                登録データ設定(mobj選挙人台帳.世帯主名, str取込値, int代替, int結合, str結合区切り)
            Case "402"      '0402:国籍区分
                登録データ設定(mobj選挙人台帳.国籍区分, str取込値, int代替, int結合, str結合区切り)
            Case "401"      '0401:在外選挙人証番号
                登録データ設定(mobj選挙人台帳.在外選挙人証番号, str取込値, int代替, int結合, str結合区切り)
            Case "403"      '資格区分
                登録データ設定(mobj選挙人台帳.資格区分, str取込値, int代替, int結合, str結合区切り)
            Case "202"      '氏名(在宅代理補助者)
                登録データ設定(mobj選挙人台帳.在宅代理補助者氏名, str取込値, int代替, int結合, str結合区切り)
            Case "903"      '特定外字あり
                登録データ設定(mobj選挙人台帳.特定外字フラグ, str取込値, int代替, int結合, str結合区切り)
            Case "904"      'メモ
                登録データ設定(mobj選挙人台帳.メモ, str取込値, int代替, int結合, str結合区切り)
            Case "920"
                登録データ設定(mobj選挙人台帳.付帯項目１, str取込値, int代替, int結合, str結合区切り)
            Case "921"
                登録データ設定(mobj選挙人台帳.付帯項目２, str取込値, int代替, int結合, str結合区切り)
            Case "922"
                登録データ設定(mobj選挙人台帳.付帯項目３, str取込値, int代替, int結合, str結合区切り)
            Case "923"
                登録データ設定(mobj選挙人台帳.付帯項目４, str取込値, int代替, int結合, str結合区切り)
            Case "924"
                登録データ設定(mobj選挙人台帳.付帯項目５, str取込値, int代替, int結合, str結合区切り)
            Case "925"
                登録データ設定(mobj選挙人台帳.付帯項目６, str取込値, int代替, int結合, str結合区切り)
            Case "926"
                登録データ設定(mobj選挙人台帳.付帯項目７, str取込値, int代替, int結合, str結合区切り)
            Case "927"
                登録データ設定(mobj選挙人台帳.付帯項目８, str取込値, int代替, int結合, str結合区切り)
            Case "928"
                登録データ設定(mobj選挙人台帳.付帯項目９, str取込値, int代替, int結合, str結合区切り)
            Case "929"
                登録データ設定(mobj選挙人台帳.付帯項目１０, str取込値, int代替, int結合, str結合区切り)
            ' All three vote-information ranges share 投票情報保存共通処理, which turns the code into an
            ' array slot.
            Case "B00" To "B99"
                Index = 投票情報保存共通処理(str項目CD)
                登録データ設定(mobj選挙人台帳.投票情報(Index).投票状態, str取込値, int代替, int結合, str結合区切り)
            Case "A00" To "A99"
                Index = 投票情報保存共通処理(str項目CD)
                登録データ設定(mobj選挙人台帳.投票情報(Index).投票日, str取込値, int代替, int結合, str結合区切り)
            Case "C00" To "C99"
                Index = 投票情報保存共通処理(str項目CD)
                登録データ設定(mobj選挙人台帳.投票情報(Index).投票時刻, str取込値, int代替, int結合, str結合区切り)
        End Select
    End Sub

    ''' <summary>
    ''' Turns a vote code into a 0-based slot; for example, "A01" gives 0 and "B03" gives 2. The
    ''' highest slot used is tracked. On first use it creates 100 slots and copies the election IDs
    ''' in order, so it needs 選挙情報取得 first.
    ''' </summary>
    Private Function 投票情報保存共通処理(ByVal str項目CD As String) As Integer
        ' 項目コード下２桁 - 1 を投票情報Indexとする
        Dim Index As Integer = CInt(str項目CD.Substring(1)) - 1

        ' 投票情報Index最大 only grows within a record, so it ends at the highest slot any vote code
        ' used.
        If mobj選挙人台帳.投票情報Index最大 < Index Then
            mobj選挙人台帳.投票情報Index最大 = Index
        End If
        ' The array is created once per record, because 取込データＤＢ登録用取得 resets the ledger structure.
        If IsNothing(mobj選挙人台帳.投票情報) Then
            ReDim mobj選挙人台帳.投票情報(99)
            For ix As Integer = 0 To mobjElectionData配列.Length - 1
                mobj選挙人台帳.投票情報(ix).選挙ID = mobjElectionData配列(ix).ID
            Next
        End If

        Return Index
    End Function

    ''' <summary>
    ''' An empty target always takes the new value. Otherwise 代替 1 overwrites and any other nonzero
    ''' 代替 keeps the old value. 代替 0 keeps it when 結合 is 0, prepends when 結合 is 1 and appends
    ''' otherwise. Example: old "A", new "B", separator "-" and 結合 1 give "B-A".
    ''' </summary>
    Private Sub 登録データ設定(ByRef str設定先データ As String, _
                               ByVal str設定データ As String, _
                               ByVal int代替 As Integer, _
                               ByVal int結合 As Integer, _
                               ByVal str結合区切り As String)

        ' In VB a Nothing string equals "", so a member that was never set is filled directly.
        If str設定先データ = "" Then
            ' 登録データなし
            str設定先データ = str設定データ
        Else
            ' 登録データあり
            If int代替 = 0 Then
                ' 代替区分初期値
                If int結合 = 0 Then
                    ' 上書きしない
                Else
                    ' 結合
                    If int結合 = 1 Then
                        ' 結合 1 puts the newer value first.
                        str設定先データ = str設定データ & str結合区切り & str設定先データ
                    Else
                        str設定先データ = str設定先データ & str結合区切り & str設定データ
                    End If
                End If
            Else
                ' Callers pass Nothing for 代替 on defaults, which arrives as 0.
                If int代替 = 1 Then
                    ' 上書き
                    str設定先データ = str設定データ
                End If
            End If
        End If
    End Sub

    ''' <summary>項目名データ検索実行</summary>
    Private Function 項目名データ検索実行() As Boolean
        ' Loads each master in a fixed order and stops at the first failure, whose message is
        ' copied into mstrエラー内容. Master "18" also supplies the own municipality code.
        Dim ret As Boolean = True

        If ret Then
            With mobj項目名管理_投票区     ' 投票区
                ret = .項目名検索("02", "")
                If Not ret Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If

        If ret Then
            With mobj項目名管理_続柄     ' 続柄指定
                ret = .項目名検索("A1", "")
                If Not ret Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If

        If ret Then
            With mobj項目名管理_町丁目     ' 町丁目指定
                ret = .項目名検索("A5", "")
                If Not ret Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If


        If ret Then
            With mobj項目名管理_選挙人属性  ' 選挙人属性
                ret = .項目名検索("15", "")
                If Not ret Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If

        If ret Then
            With mobj項目名管理_国籍区分     ' 国籍区分指定
                ret = .項目名検索("R1", "")
                If Not ret Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If

        If ret Then
            With mobj項目名管理_和暦元号     ' 和暦指定
                ret = .項目名検索("38", "")
                If Not ret Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If

        If ret Then
            With mobj項目名管理_自治体     ' 自治体コード
                ret = .項目名検索("18", "")  ' 自治体
                If Not ret Then
                    mstrエラー内容 = .エラー内容
                ElseIf .項目名件数 >= 1 Then
                    ' Only the first row of the municipality master is used for the own code, and
                    ' with no rows the code stays "".
                    mstr自治体コード = mobj項目名管理_自治体(0).c_wk
                End If
            End With
        End If

        If ret Then
            With mobj項目名管理_投票状態     ' 汎用マスタ設定
                ' The vote-state list comes from a different master search than the others.
                ret = .汎用マスタ検索("SCH12")  ' 項目
                If Not ret Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If

        Return ret
    End Function

    ''' <summary>
    ''' コード登録データチェック取込み用にコード変換は行わない
    ''' </summary>
    ''' <param name="str種別コード"></param>
    ''' <param name="str項目コード"></param>
    Private Function 項目コードデータチェック(ByVal str種別コード As String, _
                                          ByVal str項目コード As String) As String
        ' Returns the master key for a host value, or "" when the value is not registered. "A1"
        ' and "SCH12" match on c_skey and return c_key, and a c_skey of " " matches an empty
        ' value. The other kinds match c_key directly. An empty master returns any non-empty value
        ' unchanged.
        Dim obj項目管理 As C項目名管理 = Nothing
        Dim strRet As String = ""
        Dim blnSearch As Boolean = False

        ' The kind is the text after "c" in the column attribute.
        Select Case str種別コード
            Case "02"
                ' 投票区
                obj項目管理 = mobj項目名管理_投票区

            Case "A1"
                ' 続柄
                obj項目管理 = mobj項目名管理_続柄
                blnSearch = True
            Case "A5"
                obj項目管理 = mobj項目名管理_町丁目


            Case "15"
                obj項目管理 = mobj項目名管理_選挙人属性

                ' 2010.4.28 資格区分国籍区分文字列対応
            Case "R1"

                obj項目管理 = mobj項目名管理_国籍区分
            Case "SCH12"
                obj項目管理 = mobj項目名管理_投票状態
                blnSearch = True

        End Select
        With obj項目管理
            ' With no master rows there is nothing to validate against, so a non-empty value
            ' passes unchanged.
            If .項目名件数 = 0 Then
                ' データリストなし変換なしそのまま
                If str項目コード <> "" Then
                    strRet = str項目コード
                End If
            Else
                For ix項目 As Integer = 0 To .項目名件数 - 1
                    With obj項目管理(ix項目)
                        ' Rows with an empty c_skey fall back to matching on c_key even in search
                        ' mode.
                        If blnSearch AndAlso .c_skey.Length Then
                            If .c_skey <> str項目コード AndAlso _
                               Not (.c_skey = " " AndAlso str項目コード = "") Then
                                ' 該当なし
                                Continue For
                            End If
                            strRet = .c_key
                            Exit For
                        Else
                            ' A direct match returns the key itself, so the value passes
                            ' unchanged.
                            If .c_key = str項目コード Then
                                strRet = .c_key
                                Exit For
                            End If
                        End If
                    End With
                Next ix項目
            End If
        End With
        Return strRet
    End Function

    ''' <summary>全角データチェック</summary>
    ''' <param name="strデータ">ホストデータ</param>
    Private Function 全角データチェック(ByVal strデータ As String, _
                                         ByRef str全角データ As String, _
                                         ByVal bln半角２To全角１ As Boolean) As Boolean

        ' True only when conversion changes nothing. The converted text is always returned so that
        ' the 全角変換 option can use it.
        str全角データ = 外字チェック全角変換(strデータ, bln半角２To全角１)

        Return strデータ = str全角データ
    End Function

    ''' <summary>
    ''' 外字チェック全角変換
    ''' </summary>
    ''' <param name="str文字列"></param>
    ''' <param name="bln半角２To全角１"></param>
    ''' <remarks>文字列に完全一致する外字が見つかった場合は変換対象とはしない</remarks>
    Private Function 外字チェック全角変換(ByVal str文字列 As String, _
                                      ByVal bln半角２To全角１ As Boolean) As String
        ' Walks the text from left to right. At each step it finds the nearest 外字 string, converts
        ' the text before it to full-width and copies the 外字 unchanged. Example: with 外字文字列 {"X"},
        ' "abXc" gives 全角変換("ab") & "X" & 全角変換("c").
        Dim str文字列全角 As String = ""
        Dim ix文字列 As Integer
        Dim ix外字 As Integer
        Dim intTarget As Integer
        Dim int前位置 As Integer
        Dim strTarget As String
        Dim str対象文字 As String = ""

        int前位置 = 0

        Do
            intTarget = -1
            ix文字列 = str文字列.Length
            ' Each pass searches all 外字 strings from the current position. With equal positions
            ' the earlier entry wins, because the comparison is strict.
            For Each str外字 As String In 外字文字列
                ix外字 = str文字列.IndexOf(str外字, int前位置)
                ' 最も近い位置の外字文字列を探し出す
                If (ix外字 >= 0) AndAlso (ix外字 < ix文字列) Then
                    ix文字列 = ix外字
                    intTarget = ix外字
                    str対象文字 = str外字
                End If
            Next str外字
            ' No 外字 remains, so the rest is converted and the loop ends.
            If intTarget >= 0 Then
                strTarget = str文字列.Substring(int前位置, intTarget - int前位置)
                str文字列全角 &= 全角変換(strTarget, bln半角２To全角１) & str対象文字
                ' Skips past the 外字 so that its characters are never converted.
                int前位置 = intTarget + str対象文字.Length
            Else
                strTarget = str文字列.Substring(int前位置)
                str文字列全角 &= 全角変換(strTarget, bln半角２To全角１)
                Exit Do
            End If
        Loop While int前位置 < str文字列.Length

        Return str文字列全角
    End Function

    ''' <summary>
    ''' 全角変換（外字を含まない）
    ''' </summary>
    ''' <param name="str文字列">文字列</param>
    ''' <param name="bln半角２To全角１">半角空白２つを全角空白に</param>
    ''' <returns>全角変換文字列</returns>
    Private Function 全角変換(ByVal str文字列 As String, _
                            Optional ByVal bln半角２To全角１ As Boolean = False) As String
        ' Converts one character at a time. When requested, a double half-width space first
        ' becomes one full-width space. A backslash becomes the full-width yen sign, and
        ' characters that do not survive a Shift_JIS round trip are kept as they are. Everything
        ' else goes through StrConv Wide.
        Dim strOne As String = ""
        Dim str文字列全角 As String = ""   ' 返却用

        If bln半角２To全角１ Then
            ' 半角空白２つを全角空白にする
            str文字列 = str文字列.Replace("  ", "　")
        End If
        For ix文字列 As Integer = 0 To str文字列.Length - 1
            strOne = str文字列.Substring(ix文字列, 1)
            ' The backslash gets its own branch so that it becomes the full-width yen sign.
            If strOne = "\" Then
                str文字列全角 &= "￥"
            ElseIf Isユニコード固有文字(strOne) Then
                str文字列全角 &= strOne
            Else
                str文字列全角 &= StrConv(strOne, VbStrConv.Wide)
            End If
        Next ix文字列

        Return str文字列全角
    End Function

    ''' <summary>
    ''' シフトJIS内にユニコード固有文字があるか
    ''' </summary>
    ''' <param name="str文字列"></param>
    Private Function Isユニコード固有文字(ByVal str文字列 As String) As Boolean
        ' A character that changes after encoding to Shift_JIS and decoding back is outside
        ' Shift_JIS; the test compares the round trip with the input.
        Dim bteSJIS() As Byte
        Dim strSJIS As String = ""

        bteSJIS = Global.System.Text.Encoding.GetEncoding("shift_jis").GetBytes(str文字列)
        strSJIS = Global.System.Text.Encoding.GetEncoding("shift_jis").GetString(bteSJIS)

        Return (str文字列 <> strSJIS)
    End Function

    ''' <summary>参照情報取得</summary>
    Private Function 参照情報取得() As Boolean
        ' Builds the own municipality name from the system settings and loads the municipality
        ' table into mst自治体コード. When the settings give no name, it reads the own row from the
        ' table. Any exception returns False with a message in mstrエラー内容.
        Dim ret As Boolean = True
        Dim strDBList As String = String.Empty       ' 処理中SQL文
        Dim tbl検索結果 As DataTable = Nothing       ' 検索結果テーブル
        Dim row処理中() As DataRow                  ' 処理中行
        Dim strFindRow As String          ' 検索文字列(Where)

        ' Both the prefecture and the local name must be set; otherwise the name is taken from the
        ' table below.
        With AppGlobal.System
            ' 所属自治体名を予め設定しておく
            If .PrefectureName <> "" AndAlso _
                .LocalName <> "" Then

                mstr自治体名 = .PrefectureName & .LocalName
            End If
        End With

        ' 自治体マスタ取得
        strDBList = "SELECT [h1] AS [自治体コード], [h2] AS [市区町村名], [h7] AS [都道府県名] FROM KEN_add2 ORDER BY [h1]"

        ' The table is kept only when it has rows, which is what Is自治体情報マスタ有効 tests.
        Try
            tbl検索結果 = DB.GetDataTable(strDBList)
            If tbl検索結果.Rows.Count > 0 Then
                mst自治体コード = tbl検索結果

                ' 所属自治体名を予め設定しておく　※緊急対応
                If mstr自治体名 = "" AndAlso _
                    AppGlobal.System.LocalCode <> "" Then

                    ' Exact match on the own local code, with single quotes escaped for the
                    ' filter.
                    strFindRow = "(自治体コード = '" & AppGlobal.System.LocalCode.Replace("'", "''") & "')"
                    row処理中 = mst自治体コード.Select(strFindRow)

                    ' 該当自治体データあり　完全一致する自治体コードを捜し値を取得する
                    If Not row処理中 Is Nothing AndAlso _
                        row処理中.Length >= 1 Then

                        ' Column 2 is the prefecture name and column 1 the municipality name,
                        ' following the query aliases.
                        mstr自治体名 = CStr(row処理中(0).Item(2)) & _
                                        CStr(row処理中(0).Item(1))
                    End If
                End If
            End If
        Catch ex As Exception
            ' Returning False makes 初期設定 fail. The message starts with the fixed Japanese text and
            ' adds the exception message on a new line.
            ret = False
            mstrエラー内容 = "自治体情報マスタの取得でエラーが発生しました。"
            mstrエラー内容 = mstrエラー内容 & vbCrLf & ex.Message
        Finally
            ' Runs on both success and failure, after mst自治体コード has taken its reference to the
            ' table.
            If Not tbl検索結果 Is Nothing Then
                tbl検索結果.Dispose() : tbl検索結果 = Nothing
            End If
        End Try
        Return ret
    End Function
#End Region

#End Region
End Class
