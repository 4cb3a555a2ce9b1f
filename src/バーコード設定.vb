' Edits a barcode layout made of up to seven ordered slots, each holding one data item and a digit
' width, plus an optional irregular barcode of a fixed width. Form_Load builds the parallel item
' tables and the slot objects, and Form_Shown calls showItems, which reads バーコード設計マスタ, fills
' mSaveItems in saved order and leaves the remaining items in LstItem. The user moves items
' between LstItem and the slots with the radio buttons, the list and the delete buttons, and every
' displaced item goes back through returnList. BtnSet_Click checks widths and totals against
' BARCODE_PLACE_MIN and BARCODE_PLACE_MAX, which Form_Load lowers when the election ID is always
' used. saveBarcodeData then writes every row and the SENCOM summary inside the transactions from
' AppGlobal.DB, and showItems reloads the form after a successful save.
Imports System.Data.Common

Public Class バーコード設定
    Inherits 設定_Basis

#Region "[[定数]]"

    '保存可能な最大の個数
    Private Const SAVE_ITEM_MAX As Integer = 7
    '予備用のCode
    Private Const IRREGULAR_ITEM_CODE As Integer = 255

    '変更可能な書式の最小の桁数
    Private BARCODE_PLACE_MIN As Integer = 8
    '変更可能な書式の最大の桁数
    Private BARCODE_PLACE_MAX As Integer = 18

#End Region


