''' <summary>
''' Shows a set of voter rows in a grid, lets the user pick one, and hands the picked DataRow back
''' to the owner form through its VoterDataRow property. The constructor clears the owner's
''' VoterDataRow, takes colours from the owner according to its type, fills the grid through
''' showData, and only then works out mEnabled, which decides whether Select and the attribute list
''' button are active. Each grid row keeps its position in mDataRows in the COLインデックス cell, so
''' sorting the grid never breaks the link back to the source row. Double-click and Enter both go
''' through BtnSelect.PerformClick, so one handler writes the result. Cancel, or a select that finds
''' no valid row, leaves VoterDataRow as Nothing.
''' </summary>
Public Class AcceptSelectList
    Inherits FormBasis

#Region " 定数 "

    ''' <summary>
    ''' Client area size passed to SetWindowSize in the constructor.
    ''' </summary>
    Private Const CLIANT_WIDTH As Integer = 900
    Private Const CLIANT_HEIGHT As Integer = 650

#End Region

#Region " 変数 "

    ''' <summary>
    ''' Source rows. Grid rows point back into this collection by position, so a position taken in
    ''' showData is looked up again here when Select or the print button is used.
    ''' </summary>
    Private mDataRows As DataRowCollection
    ''' <summary>
    ''' Receives the chosen row and supplies the theme. When it is Nothing, showData adds no rows
    ''' and both buttons stay disabled.
    ''' </summary>
    Private mOwner As FormBasisContents
    ''' <summary>
    ''' When True, the attribute list button is hidden (see isUsePrintListButton).
    ''' </summary>
    Private mIsFamilyCode As Boolean
    ''' <summary>
    ''' Set once in the constructor, after showData. It is True only with an owner and at least one
    ''' row. The grid handlers check it first, so a form that starts disabled never turns its
    ''' buttons on.
    ''' </summary>
    Private mEnabled As Boolean

#End Region

#Region " 初期処理 "

    Public Sub New(ByRef datRows As DataRowCollection, ByRef mstConstituency As Constituency, ByRef mstSex As CodeItemInteger(), ByRef frmOwner As FormBasisContents, ByRef isFamilyCode As Boolean)

        'コンポーネント作成
        Me.InitializeComponent()

        'ウィンドウサイズの決定
        Me.SetWindowSize(CLIANT_WIDTH, CLIANT_HEIGHT)

        Me.mDataRows = datRows
        Me.mOwner = frmOwner
        Me.mIsFamilyCode = isFamilyCode

        'オーナーに異動者を戻す（AcceptのUpdateの準備）
        If Me.mOwner IsNot Nothing Then
            ' Cleared first, so closing the window by any route other than a successful Select
            ' leaves the owner with Nothing.
            Me.mOwner.VoterDataRow = Nothing
        End If

        'コントロールの色彩調節
        Me.initializeColor()

        'データの表示
        Me.showData(mstConstituency, mstSex)

        'ボタンの有効化
        Me.mEnabled = (Me.mOwner IsNot Nothing)
        ' Each step runs only if the one before passed, so Count is never read on a Nothing
        ' collection. For example, an owner with zero rows gives False.
        If Me.mEnabled Then
            Me.mEnabled = (Me.mDataRows IsNot Nothing)
        End If
        If Me.mEnabled Then
            Me.mEnabled = (Me.mDataRows.Count > 0)
        End If
        ' Set explicitly here because the first-row selection in showData raised SelectionChanged
        ' while mEnabled was still False, and that handler returned early.
        Me.BtnSelect.Enabled = Me.mEnabled
        Me.BtnPrintList.Enabled = Me.mEnabled
        ' Visibility is decided apart from Enabled. A visible button can still be disabled when
        ' there are no rows.
        Me.BtnPrintList.Visible = Me.isUsePrintListButton
    End Sub

#End Region

#Region " プロパティ "

    '' <summary>
    '' Accept操作の上での呼び出しかどうかをチェックする [ True:Accept(上のクラス) False:Maintenance(下のクラス) ]
    '' </summary>
    Private ReadOnly Property isOwnerAccept() As Boolean
        Get
            ' An owner of any type other than the two checked here makes both properties False,
            ' and initializeColor then applies no theme.
            Return (Me.mOwner IsNot Nothing) AndAlso (TypeOf Me.mOwner Is FormBasisAccept)
        End Get
    End Property

    '' <summary>
    '' Accept操作の上での呼び出しかどうかをチェックする [ True:Maintenance(下のクラス) False:Accept(上のクラス) ]
    '' </summary>
    Private ReadOnly Property isOwnerMaintenance() As Boolean
        Get
            Return (Me.mOwner IsNot Nothing) AndAlso (TypeOf Me.mOwner Is 情報修正_Basis)
        End Get
    End Property

    '' <summary>
    '' 属性一覧ボタンの表示制御 [ True:表示 False:非表示 ]
    '' </summary>
    Private ReadOnly Property isUsePrintListButton() As Boolean
        Get
            'システム前処理中で、Acceptからの使用で、家族ボタンを使って入ってきたコードでなければ ... 属性一覧ボタンを使用する
            Dim isPrintButtonUseEnable As Boolean = AppGlobal.System.SystemBefore And Me.isOwnerAccept
            ' For example, with SystemBefore True, an Accept owner and a family code, the first
            ' line gives True and this line turns it to False, so the button is hidden.
            If isPrintButtonUseEnable Then isPrintButtonUseEnable = Not Me.mIsFamilyCode
            Return isPrintButtonUseEnable
        End Get
    End Property

#End Region

#Region " コントロール・イベント "

    '' <summary>
    '' キャンセルボタンのイベント。ボタンのOKアクションに対応します。
    '' </summary>
    '' <param name="sender">イベント発生元</param>
    '' <param name="e">イベントデータ</param>
    '' <remarks>イベントの発生契機は実行イベントデータです。</remarks>
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' Same reset as in the constructor, so the owner sees "nothing chosen" after a cancel.
        If Me.mOwner IsNot Nothing Then
            Me.mOwner.VoterDataRow = Nothing
        End If
        Me.Close()
    End Sub

    '' <summary>
    '' Selectボタンのイベント。ボタンのOKアクションに対応します。
    '' </summary>
    '' <param name="sender">イベント発生元</param>
    '' <param name="e">イベントデータ</param>
    '' <remarks>イベントの発生契機は実行イベントデータです。</remarks>
    Private Sub BtnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        '画面を閉じる
        If Me.mOwner IsNot Nothing Then
            ' Reset before the lookup, so a missing selection or an out-of-range index returns
            ' Nothing rather than an earlier row.
            Me.mOwner.VoterDataRow = Nothing
            If Me.mDataRows IsNot Nothing AndAlso Me.DgvVoter.SelectedRows.Count = 1 Then
                ' The index cell holds the position showData wrote, not the grid row number, so
                ' this stays correct after the user sorts by any column.
                Dim index As Integer = Me.GetInteger(Me.DgvVoter.CurrentRow.Cells("COLインデックス").Value)
                ' Any value outside 0 to Count-1 is rejected here, including whatever GetInteger
                ' returns for a cell it cannot read.
                If index >= 0 And index < Me.mDataRows.Count Then
                    Me.mOwner.VoterDataRow = Me.mDataRows(index)
                End If
            End If
        End If
        Me.Close()
    End Sub

    '' <summary>
    '' PrintZokボタンのイベント
    '' </summary>
    '' <param name="sender">イベント発生元</param>
    '' <param name="e">イベントデータ</param>
    '' <remarks>イベントの発生契機は実行イベントデータです。</remarks>
    Private Sub BtnPrintZok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrintList.Click
        If Me.DgvVoter.CurrentRow Is Nothing Then
            Return
        End If

        ' 属性(名称)と執行日は一覧に列が無いので、インデックス列の指す検索結果の行から取る
        Dim dtrVoter As DataRow = Me.mDataRows(Me.GetInteger(Me.DgvVoter.CurrentRow.Cells("COLインデックス").Value))
        Dim zokusei As String = Me.GetString(dtrVoter("選挙人属性T"))
        Dim tsuki As Date = Me.GetDate(dtrVoter("執行日"))
        ' This form is passed as the owner of the list screen it opens.
        FormSelector.Show_06_異動者一覧(zokusei, tsuki, Me)
    End Sub

    '' <summary>
    '' 選択イベントで選択ボタンをシュミレート
    '' </summary>
    '' <param name="sender">イベント発生元</param>
    '' <param name="e">イベントデータ</param>
    '' <remarks>イベントの発生契機は実行イベントデータです。</remarks>
    Private Sub DgvVoter_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
            Handles DgvVoter.MouseDoubleClick
        If Not Me.mEnabled Then
            Return
        End If

        Dim data As DataGridView = CType(sender, DataGridView)
        ' The hit test keeps double-clicks on headers, scroll bars or empty space from choosing a
        ' row.
        Dim argResult As DataGridView.HitTestInfo = data.HitTest(e.X, e.Y)
        If argResult.Type = DataGridViewHitTestType.Cell AndAlso e.Clicks = 2 _
            AndAlso Me.DgvVoter.SelectedRows.Count = 1 Then
            Me.BtnSelect.PerformClick()
        End If
    End Sub

    '' <summary>
    '' Enterキーで選択ボタンをシュミレート
    '' </summary>
    Private Sub DgvVoter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles DgvVoter.KeyDown
        If Not Me.mEnabled Then
            Return
        End If

        ' Enter acts as Select only when exactly one row is selected, matching the rule in
        ' SelectionChanged.
        If e.KeyCode = Keys.Enter AndAlso Me.DgvVoter.SelectedRows.Count = 1 Then
            Me.BtnSelect.PerformClick()
        End If
    End Sub

    Private Sub DgvVoter_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles DgvVoter.SelectionChanged
        If Not Me.mEnabled Then
            Return
        End If

        ' Both buttons follow the selection. One selected row enables them, while zero or several
        ' disable them.
        Dim isEnable As Boolean = (Me.DgvVoter.SelectedRows.Count = 1)
        Me.BtnSelect.Enabled = isEnable
        Me.BtnPrintList.Enabled = isEnable
    End Sub

#End Region

#Region " 内部メソッド "

    '' <summary>
    '' カラーコントロール初期化
    '' </summary>
    Private Sub initializeColor()
        With Me
            'ビットマップ処理 ... 下のクラス["名簿検索・異動者検索・状況検索"]からの呼び出し時に、下に背景は表示しない
            Dim colTextSelBack As Color = Nothing
            ' A Color left as Nothing is Color.Empty. That empty value is the test at the end of
            ' this method.
            Dim colTextSelFore As Color = Nothing
            Dim colButtonBack As Color = Nothing
            Dim colButtonBackFocus As Color = Nothing
            Dim colButtonFore As Color = Nothing
            Dim colButtonForeFocus As Color = Nothing


            If Me.isOwnerAccept Then
                ' An Accept owner shares its background image, while a maintenance owner clears
                ' it.
                Dim owner As FormBasisAccept = CType(Me.mOwner, FormBasisAccept)  'キャスト

                'ビットマップ処理
                .BackgroundImage = owner.BackgroundImage

                'カラー処理
                colTextSelBack = owner.ThemaSubBackColor
                colTextSelFore = owner.ThemaSubForeColor
                colButtonBack = owner.ThemaColor
                colButtonBackFocus = owner.ThemaColor
                colButtonFore = owner.ThemaForeStrongColor
                colButtonForeFocus = owner.ThemaFocusColor


            ElseIf Me.isOwnerMaintenance Then
                Dim owner As 情報修正_Basis = CType(Me.mOwner, 情報修正_Basis)  'キャスト

                'ビットマップ処理
                .BackgroundImage = Nothing

                'カラー処理
                colTextSelBack = owner.TEXT_FORCUS_BACK_COLOR
                colTextSelFore = owner.TEXT_FORCUS_FORE_COLOR
                colButtonBack = owner.BUTTON_BACK_COLOR
                colButtonBackFocus = owner.BUTTON_FORCUS_BACK_COLOR
                colButtonFore = owner.BUTTON_FORE_COLOR
                colButtonForeFocus = owner.BUTTON_FORCUS_FORE_COLOR

            End If

            ' Skipped when neither owner type matched, or when the owner's colour is empty, so the
            ' designer's colours stay in place.
            If colTextSelBack <> Nothing Then
                'テキストカラースタイル（データグリッドビュー）
                .DgvVoter.DefaultCellStyle.SelectionBackColor = colTextSelBack
                .DgvVoter.DefaultCellStyle.SelectionForeColor = colTextSelFore
                .DgvVoter.ColumnHeadersDefaultCellStyle.SelectionBackColor = colTextSelBack
                .DgvVoter.ColumnHeadersDefaultCellStyle.SelectionForeColor = colTextSelFore
                .DgvVoter.RowHeadersDefaultCellStyle.SelectionBackColor = colTextSelBack
                .DgvVoter.RowHeadersDefaultCellStyle.SelectionForeColor = colTextSelFore

                'テキストカラースタイル（各種ボタン）
                Me.setButtonColor(Me, colButtonBack, colButtonBackFocus, colButtonFore, colButtonForeFocus)
            End If
        End With
    End Sub

    '' <summary>
    '' ボタンカラーのセット
    '' </summary>
    Private Sub setButtonColor(ByVal cntParent As Control, ByRef colBack As Color, ByRef colBackFocus As Color, ByRef colFore As Color, ByRef colForeFocus As Color)
        Dim cntChild As Control
        Dim btn As ControlBasisButton
        ' Walks the control tree depth first from the form. DataGridView is not entered, so only
        ' the form's own buttons get the button colours.
        For Each cntChild In cntParent.Controls
            If TypeOf cntChild Is ControlBasisButton Then
                btn = CType(cntChild, ControlBasisButton)
                btn.BackColor = colBack
                btn.BackFocus = colBackFocus
                btn.ForeColor = colFore
                btn.ForeFocusColor = colForeFocus
            ElseIf TypeOf cntChild Is DataGridView Then
            Else : Call setButtonColor(cntChild, colBack, colBackFocus, colFore, colForeFocus)
            End If
        Next
    End Sub

    '' <summary>
    '' データの表示
    '' </summary>
    '' <param name="mstConstituency">選挙区マスター</param>
    '' <param name="mstSex">性別マスター</param>
    Private Sub showData(ByRef mstConstituency As Constituency, ByRef mstSex As CodeItemInteger())
        'いったんクリア
        Me.DgvVoter.Rows.Clear()
        ' Scroll bars are off while rows are added and sorted, and are set back to Both once the
        ' grid is filled.
        Me.DgvVoter.ScrollBars = ScrollBars.None

        '表示基盤が存在する場合にのみ行う
        Dim family As FontFamily
        ' Name and address use the personal font family at 10pt, but only when one is available.
        ' Otherwise the designer font stays.
        If Me.GetFontFamilyForPersonal() IsNot Nothing Then
            family = Me.GetFontFamilyForPersonal()
            If family IsNot Nothing Then
                Dim font As Font = New Font(family, 10.0F, FontStyle.Regular)
                Me.DgvVoter.Columns(Me.DgvVoter.Columns("COL漢字氏名").Index).DefaultCellStyle.Font = font
                Me.DgvVoter.Columns(Me.DgvVoter.Columns("COL現住所").Index).DefaultCellStyle.Font = font
            End If
        End If

        Dim index As Integer

        'オーナーとデータの準備ができている場合のみ表示
        If Not Me.mOwner Is Nothing And Not Me.mDataRows Is Nothing Then

            '異動者一覧の表示
            For index = 0 To Me.mDataRows.Count - 1

                '出力データ作成
                '' インデックス用の変数
                Dim indexSex As Integer
                Dim indexJyusyo As Integer

                '' 追加用配列
                Dim itemArray() As String = Nothing

                '' 追加データが存在する場合にのみ処理
                If Not IsDBNull(Me.mDataRows.Item(index).Item("名簿区分")) Then
                    '' カラムの数の配列を生成
                    itemArray = New String(Me.DgvVoter.Columns.Count - 1) {}

                    '' 選挙人属性
                    itemArray(Me.DgvVoter.Columns("COL名簿区分").Index) = Me.GetString(Me.mDataRows(index).Item("名簿区分T"))
                End If

                If itemArray IsNot Nothing Then

                    Dim isKensaku As Boolean
                    isKensaku = False

                    '名簿番号
                    Dim itemName As Integer = Me.DgvVoter.Columns("COL名簿番号").Index
                    ' The list number joins whichever parts are present with "-". For example,
                    ' 投票区コード "3" with DigitCodePolls 2, 簿冊番号 5, a null 頁番号 and 行番号 12 gives
                    ' "03-5-12". isKensaku stops a leading dash when the first parts are missing.
                    itemArray(itemName) = String.Empty

                    '投票区番号
                    If Not IsDBNull(Me.mDataRows.Item(index).Item("投票区コード")) Then
                        itemArray(itemName) = Me.GetString(Me.mDataRows.Item(index).Item("投票区コード"))
                        If mstConstituency IsNot Nothing Then
                            ' PadLeft only adds zeros. A code already longer than DigitCodePolls
                            ' is left as it is.
                            itemArray(itemName) = itemArray(itemName).PadLeft(mstConstituency.DigitCodePolls, "0"c)
                        End If
                        isKensaku = True
                    End If

                    '簿冊番号
                    If Not IsDBNull(Me.mDataRows.Item(index).Item("簿冊番号")) Then
                        If isKensaku = True Then
                            itemArray(itemName) = itemArray(itemName) + "-"
                        End If
                        itemArray(itemName) = itemArray(itemName) + Me.GetString(Me.mDataRows.Item(index).Item("簿冊番号"))
                        isKensaku = True
                    End If

                    '頁番号
                    If Not IsDBNull(Me.mDataRows.Item(index).Item("頁番号")) Then
                        If isKensaku = True Then
                            itemArray(itemName) = itemArray(itemName) + "-"
                        End If
                        itemArray(itemName) = itemArray(itemName) + Me.GetString(Me.mDataRows.Item(index).Item("頁番号"))
                        isKensaku = True
                    End If

                    '行番号
                    If Not IsDBNull(Me.mDataRows.Item(index).Item("行番号")) Then
                        If isKensaku = True Then
                            itemArray(itemName) = itemArray(itemName) + "-"
                        End If
                        itemArray(itemName) = itemArray(itemName) + Me.GetString(Me.mDataRows.Item(index).Item("行番号"))
                    End If

                    ' カナ氏名
                    itemArray(Me.DgvVoter.Columns("COLカナ氏名").Index) = Me.GetString(Me.mDataRows.Item(index).Item("カナ氏名"))

                    ' 漢字氏名
                    itemArray(Me.DgvVoter.Columns("COL漢字氏名").Index) = Me.GetString(Me.mDataRows.Item(index).Item("漢字氏名"))

                    '生年月日
                    itemArray(Me.DgvVoter.Columns("COL生年月日").Index) = Me.GetDateIntJP(Me.mDataRows.Item(index).Item("生年月日"))

                    ' 性別
                    indexSex = Me.DgvVoter.Columns("COL性別").Index
                    itemArray(indexSex) = String.Empty
                    If Not mstSex Is Nothing Then
                        Dim valSex As Integer = Me.GetInteger(Me.mDataRows.Item(index).Item("性別"))
                        ' Integer.MinValue is treated as "no value". The first master entry with a
                        ' matching Code wins, and no match leaves the cell empty.
                        If valSex > Integer.MinValue Then
                            For j As Integer = 0 To mstSex.Length - 1
                                If mstSex(j).Code = valSex Then
                                    itemArray(indexSex) = mstSex(j).Text
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    '住所
                    indexJyusyo = Me.DgvVoter.Columns("COL現住所").Index

                    '' 現住所を見る
                    Dim genJyusyo1 As String = Me.GetString(Me.mDataRows.Item(index).Item("現住所１")).Trim
                    Dim genJyusyo2 As String = Me.GetString(Me.mDataRows.Item(index).Item("現住所２")).Trim

                    '生き住所が2つとも存在する場合
                    If genJyusyo1.Length > 0 And genJyusyo2.Length > 0 Then
                        ' Both parts are joined with a full-width space. The Else branch covers
                        ' both "only part 2" and "both empty", which gives an empty string.
                        itemArray(indexJyusyo) = genJyusyo1 + "　" + genJyusyo2

                        '生き住所が片方だけ存在する場合
                    ElseIf genJyusyo1.Length > 0 Then
                        itemArray(indexJyusyo) = genJyusyo1

                        '生き住所のみ表示する
                    Else
                        itemArray(indexJyusyo) = genJyusyo2
                    End If

                    'インデックスの設定
                    itemArray(Me.DgvVoter.Columns("COLインデックス").Index) = index.ToString

                    'データを書き込む
                    Me.DgvVoter.Rows.Add(itemArray)
                End If
            Next
        End If

        'ソートの設定
        Me.DgvVoter.Sort(Me.DgvVoter.Columns("COLカナ氏名"), System.ComponentModel.ListSortDirection.Ascending)

        Dim col As DataGridViewColumn
        For Each col In Me.DgvVoter.Columns
            ' After the first sort, every column can be sorted by clicking its header. The index
            ' cell keeps the selection correct whatever the order.
            col.SortMode = DataGridViewColumnSortMode.Automatic
        Next

        Me.DgvVoter.ScrollBars = ScrollBars.Both

        '最初の行を選択して終了
        If Me.DgvVoter.Rows.Count > 0 Then
            Dim colIndex As Integer
            For colIndex = 0 To Me.DgvVoter.ColumnCount - 1
                If Me.DgvVoter.Columns(colIndex).Visible Then
                    ' The first visible column is chosen because a cell in a hidden column cannot
                    ' become the current cell.
                    Me.DgvVoter.CurrentCell = Me.DgvVoter.Item(colIndex, 0)
                    Exit For
                End If
            Next
        End If
    End Sub

#End Region

End Class
