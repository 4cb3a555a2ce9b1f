' Windows form for host-transfer layouts: it picks an election by execution day and list code,
' shows a stored layout's file settings and extraction conditions, and edits the layout's item
' grid. Load builds the execution-day combo after the supplementary-item data is read, because the
' combo's change handler rebuilds the ledger list from that data. Shown opens the ADO connection,
' creates the transfer manager on it and runs the master loads in a chain where each step runs
' only if the previous one succeeded. Selecting a layout feeds 転送設定表示 and 転送項目設定表示. The update and
' delete buttons write through the same manager and then reload the layout combo.
Partial Public Class ホスト連携_ホスト転送
    Inherits ホスト連携_Basis

	Friend Sub New()
		
		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		
		' InitializeComponent() 呼び出しの後で、初期化を追加します。
		
	End Sub
	
	''' <summary>
	''' Set True to stop a running extraction.
	''' </summary>
	Private mbln抽出中止 As Boolean = False		'FALSE=実行中/TRUE=中止
	Private mstr名簿区分 As String = ""				'後で使用するkey値をセット(01=選挙人名簿,02=補充者名簿,03=参考人名簿)
	Private mstr執行日ＩＤ As String = ""			'後で使用、選挙人情報の執行日ＩＤ
	Private mstr施設分類コード_市内 As String = ""	'後で使用、選挙人住民区分の市内で使用する
	Private mstr稼動自治体コード As String = ""		'後で使用（通常は"000000"）

	''' <summary>
	''' Entries are index-aligned with the cmb執行日 items, so entry i describes item i.
	''' </summary>
	Private mobj名簿区分別執行日(-1) As st名簿区分別執行日	'執行日コンボの並び順に名簿区分と執行日を保持
	Private mobj執行日ＩＤ(-1) As st執行日ＩＤ			'台帳抽出の選挙変更時に、選挙の執行日から執行日ＩＤをセット

	Private mobj異動事由(-1) As st異動事由				'選挙人画面の異動事由コンボボックスリスト作成用オブジェクト
	Private mobj名簿区分(-1) As stコード変換マスタ		'コード変換マスタ取得（16）からセットされる値
	Private mobj投票状態(-1) As stコード変換マスタ		'コード変換マスタ取得（19）からセットされる値
	Private mobj受付区分(-1) As stコード変換マスタ		'コード変換マスタ取得（21）からセットされる値
	Private mstr抽出対象投票状態 As String = ""	'抽出条件と抽出対象となる選択されている投票状態区分を基にしてセットされるコード値

	''' <summary>
	''' Starts at 1, meaning the progress bar is refreshed after every record.
	''' </summary>
	Private mintプログレスバー更新件数 As Integer = 1		'件数が100を超えた辺りから、多い場合は複数件処理後更新していく

	Private mobj付帯項目情報(-1) As st付帯項目情報		'付帯項目情報取得より必要データを取得

	''' <summary>
	''' Set to True when any screen item has been edited.
	''' </summary>
	Private bln設定変更 As Boolean = False	'画面項目に更新があればtrue

	Private エラー背景色 As Color = Color.Red					'セル背景色エラー用
	Private 警告背景色 As Color = Color.Yellow					'セル背景色警告時用
	Private 正常背景色 As Color = Color.Empty					'クリア用
	Private 選択背景色 As Color = Color.PaleGreen				'現在行が分かりやすいように
	Private 一覧１行高さ As Integer = 0							'一覧1行の高さ

	'データクラス（ホスト転送管理）
	'選択中のレイアウト
	Private mstr選択レイアウト番号 As String = ""
	''' <summary>
	''' Together with mstr選択レイアウト番号 this tracks the current layout. An empty number means the layout
	''' is not yet registered, which the delete button checks.
	''' </summary>
	Private mint選択レイアウトIndex As Integer = -1

	''' <summary>
	''' Closes the connection that the Shown handler opened.
	''' </summary>
	Private Sub ホスト連携_ホスト転送_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
		'フォームを閉じるときに実行します！！
		Call DisposeErrorBox( )
		mobjAdoDB.MyConnection.Close()
	End Sub
	Private Sub ホスト連携_ホスト転送_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'フォームが表示されるときに実行する項目！！
		Call InitializeErrorBox(Me , AppGlobal.System)
		Call 画面初期設定( )
	End Sub

	Private Sub ホスト連携_ホスト転送_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		'フォームが表示される際
		Dim strInfo As String = ""		'エラーメッセージ
		Dim strMessage As String = ""		'エラーメッセージ

		Dim bln終了 As Boolean

		'データベースオープン
		'2008.6.16
		'処理速度の関係上でAccessの場合は、別オブジェクトで接続し使用する
		If DB.Kind = DatabaseKind.SqlServer Then
			'SQL Server
			Me.接続AdoDB("S")
		Else
			'ACCESS
			Me.接続AdoDB("J")
		End If
		' The connection stays open for the form's lifetime and is shared by the manager created
		' below.
		mobjAdoDB.MyConnection.Open()
		'データベースオープン終了
		bln終了 = True

		'データクラスインスタンス
		mobjホスト転送管理 = New Cホスト転送管理(mobjAdoDB)

		'転送設定情報取得
		If bln終了 Then
			' On failure the message has already been shown and cleared, so the error branch below
			' stays silent for this step.
			bln終了 = 転送設定データ取得(strInfo)
		End If
		'執行日情報取得
		If bln終了 Then
			bln終了 = 執行日ＩＤマスタ取得()
		End If

		If bln終了 Then
			' Runs only after the execution-day master has loaded, because the ID is looked up
			' from that master.
			mstr執行日ＩＤ = 執行日ＩＤ取得(mdat執行日)
			bln終了 = コード変換用マスタ取得()
		End If


		'その他必要データマスタ取得（選挙人情報＞異動事由,付帯項目情報）
		If bln終了 Then
			bln終了 = その他マスタ取得(strInfo)
		End If

		'処理終了後メッセージがあれば表示
		If bln終了 Then
			' The combo is disabled when no elections exist, and then the grid and buttons stay
			' locked.
			If Me.cmb執行日.Enabled Then
				Me.dgv転送項目.ReadOnly = False
				Me.cmd設定更新.Enabled = True
				Me.cmd抽出実行.Enabled = True
			End If
		Else
			If strInfo <> "" Then
				ShowErrorBox(User, strInfo)
			End If
		End If

		'ここからは読み込み時のみ必要
		If bln終了 Then
			'転送設定レイアウトセット
			Me.cmbレイアウト設定.SelectedIndex = -1
			Me.cmbレイアウト設定.Enabled = True
			' Going through -1 first makes the change to index 0 raise SelectedIndexChanged even
			' if index 0 was already selected.
			Me.cmbレイアウト設定.SelectedIndex = 0

		End If

	End Sub

	''' <summary>
	''' Supplementary items must be loaded before 執行日コンボ設定, because selecting an execution day fills
	''' the ledger list from them.
	''' </summary>
	Private Sub 画面初期設定()
		'フォーム起動時実行プロシージャ

		Dim blnRet As Boolean = False		'メソッド戻り値

		'後で使用する項目（付帯項目情報）
		blnRet = Me.付帯項目情報取得(mobj付帯項目情報)
		'------------------------------------------------------------------
		'				コントロール初期設定
		'------------------------------------------------------------------
		'選択されている（されていた）執行日をセット
		Call 執行日コンボ設定()
		'コンボ、テキスト、グリッドクリア
		Me.lbl処理件数.Text = ""				'ラベルタイトル設定
		txt出力ファイル.Text = ""
		txt文字数.Text = ""
		Call 一覧クリア(Me.dgv転送項目)

		' Restores the fixed startup size.
		Me.Height = 720					'フォーム起動時に高さの再設定
		Me.Width = 1012
		
	End Sub


	''' <summary>
	''' Each item's text is the Japanese-era date, five spaces, then the list name. Its value is the
	''' list code. Code elsewhere reads the date back from the first 13 characters.
	''' </summary>
	Private Sub 執行日コンボ設定()
		'執行日コンボアイテム設定・表示

		'コンボボックス設定用アイテムクラスインスタンス
		Dim obj執行日コンボアイテム As New ValroVio.Cコンボアイテム

		Dim str表示名 As String

		'選挙情報
		Dim obj選挙情報() As ElectionData

		Dim dat執行日 As Date

		'選挙情報取得
		obj選挙情報 = Election.GetElectionDataArray()

		For Each clsElection As ElectionData In obj選挙情報
			dat執行日 = clsElection.ExecuteDay

			'汎用クラスFormat関数にて日付を和暦にし,呼び出し元にてセット
			str表示名 = Format.ToJP(dat執行日) & "     "

			str表示名 = str表示名 & clsElection.ListName

			'アイテムクラスコンボアイテム追加関数実行
			obj執行日コンボアイテム.アイテム追加(str表示名 _
									  , clsElection.ListCode _
									  , False _
									  )
		Next

		With cmb執行日

			.DataSource = Nothing	'データソースを初期化
			.Items.Clear()			'アイテムをクリア

			'選挙情報が０の時（選挙未登録時）はメッセージ表示
			If obj選挙情報.Length <= 0 Then
				' With no elections the combo is disabled, and that disabled state also locks the
				' grid and buttons in the Shown handler.
				Me.ShowInformationBox(Me, "選挙が登録されていません。")
				Me.cmb執行日.Enabled = False
			Else
				'アイテム設定
				obj執行日コンボアイテム.コンボ設定(Me.cmb執行日)
				'表示は未表示に設定
				.SelectedIndex = -1
				If .Items.Count >= 1 Then
					ReDim Preserve mobj名簿区分別執行日(.Items.Count - 1)
					' Selects each item in turn so its Text and SelectedValue can be read into
					' mobj名簿区分別執行日.
					For i As Integer = 0 To .Items.Count - 1
						.SelectedIndex = i
						'DBのみ必要な値とし
						'リストbox表示用の名簿区分も取得
						mobj名簿区分別執行日(i).執行日 = Format.ToGG(Strings.Left(.Text, 13).Trim, "yyyy/MM/dd")
						'mobj名簿区分別執行日(i)はコンボボックス入力時点で異動事由取得時の
						'リストボックスの内容を変更する目的で名簿区分を登録している
						mobj名簿区分別執行日(i).名簿区分 = CStr(.SelectedValue).ToString
					Next
					.SelectedIndex = -1
					.Enabled = True
					' The loop leaves the last item selected. With 3 items it ends on index 2, so
					' setting index 2 again would raise no event; resetting to -1 first makes this
					' final selection fire the handler now that the combo is enabled.
					.SelectedIndex = .Items.Count - 1
				End If
			End If
		End With

	End Sub

	''' <summary>
	''' Derives the execution day and list code from the selection and fills cmb選挙 with the
	''' elections that match both.
	''' </summary>
	Private Sub cmb執行日_SelectedIndexChanged( _
	ByVal sender As System.Object, _
	ByVal e As System.EventArgs _
	) Handles cmb執行日.SelectedIndexChanged
		Dim str表示名 As String										'表示名（コード除去後）作成
		Dim dat執行日 As Date
		Dim intSelect As Integer							'選択されている連想キー値取得用
		Dim obj選挙情報() As ElectionData							'選挙情報取得用

		' Disabled means the combo is being filled programmatically or has no elections, so
		' selections are ignored.
		If Me.cmb執行日.Enabled = False Then
			Exit Sub
		End If

		str表示名 = Strings.Left(Me.cmb執行日.Text, 13)
		dat執行日 = Format.ParseDate(str表示名)
		intSelect = CInt(Me.cmb執行日.SelectedValue)

		mdat執行日 = dat執行日
		' Three months before the execution day; for example, a May day gives February.
		mdat３ヶ月前 = dat執行日.AddMonths(-3)
		mstr執行日ＩＤ = Me.執行日ＩＤ取得(mdat執行日)

		' The movement-reason list depends only on the list code, so it is reloaded only when the
		' code changes, not on every date change.
		If mstr名簿区分 <> intSelect.ToString Then
			'選挙人台帳設定
			'異動事由情報取得
			mstr名簿区分 = intSelect.ToString
			If Me.異動事由マスタ取得(mstr名簿区分, mobj異動事由) = False Then
			End If
			Call Me.選挙人台帳リスト設定(mobj異動事由)
		End If

		Dim 選挙コンボアイテム As New Cコンボアイテム

		'執行日、名簿区分で選挙を取得
		obj選挙情報 = Election.GetElectionDataArray()

		'名簿区分にて選挙を抽出
		Dim intIdx As ElectionListKind = ElectionListKind.NONE            '配列内選択添字用
		Dim intCnt As Integer = 0

		' mstr選挙ID and mint選挙区分 are rebuilt in step with the cmb選挙 items, so index n in each array
		' matches item n.
		ReDim mstr選挙ID(-1)
		ReDim mint選挙区分(-1)

		For Each clsElection As ElectionData In obj選挙情報
			With clsElection
				If .ExecuteDay = dat執行日 Then
					If .ListCode = intSelect Then
						intCnt += 1

						' Labels read like "01  (ID)Name": the "00 " format adds a trailing space
						' before " (".
						Call 選挙コンボアイテム.アイテム追加(intCnt.ToString("00 ") & " (" & .ID & ")" & .Name _
								  , .ID _
								  , False _
								  )
						ReDim Preserve mstr選挙ID(intCnt - 1)
						mstr選挙ID(intCnt - 1) = .ID.ToString
						ReDim Preserve mint選挙区分(intCnt - 1)
						mint選挙区分(intCnt - 1) = .WorkKindCode
					End If
				End If
			End With
		Next

		With cmb選挙

			.DataSource = Nothing	'データソースを初期化
			.Items.Clear()			'アイテムをクリア

			Call 選挙コンボアイテム.コンボ設定(Me.cmb選挙)

			'表示は未表示に設定
			.SelectedIndex = -1
			' With no matching election the combo is left with nothing selected and its Enabled
			' state unchanged.
			If .Items.Count >= 1 Then
				.Enabled = True
				.SelectedIndex = 0
			End If

		End With

	End Sub

	''' <summary>
	''' The ledger list is composed in a fixed order: the fixed front items, the movement reasons
	''' for the current list code, the fixed back items, then one entry per supplementary item.
	''' </summary>
	Private Sub 選挙人台帳リスト設定(ByRef obj異動事由() As st異動事由)
		'前半、異動事由、後半、付帯項目の順に選挙人台帳リストを作成

		Dim int添字 As Integer
		Dim obj対象 As ホスト連携_ホスト転送.st付帯項目情報

		With lst選挙人台帳
			.Items.Clear()
			.Items.AddRange(lst選挙人台帳前半.Items)
			'異動事由
			For int添字 = 0 To obj異動事由.Length - 1
				.Items.Add(obj異動事由(int添字).str異動事由名)
			Next int添字
			.Items.AddRange(lst選挙人台帳後半.Items)
			'付帯項目分を追加
			For Each obj対象 In mobj付帯項目情報
				.Items.Add(obj対象.付帯項目名)
			Next 
		End With
	End Sub

	''' <summary>
	''' Resets the grid to int一覧行数 blank rows, with the first eight cells set to "". The default of
	''' 0 leaves it empty. The grid must have at least eight columns whenever rows are requested.
	''' </summary>
	Protected Sub 一覧クリア(ByRef obj一覧 As DataGridView, Optional ByVal int一覧行数 As Integer = 0, Optional ByVal int１行の高さ As Integer = -1)
		Dim int添字 As Integer

		With obj一覧

			'網掛け設定前に背景色をクリア
			.RowsDefaultCellStyle.BackColor = 正常背景色				'セル背景色
			.RowsDefaultCellStyle.SelectionBackColor = 正常背景色		'選択時の背景色
			'一覧の行をクリア
			.Rows.Clear()

			If int一覧行数 > 0 Then
				.Rows.Add(int一覧行数)
			End If

			For int添字 = 0 To int一覧行数 - 1
				'一覧内容初期化(セル 0-7)
				.Rows(int添字).Cells(0).Value = ""
				.Rows(int添字).Cells(1).Value = ""
				.Rows(int添字).Cells(2).Value = ""
				.Rows(int添字).Cells(3).Value = ""
				.Rows(int添字).Cells(4).Value = ""
				.Rows(int添字).Cells(5).Value = ""
				.Rows(int添字).Cells(6).Value = ""
				.Rows(int添字).Cells(7).Value = ""
			Next
			.RowHeadersDefaultCellStyle.Font = .Font
		End With

	End Sub

	''' <summary>
	''' Loads every transfer setting (empty search key) and rebuilds the layout combo. Returns False
	''' after showing its own error box.
	''' </summary>
	Private Function 転送設定データ取得(ByRef strメッセージ As String) As Boolean
		Dim intCnt As Integer
		Dim blnResult As Boolean = False
		With mobjホスト転送管理
			If .ホスト転送設定検索("") = False Then
				strメッセージ = "ホスト転送設定情報の取得でエラーが発生しました。"
				ShowErrorBox(User, strメッセージ, .発生例外, .実行SQL)
				' The message is cleared after being shown, so callers that test for a non-empty
				' message do not show it twice.
				strメッセージ = ""
			Else
				blnResult = True
				intCnt = レイアウトコンボ設定()
			End If
		End With
		Return blnResult
	End Function

	''' <summary>
	''' Returns the number of settings: after the For loop intCnt equals 転送設定件数, and it is 0 when
	''' there are none.
	''' </summary>
	Private Function レイアウトコンボ設定() As Integer
		Dim obj選択転送データログインコンボアイテム As New Cコンボアイテム
		Dim intCnt As Integer
		'転送設定をコンボアイテムに追加する
		With mobjホスト転送管理
			For intCnt = 0 To .転送設定件数 - 1
				obj選択転送データログインコンボアイテム.アイテム追加(.転送設定(intCnt).レイアウト名 _
														 , .転送設定(intCnt).レイアウト番号 _
														 , False)
			Next
		End With
		' A trailing blank item with an empty value stands for a new, unregistered layout.
		obj選択転送データログインコンボアイテム.アイテム追加("", "", False)
		With cmbレイアウト設定
			.DataSource = Nothing	'データソースを初期化
			.Items.Clear()			'アイテムをクリア
			obj選択転送データログインコンボアイテム.コンボ設定(Me.cmbレイアウト設定)
			obj選択転送データログインコンボアイテム = Nothing
			'データ件数を返す（無くても可）
			Return intCnt
		End With
	End Function

	''' <summary>
	''' Shows the settings of the layout at intIndex. A negative index uses an empty structure,
	''' whose Nothing fields compare like "", giving CSV, JIS, BOM present, no hidden extraction,
	''' output order index 1 and all-records extraction.
	''' </summary>
	Private Sub 転送設定表示(ByVal intIndex As Integer)
		Dim isNotUse As Boolean = False
		Dim objcontrol1 As Windows.Forms.CheckBox
		Dim objcontrol2 As Windows.Forms.CheckBox
		Dim idx As Integer
		Dim str選択データ As Cホスト転送管理.st転送設定 = New Cホスト転送管理.st転送設定
		If intIndex >= 0 Then
			str選択データ = mobjホスト転送管理.転送設定(intIndex)
		End If

		'基本取得項目
		txt出力ファイル.Text = str選択データ.転送ファイル
		If str選択データ.ファイル形式 = "1" Then
			'固定長
			cmbファイル形式.SelectedIndex = 1
		Else
			'CSV
			cmbファイル形式.SelectedIndex = 0
		End If
		'文字コード
		Select Case str選択データ.文字コード
			' Code-to-index mapping does not follow code order: 2→0, 3→1, 4→3, and anything
			' else→2.
			Case "2"
				'shift jis
				cmb文字コード.SelectedIndex = 0
			Case "3"
				'Unicode UTF_16
				cmb文字コード.SelectedIndex = 1
			Case "4"
				'Unicode UTF_8
				cmb文字コード.SelectedIndex = 3
			Case Else
				'JIS Kanji
				cmb文字コード.SelectedIndex = 2
		End Select
		If str選択データ.BOM有無 = "2" Then
			cmbBOM.SelectedIndex = BomIndex.BOMなし
		Else
			cmbBOM.SelectedIndex = BomIndex.BOMあり
		End If
		'補充者データ内、区分変換と補正登録分
		chk区分変換.Checked = (str選択データ.区分変換６_２ = "1")
		chk補正登録分.Checked = (str選択データ.補正登録分 = "1")
		'拡張項目
		'各チェックボックス更新
		chk１１条.Checked = (str選択データ.裏抽出_１１条 = "1")
		chk在宅等.Checked = (str選択データ.裏抽出_選挙人属性 = "1")
		chk２重登録.Checked = (str選択データ.裏抽出_２重登録 = "1")
		chk転出３ヶ月以前.Checked = (str選択データ.裏抽出_転出３ヶ月以前 = "1")
		chk予備１.Checked = (str選択データ.裏抽出_予備１ = "1")
		chkメモ.Checked = (str選択データ.裏抽出_メモ = "1")
		'抽出にいずれかにチェックが入っている場合
		If chk１１条.Checked Or chk在宅等.Checked Or chk２重登録.Checked Or chk転出３ヶ月以前.Checked Or chk予備１.Checked Or chkメモ.Checked Then
			'いずれか有効
			Call 抽出状態設定(True)
		Else
			Call 抽出状態設定(False)
		End If
		If str選択データ.名簿出力順で出力 = "1" Then
			cmb出力順.SelectedIndex = 0
		Else
			cmb出力順.SelectedIndex = 1
		End If
		objcontrol1 = Nothing
		objcontrol2 = Nothing
		' Every condition check is cleared first. The chosen ones are checked only at the very
		' end, after any execution-day switch below.
		pnl抽出条件.Enabled = False
		chk選挙人条件_修正日.Checked = False
		chk選挙人条件_異動処理日.Checked = False
		chk投票条件_交付受理日.Checked = False
		chk抽出条件_どれか.Checked = False
		chk抽出条件_全件.Checked = False
		chk抽出条件_どれもない.Checked = False
		opt選挙人条件_全件.Checked = False
		opt選挙人条件_異動日.Checked = False
		opt選挙人条件_修正日.Checked = False
		Select Case str選択データ.選挙人台帳抽出条件
			' Ledger condition 4 with extraction form 2 checks both the date options. Condition 3
			' checks the issue/receipt-date option only when the voting ledger condition is 1.
			Case "1"
				objcontrol1 = chk選挙人条件_修正日
			Case "2"
				objcontrol1 = chk選挙人条件_異動処理日
			Case "4"
				If str選択データ.抽出形式 = "2" Then
					objcontrol1 = chk選挙人条件_異動処理日
					objcontrol2 = chk選挙人条件_修正日
				Else
					objcontrol1 = chk抽出条件_どれか
				End If
			Case "3"
				If str選択データ.投票台帳抽出条件 = "1" Then
					objcontrol1 = chk投票条件_交付受理日
				Else
					objcontrol1 = chk抽出条件_全件
				End If
			Case "9"
				objcontrol1 = chk抽出条件_どれもない
			Case Else
				objcontrol1 = chk抽出条件_全件
		End Select
		pnl抽出条件.Enabled = True
		txt日付条件_台帳.Text = str選択データ.選挙人台帳抽出条件日
		txt日付条件_台帳.Focus()
		txt日付条件_投票.Text = str選択データ.投票台帳抽出条件日
		txt日付条件_投票.Focus()

		'ここで現在の名簿区分と選択された名簿区分が違っていればコンボSelectedIndexChanged実行

		If mobj名簿区分別執行日.Length >= 1 AndAlso mobj名簿区分別執行日(cmb執行日.SelectedIndex).名簿区分 = str選択データ.名簿区分 Then
		Else
			' Searches from the last entry backward, so the latest-ordered execution day with the
			' layout's list code is chosen. If none matches, the selection stays as it is.
			For idx = mobj名簿区分別執行日.Length - 1 To 0 Step -1
				If mobj名簿区分別執行日(idx).名簿区分 = str選択データ.名簿区分 Then
					cmb執行日.SelectedIndex = idx
					Exit For
				End If
			Next
		End If
		objcontrol1.Checked = True
		If Not IsNothing(objcontrol2) Then objcontrol2.Checked = True
	End Sub

	''' <summary>
	''' A blank layout number gives 50 empty rows. Otherwise the grid gets max(50, item count) rows,
	''' so 12 items give 50 rows and 80 give 80. Returns False only when the item search fails.
	''' </summary>
	Private Function 転送項目設定表示(ByVal strレイアウト番号 As String _
						 , ByRef strメッセージ As String _
						 ) As Boolean
		Dim blnReturn As Boolean = False
		Dim 転送項目 As Cホスト転送管理.st転送項目
		Dim idx As Integer
		Dim strWork As String
		Dim intWork As Integer
		If strレイアウト番号 = "" Then
			Call 一覧クリア(dgv転送項目, 50)
		Else
			With mobjホスト転送管理
				If .ホスト転送項目検索(strレイアウト番号) = False Then
					strメッセージ = "ホスト転送項目情報の取得でエラーが発生しました。"
					ShowErrorBox(User, strメッセージ, .発生例外, .実行SQL)
				Else
					blnReturn = True
					If .転送項目件数 = 0 Then
						Call 一覧クリア(dgv転送項目, 50)
					Else
						Call 一覧クリア(dgv転送項目, IIf(.転送項目件数 < 50, 50, .転送項目件数))
						For idx = 0 To .転送項目件数 - 1
							転送項目 = .転送項目(idx)
							Me.dgv転送項目(0, idx).Value = 転送項目.項目ID
							Me.dgv転送項目(1, idx).Value = 転送項目.変換区分
							Me.dgv転送項目(2, idx).Value = 転送項目.桁数
							strWork = 転送項目.選挙番号
							'バーコード類に使用できるように転送設定時で調整を行い登録する番号をセット
							If Format.TryParseInteger(strWork, intWork) Then
								strWork = intWork.ToString(BARCODE_ELECTION_ID_FORMAT)
							End If
							Me.dgv転送項目(3, idx).Value = strWork
							Me.dgv転送項目(4, idx).Value = 転送項目.フィールド名
							Me.dgv転送項目(5, idx).Value = 転送項目.フラグ
							Me.dgv転送項目(6, idx).Value = 転送項目.フラグON値
							Me.dgv転送項目(7, idx).Value = 転送項目.フラグOFF値
						Next
					End If
				End If
			End With
		End If
		' The current cell may already be in edit mode (EditOnEnter); its editor shows the loaded value.
		If Me.dgv転送項目.IsCurrentCellInEditMode Then Me.dgv転送項目.RefreshEdit()
		Return blnReturn
	End Function

	''' <summary>
	''' After a successful delete, the combo is reloaded and index 0 is reselected through -1 so the
	''' display refreshes. An error box appears only when blnReturn is False and a message remains.
	''' </summary>
	Private Sub cmd設定削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd設定削除.Click
		Dim blnReturn As Boolean
		Dim strMsg As String = ""
		If mstr選択レイアウト番号 = "" Then
			Call ShowInformationBox(Me, "表示されているレイアウトは未登録の状態です。")
		Else
			strMsg = "表示されているレイアウトを削除します。"
			strMsg = strMsg & "よろしいですか？"
			If ShowQuestionBox(Me, strMsg, False) Then
				With mobjホスト転送管理
					blnReturn = .転送設定削除(mstr選択レイアウト番号)
					If Not blnReturn Then
						strMsg = "転送設定データの削除でエラーが発生しました。"
						strMsg = strMsg & vbNewLine & "(" & .エラー内容 & ")"
					Else
						strMsg = "転送設定データを削除しました。"
						ShowInformationBox(Me, strMsg)
						cmbレイアウト設定.Enabled = False
						blnReturn = 転送設定データ取得(strMsg)
						cmbレイアウト設定.SelectedIndex = -1
						cmbレイアウト設定.Enabled = True
						cmbレイアウト設定.SelectedIndex = 0
					End If
				End With
				If blnReturn = False AndAlso strMsg <> "" Then
					ShowErrorBox(User, strMsg)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Validates the settings, then the grid. With save-as-new checked, strId stays "" so the
	''' layout is registered as a new one even if an existing layout is shown.
	''' </summary>
	Private Sub cmd設定更新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd設定更新.Click
		Dim blnReturn As Boolean
		Dim strMsg As String = ""
		Dim strId As String = ""
		Dim str選択項目 As String


		blnReturn = 転送設定入力チェック(strMsg, True)
		If blnReturn Then
			blnReturn = 一覧入力チェック(strMsg)
		End If
		If blnReturn Then
			If chk別名保存.Checked Then
				'新規項目登録のみ
				strMsg = "新しいレイアウトとして追加登録します。"
				strMsg = strMsg & vbNewLine & "よろしいですか？"
				If Not ShowQuestionBox(Me, strMsg, True) Then
					Exit Sub
				End If
			Else
				strId = mstr選択レイアウト番号
				If strId = "" Then
					strMsg = "新規のレイアウトを追加登録します。"
				Else
					strMsg = "登録済みのレイアウトを更新します。"
				End If
				strMsg = strMsg & vbNewLine & "よろしいですか？"
				If Not ShowQuestionBox(Me, strMsg, True) Then
					Exit Sub
				End If
			End If
			blnReturn = 転送設定登録(strId, strMsg)
			If blnReturn Then
				'選択中のレイアウトを再選択
				str選択項目 = cmbレイアウト設定.Text
				cmbレイアウト設定.Enabled = False
				blnReturn = 転送設定データ取得(strMsg)
				cmbレイアウト設定.SelectedIndex = -1
				cmbレイアウト設定.Enabled = True
				If cmbレイアウト設定.Items.Count >= 1 Then
					If strId = "" Then
						cmbレイアウト設定.SelectedIndex = 0
					Else
						cmbレイアウト設定.Text = str選択項目
					End If
				End If
			End If
		End If
		' If the reload fails, strMsg has already been cleared after its own error box, so nothing
		' more is shown.
		If Not blnReturn Then
			If strMsg <> "" Then
				ShowErrorBox(User, strMsg)
			End If
		Else
			'転送データを更新しました。
			Call ShowInformationBox(Me, strMsg)
		End If
	End Sub

	''' <summary>
	''' Clears per-cell colors in columns 1 to 7 of every row, leaving column 0 and the row default
	''' style untouched.
	''' </summary>
	Private Sub 一覧背景色クリア()
		Dim intRow As Integer
		Dim intCol As Integer
		With Me.dgv転送項目
			For intRow = 0 To .RowCount - 1
				'背景色クリア
				For intCol = 1 To 7
					With .Rows(intRow).Cells(intCol).Style
						.BackColor = Color.Empty
						.SelectionBackColor = Color.Empty
					End With
				Next
			Next
		End With
	End Sub

End Class