#Region "[[変数]]"

    '項目情報を取得するためのリスト
    Private LIST_ITEM_CODE() As Integer
    ''' <summary>
    ''' Parallel to LIST_ITEM_CODE and LIST_ITEM_DEFAULT_FORMAT and filled in Form_Load, so one
    ''' index describes one item in all three arrays; an empty name marks the entry whose code
    ''' becomes IRREGULAR_ITEM_CODE, and showItems never lists it.
    ''' </summary>
    Private LIST_ITEM_NAME() As String
    ''' <summary>
    ''' Each default is a run of zeros whose length is the default digit width; returnList restores
    ''' it when an item leaves a slot, and BtnSet_Click compares its length with the entered width.
    ''' </summary>
    Private LIST_ITEM_DEFAULT_FORMAT() As String

    'SENCOM用の項目コード
    Private SENCOM_ITEM_CODE() As Integer

#End Region


#Region "[[プロパティ]]"

    '画面に表示する項目の情報
    Private mSaveItems() As BarcodeItem

#End Region


#Region "[[クラス]]"

    ''' <summary>
    ''' One slot or one list entry; instances are added to LstItem directly, so ToString supplies
    ''' the list text, and IsSet False marks an empty slot whose other fields may still hold old
    ''' values.
    ''' </summary>
    Private Class BarcodeItem

        ''' <summary>
        ''' Shown both on a slot's radio button and by ToString for an unset item.
        ''' </summary>
        Private Const ITEM_NULL_TEXT As String = "(未設定)"

        '登録されている項目かどうか
        Public IsSet As Boolean
        '項目のコード
        Public Code As Integer
        '項目の名称
        Public Name As String
        '項目の書式
        Public Format As String

        ''' <summary>
        ''' メンバ初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Clear sets Code to Integer.MinValue, which equals no code in LIST_ITEM_CODE, so a
            ' fresh slot never matches the code lookups in returnList, BtnSet_Click or
            ' saveBarcodeData.
            Me.Clear()
        End Sub

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Clear()
            Me.IsSet = False
            Me.Code = Integer.MinValue
            Me.Name = String.Empty
            Me.Format = String.Empty
        End Sub

        ''' <summary>
        ''' オブジェクトのコピーを作成する
        ''' </summary>
        ''' <remarks></remarks>
        Public Function Clone() As BarcodeItem
            ' The handlers use a clone to keep a slot's old contents before Copy overwrites that
            ' slot, so the displaced item can be handed to returnList as a separate object.
            Dim itmTmp As New BarcodeItem
            itmTmp.IsSet = Me.IsSet
            itmTmp.Code = Me.Code
            itmTmp.Name = Me.Name
            itmTmp.Format = Me.Format
            Return itmTmp
        End Function

        ''' <summary>
        ''' 値のコピー
        ''' </summary>
        ''' <param name="itmCopy"></param>
        ''' <remarks></remarks>
        Public Sub Copy(ByRef itmCopy As BarcodeItem)
            ' Overwrites the fields in place instead of swapping objects, so each mSaveItems entry
            ' keeps its identity and its link to one panel.
            Me.IsSet = itmCopy.IsSet
            Me.Code = itmCopy.Code
            Me.Name = itmCopy.Name
            Me.Format = itmCopy.Format
        End Sub

        ''' <summary>
        ''' このインスタンスの値をコントロールへ反映する
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetPanel(ByRef pnlPanel As Panel)

            ' Dispatch uses exact type equality, so only controls whose runtime type is exactly
            ' RadioButton, ControlBasisTextboxNumberOnly or ControlBasisButton are updated; any
            ' other control in the panel is left alone.
            For intControlCount As Integer = 0 To pnlPanel.Controls.Count - 1
                Dim objControl As Control = pnlPanel.Controls(intControlCount)
                Dim objControlType As Type = objControl.GetType()
                If objControlType Is GetType(RadioButton) Then

                    Dim rdoItemName As RadioButton = CType(objControl, RadioButton)
                    Dim fntStyle As FontStyle = FontStyle.Regular
                    If Me.IsSet Then
                        rdoItemName.Text = Me.Name
                        ' Bold marks a filled slot; an unset slot gets Regular and the placeholder
                        ' text.
                        fntStyle = fntStyle Or FontStyle.Bold
                    Else
                        rdoItemName.Text = ITEM_NULL_TEXT
                    End If

                    ' A Font's style cannot be changed in place, so a new Font with the same name
                    ' and size is built, and only when the style actually differs.
                    If rdoItemName.Font.Style <> fntStyle Then
                        Dim fltSize As Single = rdoItemName.Font.Size
                        Dim strFName As String = rdoItemName.Font.Name
                        rdoItemName.Font = New Font(strFName, fltSize, fntStyle)
                    End If

                ElseIf objControlType Is GetType(ControlBasisTextboxNumberOnly) Then

                    Dim txtItemFormatPlace As ControlBasisTextboxNumberOnly = CType(objControl, ControlBasisTextboxNumberOnly)
                    ' Clearing first means an unset slot, or a set slot with an empty Format,
                    ' shows a blank width; a Format of "000000" shows 6.
                    txtItemFormatPlace.Text = String.Empty
                    If Me.IsSet Then
                        If Me.Format.Length > 0 Then txtItemFormatPlace.Text = Me.Format.Length.ToString()
                        txtItemFormatPlace.Enabled = True
                    Else
                        ' Disabling the width box of an empty slot keeps a width from being typed
                        ' for it; setShowSumPlace and BtnSet_Click also skip unset slots.
                        txtItemFormatPlace.Enabled = False
                    End If

                ElseIf objControlType Is GetType(ControlBasisButton) Then

                    Dim btnItemFormatPlace As ControlBasisButton = CType(objControl, ControlBasisButton)
                    If Me.IsSet Then
                        btnItemFormatPlace.Enabled = True
                    Else
                        btnItemFormatPlace.Enabled = False
                    End If

                End If
            Next

        End Sub

        ''' <summary>
        ''' 項目リストに表示する文字列を取得する
        ''' </summary>
        ''' <returns>項目リストに表示する文字列</returns>
        ''' <remarks></remarks>
        Public Overrides Function ToString() As String
            If Me.IsSet Then
                ' The shown number is Code plus one, so code 0 is listed as "1：" followed by its
                ' name.
                Return (Me.Code + 1).ToString() & "：" & Me.Name
            End If
            Return ITEM_NULL_TEXT
        End Function

    End Class

#End Region


#Region "[[イベントハンドラ]]"

    ''' <summary>
    ''' フォーム閉じた時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Empties the list and drops the slot array and the item tables when the form closes.
        Me.LstItem.Items.Clear()
        mSaveItems = Nothing

        LIST_ITEM_NAME = Nothing
        LIST_ITEM_CODE = Nothing
        LIST_ITEM_DEFAULT_FORMAT = Nothing
        SENCOM_ITEM_CODE = Nothing
    End Sub

    ''' <summary>
    ''' 【 Load 】
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        'エラーボックスの作成
        Call Me.InitializeErrorBox(Me, AppGlobal.System)
        '項目リスト作成
        Me.LIST_ITEM_NAME = New String() {"投票区", "簿冊", "頁", "行", "性別", "執行日ID", "個人番号", "名簿区分", String.Empty}
        ' Codes equal their index (0 to 7 for the named items); the trailing empty name gets
        ' IRREGULAR_ITEM_CODE instead, and every default format starts as "0".
        ReDim Me.LIST_ITEM_CODE(LIST_ITEM_NAME.Length - 1)
        ReDim Me.LIST_ITEM_DEFAULT_FORMAT(LIST_ITEM_NAME.Length - 1)
        For intICount As Integer = 0 To LIST_ITEM_CODE.Length - 1
            LIST_ITEM_CODE(intICount) = intICount
            Me.LIST_ITEM_DEFAULT_FORMAT(intICount) = "0"
            If LIST_ITEM_NAME(intICount).Length < 1 Then
                LIST_ITEM_CODE(intICount) = IRREGULAR_ITEM_CODE
            End If
        Next
        ' Entries 0 and 6 are padded to widths from AppGlobal.System, so a value of 3 turns "0"
        ' into "000"; zero or negative settings keep the single "0".
        If AppGlobal.System.PlacePollsCode > 0 Then LIST_ITEM_DEFAULT_FORMAT(0) = LIST_ITEM_DEFAULT_FORMAT(0).PadLeft(AppGlobal.System.PlacePollsCode, "0"c)
        If AppGlobal.System.PlacePersonNumber > 0 Then LIST_ITEM_DEFAULT_FORMAT(6) = LIST_ITEM_DEFAULT_FORMAT(6).PadLeft(AppGlobal.System.PlacePersonNumber, "0"c)
        'SENCOM用の項目コード
        ReDim Me.SENCOM_ITEM_CODE(5)
        ' Copies the first six codes (0 to 5); the SENCOM width string built in saveBarcodeData
        ' also covers codes 0 to 5.
        For intSCCount As Integer = 0 To SENCOM_ITEM_CODE.Length - 1
            SENCOM_ITEM_CODE(intSCCount) = LIST_ITEM_CODE(intSCCount)
        Next
        '執行日IDがある場合
        If AppGlobal.System IsNot Nothing AndAlso AppGlobal.System.BarcodeUseElectionID = UseIDKind.ALWAYS Then
            '使用できる桁数を減らす
            Me.BARCODE_PLACE_MAX -= BARCODE_ELECTION_ID_FORMAT.Length
        End If

        '保存データエリア設定
        Me.mSaveItems = New BarcodeItem(SAVE_ITEM_MAX - 1) {}
        ' Expects panels named PnlItem1 to PnlItem7 on the form, one per slot index plus one;
        ' SetPanel then shows each new slot as unset.
        Me.LstItem.Items.Clear()
        For intICount As Integer = 0 To SAVE_ITEM_MAX - 1
            Dim objControl As Control = Me.Controls("PnlItem" & (intICount + 1).ToString())
            Me.mSaveItems(intICount) = New BarcodeItem()
            Me.mSaveItems(intICount).SetPanel(CType(objControl, Panel))
        Next
        'コントロール設定
        Me.LblSum.Text = String.Empty
        ' The irregular barcode panel starts hidden, and the placeholder MinValue width leaves its
        ' text box empty.
        Me.setIrregularBarcodeControl(False, Integer.MinValue)

        '初期生成時　操作不能
        Me.Enabled = False
        ' The form stays disabled with a wait cursor until Form_Shown has loaded the saved layout.
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
    End Sub

    ''' <summary>
    ''' 【 Shown 】
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' The form is still disabled here, so showItems skips its own cursor handling, and the
        ' lines below re-enable the form.
        Call Me.showItems()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' 【 閉じるボタン押下時 】
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnClose_Click(ByVal sender As System.Object _
                               , ByVal e As System.EventArgs) _
                               Handles BtnClose.Click
        '閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' 【 登録ボタン押下時 】
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnSet_Click(ByVal sender As System.Object _
                             , ByVal e As System.EventArgs) _
                             Handles BtnSet.Click

        '例外的なバーコードを使用するかどうか
        Dim bolUseIrregularBarcode As Boolean = Me.ChkIrregular.Checked
        '例外的なバーコードの桁数
        Dim intIrregularPlace As Integer = Integer.MinValue

        '例外的なバーコードを使用する場合
        If bolUseIrregularBarcode = True Then
            '設定されている桁数を取得する
            Dim strIrregularPlace As String = Me.TxtIrregular.Text.Trim()
            ' An empty irregular width is rejected before parsing.
            If strIrregularPlace.Length < 1 Then
                Me.ShowInformationBox(Me, "桁数を入力してください。")
                Me.TxtIrregular.Select()
                Exit Sub
            End If
            ' A failed parse becomes Integer.MinValue, so the check below rejects text that is not
            ' a number along with zero and negative values.
            If AppGlobal.Format.TryParseInteger(strIrregularPlace, intIrregularPlace) = False Then
                intIrregularPlace = Integer.MinValue
            End If
            If intIrregularPlace < 1 Then
                Me.ShowInformationBox(Me, "桁数に使用できない値が入力されています。")
                Me.TxtIrregular.Select()
                Exit Sub
            End If
        End If

        ' Only set slots count; intSetSumNum is the total barcode width used for the range check
        ' below.
        Dim intSetNum As Integer = 0        '項目にデータが設定されている数
        Dim intSetSumNum As Integer = 0     '項目の桁数の合計
        For intMCount As Integer = 0 To Me.mSaveItems.Length - 1

            '設定がある場合
            If Me.mSaveItems(intMCount).IsSet Then

                'テキストコントロールを取得する
                Dim pnlPanel As Panel = CType(Me.Controls("PnlItem" & (intMCount + 1).ToString()), Panel)
                ' Finds the width box by the name pattern TxtItemN inside panel PnlItemN, where N
                ' is the slot index plus one.
                Dim txtPlace As TextBox = CType(pnlPanel.Controls("TxtItem" & (intMCount + 1).ToString()), TextBox)

                Dim strItemFormatPlace As String = txtPlace.Text.Trim()
                ' An empty width in a set slot stops the save and focuses that box.
                If strItemFormatPlace.Length < 1 Then
                    Me.ShowInformationBox(Me, "桁数を入力してください。")
                    txtPlace.Select()
                    Exit Sub
                End If

                Dim intItemFormatPlace As Integer = Integer.MinValue
                If AppGlobal.Format.TryParseInteger(strItemFormatPlace, intItemFormatPlace) = False Then
                    intItemFormatPlace = Integer.MinValue
                End If
                ' As with the irregular width, a failed parse maps to MinValue, so any width below
                ' 1 is rejected.
                If intItemFormatPlace < 1 Then
                    Me.ShowInformationBox(Me, "桁数に使用できない値が入力されています。")
                    txtPlace.Select()
                    Exit Sub
                End If

                'チェックと作業データの作成
                For intLCount As Integer = 0 To Me.LIST_ITEM_CODE.Length - 1

                    ' The default format for the same code is compared against the entered width.
                    ' If the default format is longer, the user must confirm, and answering no
                    ' aborts the save.
                    Dim bciItem As BarcodeItem = Me.mSaveItems(intMCount).Clone()
                    ' The clone keeps the slot's Name for the message but takes the code and
                    ' default format of list entry intLCount; only the entry whose code equals the
                    ' slot's code is checked. For example, a default of "000" with an entered
                    ' width of 2 asks for confirmation.
                    bciItem.Code = Me.LIST_ITEM_CODE(intLCount)
                    bciItem.Format = Me.LIST_ITEM_DEFAULT_FORMAT(intLCount)

                    '同じコードの場合
                    If bciItem.Code = Me.mSaveItems(intMCount).Code Then

                        'チェック
                        '設定桁数が設定されているデータの桁数より少ない場合
                        If bciItem.Format.Length > intItemFormatPlace Then

                            Dim strmsg() As String = New String(4) {}
                            strmsg(0) = "入力された値が"
                            strmsg(1) = CStr(bciItem.Name)
                            strmsg(2) = "の桁数("
                            strmsg(3) = CStr(bciItem.Format.Length.ToString())
                            strmsg(4) = "桁)よりも小さい値になっています。↓実際に登録されている値によっては、バーコード書式に支障がでる可能性があります。↓↓この値のまま保存を行っても宜しいですか？"
                            Dim strMessage As String = String.Concat(strmsg)
                            ' Answering no aborts the whole save before anything reaches the
                            ' database; answering yes stops the scan, since only one entry can
                            ' match the code.
                            If Me.ShowQuestionBox(Me, strMessage, False) = False Then
                                txtPlace.Select()
                                Exit Sub
                            End If
                            Exit For
                        End If

                    End If

                Next

                ' The slot's Format becomes zeros of the entered width, so 4 becomes "0000". This
                ' happens before the total checks below, so a save stopped by those checks still
                ' leaves the new widths in mSaveItems.
                Me.mSaveItems(intMCount).Format = "0".PadLeft(intItemFormatPlace, "0"c)
                intSetSumNum += intItemFormatPlace
                intSetNum += 1


            End If

        Next

        If bolUseIrregularBarcode Then
            ' With the irregular barcode on, any normal items must add up to exactly the irregular
            ' width; for example, items of 4 and 6 require an irregular width of 10. With no
            ' normal items, the irregular barcode may stand alone.
            If intSetSumNum > 0 And intIrregularPlace <> intSetSumNum Then
                Me.ShowInformationBox(Me, "例外的なバーコード形式と通常のバーコード形式の併用を設定します。↓双方の桁数を一致させてください。")
                Exit Sub
            End If
        Else
            ' Without the irregular barcode, at least one slot with a width is required.
            If intSetSumNum < 1 Then
                Me.ShowInformationBox(Me, "バーコードに使用する項目を設定してください。")
                Exit Sub
            End If
        End If

        If bolUseIrregularBarcode And intSetSumNum < 1 Then
            ' For an irregular-only layout, the irregular width is the total that the range check
            ' tests.
            intSetSumNum = intIrregularPlace
        End If

        ' The allowed range is 8 to 18 unless Form_Load has lowered the maximum by the length of
        ' BARCODE_ELECTION_ID_FORMAT.
        If intSetSumNum < Me.BARCODE_PLACE_MIN Or intSetSumNum > Me.BARCODE_PLACE_MAX Then
            Me.ShowInformationBox(Me, "バーコードは" & Me.BARCODE_PLACE_MIN.ToString() & "桁から" & Me.BARCODE_PLACE_MAX.ToString() & "桁の間になる必要があります。")
            Exit Sub
        End If

        ' One array element per set slot plus one for the irregular entry; the checks above ensure
        ' that at least one element exists.
        If bolUseIrregularBarcode Then intSetNum += 1   '例外的なバーコードを使用する場合、追加する
        Dim bciAddBarcodeData(intSetNum - 1) As BarcodeItem
        Dim intAddDataCount As Integer = 0
        ' Slots are copied in slot order, and that order becomes the DataI sequence written by
        ' saveBarcodeData.
        For intMCount As Integer = 0 To Me.mSaveItems.Length - 1

            '設定がある場合
            If Me.mSaveItems(intMCount).IsSet Then
                bciAddBarcodeData(intAddDataCount) = New BarcodeItem
                bciAddBarcodeData(intAddDataCount).Copy(Me.mSaveItems(intMCount))
                intAddDataCount += 1
            End If

        Next
        If bolUseIrregularBarcode = True Then
            ' The irregular entry always goes last, with code IRREGULAR_ITEM_CODE, an empty Name
            ' and zeros of the irregular width.
            bciAddBarcodeData(intAddDataCount) = New BarcodeItem
            bciAddBarcodeData(intAddDataCount).Code = IRREGULAR_ITEM_CODE
            bciAddBarcodeData(intAddDataCount).Format = "0".PadLeft(intIrregularPlace, "0"c)
            bciAddBarcodeData(intAddDataCount).IsSet = True
        End If

        'データベースへ登録
        If Me.saveBarcodeData(bciAddBarcodeData) = True Then
            'エリア作成
            Call Me.showItems()
        End If

        ' The temporary items are separate objects made by New and Copy, so clearing them here
        ' leaves mSaveItems unchanged whether or not the save succeeded.
        For intADCount As Integer = 0 To bciAddBarcodeData.Length - 1
            bciAddBarcodeData(intADCount).Clear()
            bciAddBarcodeData(intADCount) = Nothing
        Next
        bciAddBarcodeData = Nothing

    End Sub

    ''' <summary>
    ''' [項目1]～[項目7]の[削除]ボタン押下時のイベントメソッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles BtnItem1.Click, BtnItem2.Click, BtnItem3.Click, _
                                                BtnItem4.Click, BtnItem5.Click, BtnItem6.Click, BtnItem7.Click

        '項目リストに入れられている値を選択解除する
        Me.LstItem.SelectedIndex = -1

        'ボタンの名前からインデックス番号を取得する
        Dim intIndex As Integer = Integer.MinValue
        ' The slot number is the last character of the button name, so "BtnItem3" gives 3 and then
        ' index 2; a failed parse gives MinValue, which the range check below rejects.
        If AppGlobal.Format.TryParseInteger(CType(sender, ControlBasisButton).Name(CType(sender, ControlBasisButton).Name.Length - 1), intIndex) = False Then
            intIndex = Integer.MinValue
        Else
            intIndex -= 1
        End If

        ' Guards the index before it is used on mSaveItems.
        If intIndex >= 0 And intIndex < Me.mSaveItems.Length Then
            Dim bciItem As BarcodeItem = Nothing
            ' The clone is taken before IsSet is cleared; the slot keeps its old Code, Name and
            ' Format, but SetPanel shows it as unset.
            If Me.mSaveItems(intIndex).IsSet Then
                bciItem = Me.mSaveItems(intIndex).Clone()
            End If
            '項目の解除
            Me.mSaveItems(intIndex).IsSet = False
            ' The button's parent is taken to be the slot's panel, so the slot is redrawn without
            ' looking the panel up by name.
            Me.mSaveItems(intIndex).SetPanel(CType(CType(sender, Control).Parent, Panel))
            '項目を戻す
            If bciItem IsNot Nothing Then
                Me.LstItem.SelectedIndex = -1
                ' The removed item goes back to LstItem with its default format restored by
                ' returnList.
                Me.returnList(bciItem)
            End If
        End If

    End Sub

    ''' <summary>
    ''' 【 例外的なバーコードを使用するのチェックボックスを押したときのイベント 】
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChkIrregular_CheckedChanged(ByVal sender As System.Object _
                                            , ByVal e As System.EventArgs) _
                                            Handles ChkIrregular.CheckedChanged
        ' setIrregularBarcodeControl assigns Checked the value it already has, so this handler is
        ' not raised again; passing MinValue makes the width box take the current total.
        Me.setIrregularBarcodeControl(Me.ChkIrregular.Checked, Integer.MinValue)
    End Sub

    ''' <summary>
    ''' 【 リストに入れられた値が選択されたときのイベントメソッド 】
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LstItem_SelectedIndexChanged(ByVal sender As System.Object _
                                             , ByVal e As System.EventArgs) _
                                             Handles LstItem.SelectedIndexChanged

        ' Returns when the selection is cleared, which also happens when the other handlers set
        ' SelectedIndex to -1.
        If Me.LstItem.SelectedIndex < 0 _
            Or Me.LstItem.SelectedIndex >= Me.LstItem.Items.Count Then Exit Sub

        Dim biItem As BarcodeItem = CType(Me.LstItem.SelectedItem, BarcodeItem)
        ' Only set items are placed; returnList and showItems add only set items to the list.
        If biItem.IsSet = False Then Exit Sub

        Dim pnlItemPanel As Panel = Nothing
        ' Looks for the checked slot radio; if none is checked, the selected item stays in the
        ' list.
        For I As Integer = 1 To 7
            pnlItemPanel = CType(Me.Controls("PnlItem" & I.ToString()), Panel)
            Dim rdoItemButton As RadioButton = CType(pnlItemPanel.Controls("RdoItem" & I.ToString()), RadioButton)

            '現在選択を行っている項目のラジオボタンを探す
            If rdoItemButton.Checked Then
                Dim bciItem As BarcodeItem = Nothing
                If Me.mSaveItems(I - 1).IsSet Then
                    ' The slot's current item, if any, is kept so it can be returned to the list
                    ' after the swap.
                    bciItem = Me.mSaveItems(I - 1).Clone()
                End If

                '項目のセット
                Me.mSaveItems(I - 1).Copy(biItem)
                ' Copy fills the slot in place, and SetPanel redraws its panel with the new name,
                ' width and bold style.
                Me.mSaveItems(I - 1).SetPanel(pnlItemPanel)

                '項目の削除
                Me.LstItem.SelectedIndex = -1
                ' SelectedIndex is cleared before Remove, so the selection change this causes
                ' re-enters the handler, which exits at its guard.
                Me.LstItem.Items.Remove(biItem)

                '項目の返却
                If bciItem IsNot Nothing Then Me.returnList(bciItem)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' 【 ラジオボタンの選択が変更されたときのイベントメソッド 】
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RdoItem_CheckedChanged(ByVal sender As System.Object _
                                       , ByVal e As System.EventArgs) _
                                       Handles RdoItem1.CheckedChanged _
                                               , RdoItem2.CheckedChanged _
                                               , RdoItem3.CheckedChanged _
                                               , RdoItem4.CheckedChanged _
                                               , RdoItem5.CheckedChanged _
                                               , RdoItem6.CheckedChanged _
                                               , RdoItem7.CheckedChanged

        ' The radios sit in separate panels, and WinForms groups radio buttons per container, so
        ' this handler unchecks the other six itself.
        Dim rdoItemButton As RadioButton = CType(sender, RadioButton)

        'チェックされた場合に処理する
        If rdoItemButton.Checked = False Then Exit Sub

        '項目コントロールのあるパネルのインデックス番号
        Dim intSelectedIndex As Integer = -1
        Dim pnlItemPanel As Panel = Nothing
        For intCount As Integer = 1 To 7
            pnlItemPanel = CType(Me.Controls("PnlItem" & intCount.ToString), Panel)
            rdoItemButton = CType(pnlItemPanel.Controls("RdoItem" & intCount.ToString), RadioButton)
            ' Equals compares with the sender by reference, so exactly one slot keeps its check
            ' and its index is recorded.
            If rdoItemButton.Equals(sender) = False Then

                'チェックを解除する
                rdoItemButton.Checked = False

            Else
                intSelectedIndex = intCount - 1
            End If
        Next

        '選択されている項目がある場合
        If Me.LstItem.SelectedIndex >= 0 And intSelectedIndex >= 0 Then
            'もともとその場所にあった項目を戻す
            Dim bsItem As BarcodeItem = CType(Me.LstItem.SelectedItem, BarcodeItem)
            ' This is the same swap as in LstItem_SelectedIndexChanged, started from the other
            ' side: choosing a list item and then a slot, or a slot and then a list item, both
            ' place the item.
            Dim bciItem As BarcodeItem = Nothing
            If Me.mSaveItems(intSelectedIndex).IsSet Then
                bciItem = Me.mSaveItems(intSelectedIndex).Clone()
            End If

            '項目のセット
            Me.mSaveItems(intSelectedIndex).Copy(bsItem)
            ' The panel is looked up by name, because the sender's own panel reference was
            ' overwritten in the loop above.
            Me.mSaveItems(intSelectedIndex).SetPanel(CType(Me.Controls("PnlItem" & (intSelectedIndex + 1).ToString()), Panel))

            '項目の削除
            Me.LstItem.SelectedIndex = -1
            ' Clearing the selection first makes the re-entered list handler exit before this item
            ' is removed.
            Me.LstItem.Items.Remove(bsItem)

            '項目の返却
            If bciItem IsNot Nothing Then
                ' The item displaced from the slot, if any, goes back to the list with its default
                ' width.
                Me.returnList(bciItem)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 【 バーコード設計項目の桁数の変更時 】
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' [項目1]～[項目7]の桁数
    ''' </remarks>
    Private Sub TxtItem_TextChanged(ByVal sender As System.Object _
                                    , ByVal e As System.EventArgs) _
                                    Handles TxtItem1.TextChanged, TxtItem2.TextChanged, TxtItem3.TextChanged _
                                            , TxtItem4.TextChanged, TxtItem5.TextChanged, TxtItem6.TextChanged, TxtItem7.TextChanged
        '桁数を設定
        Me.setShowSumPlace()
    End Sub

#End Region

#Region "[[メソッド]]"

    ''' <summary>
    ''' 項目を項目一覧に返却する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub returnList(ByRef itmItem As BarcodeItem)

        ' Null or unset items are never listed.
        If itmItem Is Nothing Then Exit Sub
        If itmItem.IsSet = False Then Exit Sub

        '書式を取得
        For intICount As Integer = 0 To Me.LIST_ITEM_CODE.Length - 1
            ' Resetting Format to the default means a width typed in a slot is dropped when the
            ' item returns; a code with no match keeps its current Format.
            If itmItem.Code = LIST_ITEM_CODE(intICount) Then
                itmItem.Format = LIST_ITEM_DEFAULT_FORMAT(intICount)
                Exit For
            End If
        Next

        '項目を返却
        Me.LstItem.Items.Add(itmItem)

    End Sub

    ''' <summary>
    ''' バーコード設定を保存する
    ''' </summary>
    ''' <param name="itmItem">設定項目</param>
    ''' <returns>登録成功：true　失敗：false</returns>
    ''' <remarks></remarks>
    Private Function saveBarcodeData(ByRef itmItem() As BarcodeItem) As Boolean


        If itmItem Is Nothing Then Return False
        If itmItem.Length < 1 Then Return False

        ' One flag per LIST_ITEM_CODE index records which codes this save writes, so the rest can
        ' be given a NULL order below.
        Dim bolAddFlag(Me.LIST_ITEM_CODE.Length - 1) As Boolean
        ' Every flag starts False, so any code not written below gets a NULL order.
        For intFCount As Integer = 0 To bolAddFlag.Length - 1 : bolAddFlag(intFCount) = False : Next

        Dim bolDBResult1 As Boolean = True

        ' AppGlobal.DB supplies parallel arrays, and command i is bound to transaction i below;
        ' every write goes through all of these pairs.
        Dim tsDBFailure() As DbTransaction = Nothing
        Dim cmdDBFailure() As DbCommand = Nothing

        'データベースに接続
        Try
            '接続
            AppGlobal.DB.OpenConnection()
            'トランザクション
            tsDBFailure = AppGlobal.DB.GetDataTransaction(System.Data.IsolationLevel.Serializable)
            ' The commands are bound to the transactions right after both are fetched; any
            ' exception here skips all writes.
            cmdDBFailure = AppGlobal.DB.GetDataCommand()
            ' Binding each command to the transaction at the same index lets the commit or
            ' rollback below cover all of that command's statements.
            For intCount As Integer = 0 To tsDBFailure.Length - 1
                cmdDBFailure(intCount).Transaction = tsDBFailure(intCount)
            Next

        Catch ex As Exception
            ' After a setup failure no statement runs; the commit section below still rolls back
            ' whatever transactions were obtained.
            Me.ShowErrorBox(AppGlobal.User, "更新準備中にエラーが発生しました。", ex)
            bolDBResult1 = False
        End Try

        '取得成功の場合
        If bolDBResult1 Then
            '新しい設定を作成
            Dim intSetOrder As Integer = 1
            ' intSetOrder counts only the items written, starting at 1, so three slots and an
            ' irregular entry get orders 1 to 4 in array order.
            For intSCount As Integer = 0 To itmItem.Length - 1

                '設定がある場合
                If itmItem(intSCount).IsSet Then
                    'データ設計マスタへ登録
                    Dim strUpdateData1 As String = "UPDATE [バーコード設計マスタ] SET"
                    ' Each item is an update keyed by CodeI with an insert as fallback;
                    ' saveBarcodeDataWrite runs the insert only when the update touched no row.
                    strUpdateData1 &= " [DataI]=" & intSetOrder.ToString()
                    strUpdateData1 &= ",[DataS]=" & Me.GetSqlStringValue(itmItem(intSCount).Format)
                    strUpdateData1 &= " WHERE [CodeI]=" & itmItem(intSCount).Code.ToString() & ";"
                    Dim strInsertData1 As String = "INSERT INTO [バーコード設計マスタ]([ID],[CodeI],[DataI],[DataS])VALUES("
                    strInsertData1 &= "'BCD00'," & itmItem(intSCount).Code.ToString()
                    strInsertData1 &= "," & intSetOrder.ToString()
                    strInsertData1 &= "," & Me.GetSqlStringValue(itmItem(intSCount).Format) & ");"

                    '登録処理
                    bolDBResult1 = Me.saveBarcodeDataWrite(tsDBFailure, cmdDBFailure, strUpdateData1, strInsertData1)
                    If bolDBResult1 = False Then Exit For

                    '登録に使われた項目を記録
                    For intUCount As Integer = 0 To Me.LIST_ITEM_CODE.Length - 1
                        ' IRREGULAR_ITEM_CODE is in LIST_ITEM_CODE too, so the irregular entry is
                        ' also flagged when it is written.
                        If itmItem(intSCount).Code = Me.LIST_ITEM_CODE(intUCount) Then
                            bolAddFlag(intUCount) = True
                            Exit For
                        End If
                    Next

                    ' Advances only after a successful write, so the orders stay consecutive.
                    intSetOrder += 1
                End If

            Next

        End If
        '登録に使われなかった項目を削除
        If bolDBResult1 Then
            ' Each code not used in this save keeps its row, or gets a new one, with DataI set to
            ' NULL while its DataS is left as it is.
            For intDCount As Integer = 0 To Me.LIST_ITEM_CODE.Length - 1
                If bolAddFlag(intDCount) = False Then
                    Dim strUpdateData2 As String = "UPDATE [バーコード設計マスタ] SET"
                    strUpdateData2 &= " [DataI]=NULL"
                    strUpdateData2 &= " WHERE [CodeI]=" & Me.LIST_ITEM_CODE(intDCount).ToString() & ";"
                    Dim strInsertData2 As String = "INSERT INTO [バーコード設計マスタ]([ID],[CodeI],[DataI])VALUES("
                    strInsertData2 &= "'BCD00'," & Me.LIST_ITEM_CODE(intDCount).ToString() & ",NULL);"
                    bolDBResult1 = Me.saveBarcodeDataWrite(tsDBFailure, cmdDBFailure, strUpdateData2, strInsertData2)
                    If bolDBResult1 = False Then Exit For
                End If
            Next
        End If

        'エラー回避の為の文字列作成
        If bolDBResult1 Then
            ' Builds the widths of codes 0 to 5 joined by "+" from mSaveItems, whose Formats
            ' BtnSet_Click has just updated. For example, code 0 with 3 digits, code 1 with 2
            ' digits and no others gives "3+2+0+0+0+0".
            Dim strColumnString As String = String.Empty
            For intSECount As Integer = 0 To 5
                Dim intItemLength As Integer = 0
                For intILCount As Integer = 0 To Me.mSaveItems.Length - 1
                    If Me.mSaveItems(intILCount).Code = intSECount Then
                        ' A slot emptied with a delete button still holds its old Code, so this
                        ' IsSet test keeps that width out of the string and leaves it at 0.
                        If Me.mSaveItems(intILCount).IsSet = False Then Exit For
                        intItemLength = Me.mSaveItems(intILCount).Format.Length
                        Exit For
                    End If
                Next
                ' The first width starts the string, and each later one is prefixed with "+".
                If intSECount = 0 Then
                    strColumnString = intItemLength.ToString()
                Else
                    strColumnString &= "+" & intItemLength.ToString()
                End If
            Next
            '帳票用の桁数設定を登録
            Dim strUpData As String = "UPDATE [SENCOM] " & _
                             "SET [c_data]=" & Me.GetSqlStringValue(strColumnString)
            ' The summary string is written to one SENCOM row, picked by the fixed key values in
            ' the WHERE clause, using the same update-or-insert helper.
            strUpData &= " WHERE [c_id]='80' AND [c_key]='3' AND [c_skey]='0';"

            Dim strInData As String = "INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data])" & _
                                      "VALUES('80','3','0'"
            strInData &= "," & Me.GetSqlStringValue(strColumnString) & ");"

            bolDBResult1 = Me.saveBarcodeDataWrite(tsDBFailure, cmdDBFailure, strUpData, strInData)
        End If

        'trueならコミット　falseならロールバックを行う
        Try
            ' Commit happens only when every step succeeded; otherwise every transaction is rolled
            ' back, including after a setup failure.
            If tsDBFailure IsNot Nothing Then
                For intTCount As Integer = 0 To tsDBFailure.Length - 1
                    If bolDBResult1 = True Then
                        tsDBFailure(intTCount).Commit()
                    Else
                        tsDBFailure(intTCount).Rollback()
                    End If
                Next
            End If
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "更新処理中にエラーが発生しました。", ex)
            bolDBResult1 = False
        End Try

        '接続を閉じる
        If AppGlobal.DB.IsOpened() Then AppGlobal.DB.CloseConnection()

        ' Commands, then transactions, are disposed whether the save succeeded or not.
        If cmdDBFailure IsNot Nothing Then
            For intCCount As Integer = 0 To cmdDBFailure.Length - 1
                cmdDBFailure(intCCount).Dispose()
                cmdDBFailure(intCCount) = Nothing
            Next
            cmdDBFailure = Nothing

        End If

        ' The transactions are disposed after the connection is closed, and the array is dropped.
        If tsDBFailure IsNot Nothing Then
            For intTCount As Integer = 0 To tsDBFailure.Length - 1
                tsDBFailure(intTCount).Dispose()
                tsDBFailure(intTCount) = Nothing
            Next
            tsDBFailure = Nothing

        End If

        ' Drops the flag array once all writes are done.
        bolAddFlag = Nothing

        'データベースへ登録成功の場合
        If bolDBResult1 Then
            ' Failures have already shown their own error boxes, so only success is reported here.
            Me.ShowInformationBox(Me, "バーコード設定を更新しました。")
        End If

        ' BtnSet_Click reloads the form only when this is True.
        Return bolDBResult1

    End Function

    ''' <summary>
    ''' データベースへの書き込みを行う
    ''' </summary>
    ''' <param name="objTransaction"></param>
    ''' <param name="objCommand"></param>
    ''' <param name="strUpdate"></param>
    ''' <param name="strInsert"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function saveBarcodeDataWrite(ByRef objTransaction() As DbTransaction _
                              , ByRef objCommand As DbCommand() _
                              , ByRef strUpdate As String _
                              , ByRef strInsert As String) As Boolean

        ' For each command, the update runs first and the insert only if the update touched no
        ' rows; success requires exactly one affected row, so an update that matches two rows
        ' counts as a failure.
        Dim bolResult As Boolean = True
        For intTCount As Integer = 0 To objTransaction.Length - 1

            Try
                'バーコード設計マスタを更新
                objCommand(intTCount).CommandText = strUpdate
                Dim intResultCount As Integer = objCommand(intTCount).ExecuteNonQuery()
                ' Zero affected rows means no row exists for the key yet, so the insert runs.
                If intResultCount < 1 Then
                    '見つからなかった場合　新規に追加
                    objCommand(intTCount).CommandText = strInsert
                    intResultCount = objCommand(intTCount).ExecuteNonQuery()
                End If

                ' An insert result other than 1 fails the same way an update result above 1 does.
                bolResult = intResultCount = 1
                If bolResult = False Then
                    Me.ShowErrorBox(AppGlobal.User, "バーコード設定を更新できませんでした。" _
                                    , Nothing, objCommand(intTCount))
                    Exit For
                End If

            Catch ex As MessageDialogErrorException
                ' MessageDialogErrorException is caught before the general Exception, so it gets
                ' its own message; both pass the command to the error box.
                Me.ShowErrorBox(AppGlobal.User, "バーコード設定の更新中にエラーが発生しました。" _
                                , ex, objCommand(intTCount))
                bolResult = False
            Catch ex As Exception
                Me.ShowErrorBox(AppGlobal.User, "更新中にエラーが発生しました。" _
                                , ex, objCommand(intTCount))
                bolResult = False
            End Try
            ' Stops at the first failure, and the caller then rolls back every transaction.
            If bolResult = False Then Exit For

        Next

        Return bolResult

    End Function

    ''' <summary>
    ''' 項目の編集エリアを作成する
    ''' </summary>
    ''' <remarks></remarks>
    Private Function showItems() As Boolean

        ' Cursor handling runs only when the form was enabled on entry, as after a save; on the
        ' first load the form is already disabled and Form_Shown restores it.
        Dim bolEnabled As Boolean = Me.Enabled
        If bolEnabled = True Then
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        End If

        ' All slots are reset and the list is rebuilt with every named item before the saved rows
        ' are applied.
        For intICount As Integer = 0 To Me.mSaveItems.Length - 1
            Me.mSaveItems(intICount).Clear()
        Next
        Me.ChkIrregular.Checked = False
        Me.TxtIrregular.Text = String.Empty
        Me.LstItem.Items.Clear()

        'エリア作成
        For inDICount As Integer = 0 To Me.LIST_ITEM_NAME.Length - 1
            ' The empty-named irregular entry is never added to the list.
            If Me.LIST_ITEM_NAME(inDICount).Length > 0 Then
                Dim biItem As New BarcodeItem
                biItem.IsSet = True
                biItem.Code = Me.LIST_ITEM_CODE(inDICount)
                biItem.Name = Me.LIST_ITEM_NAME(inDICount)
                biItem.Format = Me.LIST_ITEM_DEFAULT_FORMAT(inDICount)
                Me.LstItem.Items.Add(biItem)
            End If
        Next
        Me.LstItem.SelectedIndex = -1

        Dim bolResult As Boolean = True
        Dim bolExcept As Boolean = False
        Dim intExcept As Integer = 0

        Dim intCode As Integer
        Dim strFormat As String
        Dim intPosition As Integer
        Dim intFind As Integer

        ' Sorting by DataI, then CodeI, means rows are met in saved order, so slots fill in that
        ' order.
        Dim strSQL As String = "SELECT [CodeI]AS[コード]," & _
                                      "[DataS]AS[書式]," & _
                                      "[DataI]AS[設定順] " & _
                                "FROM [バーコード設計マスタ] " & _
                               "ORDER BY [DataI]ASC,[CodeI]ASC;"

        Dim dtbDB As DataTable = Nothing
        Try

            dtbDB = AppGlobal.DB.GetDataTable(strSQL)
            Dim intSCount As Integer = 0
            For intRCount As Integer = 0 To dtbDB.Rows.Count - 1
                intCode = Me.GetInteger(dtbDB.Rows(intRCount)("コード"))
                strFormat = Me.GetString(dtbDB.Rows(intRCount)("書式"))
                intPosition = Me.GetInteger(dtbDB.Rows(intRCount)("設定順"))

                intFind = -1
                ' Placed items are removed from the list, so a second row with the same code finds
                ' nothing and is not placed again.
                For intILCount As Integer = 0 To Me.LstItem.Items.Count - 1
                    If CType(Me.LstItem.Items(intILCount), BarcodeItem).Code = intCode Then
                        intFind = intILCount
                        Exit For
                    End If
                Next

                ' At most seven rows are placed, and only rows with an order value whose code is
                ' still in the list; the irregular code is never listed, so it never takes a slot.
                If intSCount < Me.mSaveItems.Length AndAlso (intPosition <> Integer.MinValue And intFind >= 0) Then
                    Me.mSaveItems(intSCount).Code = intCode
                    Me.mSaveItems(intSCount).Name = CType(Me.LstItem.Items(intFind), BarcodeItem).Name
                    Me.mSaveItems(intSCount).Format = strFormat
                    Me.mSaveItems(intSCount).IsSet = True
                    intSCount += 1
                    Me.LstItem.Items.RemoveAt(intFind)
                End If

                ' The irregular row only sets the checkbox state and width; its width is the
                ' length of its stored format.
                If intCode = Me.IRREGULAR_ITEM_CODE Then
                    bolExcept = intPosition <> Integer.MinValue
                    intExcept = strFormat.Length
                End If


            Next

        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            bolResult = False

        Finally

            If dtbDB IsNot Nothing Then
                dtbDB.Dispose()
                dtbDB = Nothing

            End If
        End Try

        ' After a read error, saving is disabled and the slots are emptied; the panels are not
        ' redrawn here.
        If bolResult = False Then
            Me.BtnSet.Enabled = False
            Me.ChkIrregular.Checked = False
            ' The fixed bound 0 to 6 matches SAVE_ITEM_MAX of 7.
            For intSCount As Integer = 0 To 6
                Me.mSaveItems(intSCount).Clear()
            Next
        End If

        If bolResult = True Then
            Dim strCName As String
            For intPCount As Integer = 0 To Me.mSaveItems.Length - 1
                strCName = "PnlItem" & (intPCount + 1).ToString()
                Call Me.mSaveItems(intPCount).SetPanel(CType(Me.Controls(strCName), Panel))
            Next
            ' The total must be shown before setIrregularBarcodeControl runs, because a width of 0
            ' or less makes it copy LblSum into the irregular box.
            Me.setShowSumPlace()
            Me.setIrregularBarcodeControl(bolExcept, intExcept)
        End If

        If bolEnabled Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Me.Enabled = True
        End If

        Return bolResult

    End Function

    ''' <summary>
    ''' 例外的なバーコードのコントロールを設定する
    ''' </summary>
    ''' <param name="bolUse">
    ''' 使用[True] 使用しない[False]
    ''' </param>
    ''' <param name="intPlace">桁数</param>
    ''' <remarks></remarks>
    Private Sub setIrregularBarcodeControl(ByRef bolUse As Boolean _
                                   , ByRef intPlace As Integer)

        ' Checked, panel visibility and the width text all follow bolUse, and the width box is
        ' always cleared first.
        Me.ChkIrregular.Checked = bolUse
        Me.PnlIrregular.Visible = bolUse
        Me.TxtIrregular.Text = String.Empty
        If bolUse Then
            ' A width below 1, including the MinValue passed by the handlers, prefills the box
            ' with the total shown in LblSum, if there is one.
            If intPlace < 1 Then
                '表示されている合計桁数
                If Me.LblSum.Text.Length > 0 Then Me.TxtIrregular.Text = Me.LblSum.Text
            Else
                Me.TxtIrregular.Text = intPlace.ToString()
            End If
        End If

    End Sub

    ''' <summary>
    ''' 桁数の設定を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setShowSumPlace()

        '桁数
        Me.LblSum.Text = String.Empty
        ' The TextChanged handlers can fire while Form_Load is still creating the slots, since
        ' SetPanel writes to the text boxes, so a missing array or element ends the method.
        If Me.mSaveItems Is Nothing Then Exit Sub
        For inPCount As Integer = 0 To mSaveItems.Length - 1
            If Me.mSaveItems(inPCount) Is Nothing Then Exit Sub '項目を表示するために必要な数値が揃っていない場合、処理を終了する
        Next

        ' -1 means no total to show; only set slots are added, so widths of 3 and 5 show 8.
        Dim intTotalPlace As Integer = -1
        For inPCount As Integer = 0 To 6
            Dim pnlPanel As Panel = CType(Me.Controls("PnlItem" & (inPCount + 1).ToString()), Panel)
            ' The width box is looked up by the same PnlItemN and TxtItemN name pattern that
            ' BtnSet_Click uses.
            Dim txtPlace As TextBox = CType(pnlPanel.Controls("TxtItem" & (inPCount + 1).ToString()), TextBox)
            ' Unset slots add nothing, even if their box still holds a number.
            If Me.mSaveItems(inPCount).IsSet Then
                Dim intCountLength As Integer = Integer.MinValue
                If AppGlobal.Format.TryParseInteger(txtPlace.Text.Trim(), intCountLength) = False Then
                    intCountLength = Integer.MinValue
                End If
                ' A blank or non-numeric width in a set slot parses to MinValue, which blanks the
                ' total instead of showing a partial sum.
                If intCountLength < 0 Then
                    '桁数入力欄に異常な値が入力されている場合、処理を終了する
                    intTotalPlace = -1
                    Exit For
                End If
                ' The first valid set slot moves the total from -1 to 0 before adding, so a single
                ' width of 0 still shows "0".
                If intTotalPlace < 0 Then intTotalPlace = 0

                ' Adds this slot's width to the running total.
                intTotalPlace += intCountLength
            End If
        Next

        '桁数の表示
        If intTotalPlace >= 0 Then Me.LblSum.Text = intTotalPlace.ToString()

    End Sub

#End Region


End Class
