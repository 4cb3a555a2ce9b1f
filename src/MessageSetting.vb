Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' Keeps one MessageValue per MessageID in mMessages. CreateData builds them from the built-in
''' tables in the get functions and then lets each one read the message table. Show, StackShow and
''' DoEffectOnly look a message up by ID and fill its bracketed keys with the caller's values. They
''' then show it as a dialog, a status label or a memo, or only return the text. Stack collects
''' finished lines in mTextStack for the next StackShow, and every display path clears that stack
''' whether or not it used it.
''' </summary>
Public Class MessageSetting
    'メッセージ保有クラス群
    Private mMessages As System.Collections.ArrayList = Nothing
    '置換用変数テキスト
    Private mTextStack As System.Collections.ArrayList = Nothing
    'ID先頭
    Private Const ID_MIN_PERSON As Short = 0
    ''' <summary>
    ''' IDs are grouped in bands of 1000 that start at these values. The range checks in every get
    ''' function depend on them.
    ''' </summary>
    Private Const ID_MIN_SEARCH As Short = 1000
    ''' <summary>
    ''' getEditShowKind, getEditIcon and getEditBox lock messages only in this band and for the
    ''' memo. Locking any other message there needs a range block for its band in the function
    ''' concerned.
    ''' </summary>
    Private Const ID_MIN_ACCEPT As Short = 2000
    ''' <summary>
    ''' Every print ID listed in getEditableLevel is an empty case, so all print messages get the
    ''' lock level and none of them appear in GetEditList.
    ''' </summary>
    Private Const ID_MIN_PRINT As Short = 3000
    ''' <summary>
    ''' This is the last band checked. An ID of 5000 or more, or below zero, matches no block in any
    ''' table, so it is built with empty text, no name and the NONE kind.
    ''' </summary>
    Private Const ID_MIN_OTHER As Short = 4000
    Private Const ID_STEP As Short = 1000
    ''' <summary>
    ''' Build-time keys are replaced once in CreateData from system settings, and are never passed
    ''' through getReplaceKey.
    ''' </summary>
    Public Const KEYFIX新住所地 As String = "新住所地"
    ''' <summary>
    ''' Both build-time values are read again by setSystemSetting at the start of every CreateData
    ''' call. A changed prefecture name or name row therefore takes effect only when the catalogue
    ''' is rebuilt.
    ''' </summary>
    Public Const KEYFIX県 As String = "県"
    ''' <summary>
    ''' Runtime keys are replaced at display time with the caller's strValue1 and strValue2, in the
    ''' order getReplaceKey lists them.
    ''' </summary>
    Public Const KEY受付場所 As String = "[受付場所]"
    ''' <summary>
    ''' Only PERSONINF再転入回復日あり lists this key, and its built-in kind is STATUSBAR. With that kind,
    ''' the first value the caller passes ends up on an accept form's status label rather than in a
    ''' box.
    ''' </summary>
    Public Const KEY再転入回復日 As String = "[再転入回復日]"
    ''' <summary>
    ''' The most widely shared runtime key, used in the search, accept, print and other bands. Every
    ''' ID that lists it lists it alone, so the field name is always passed as the first value.
    ''' </summary>
    Public Const KEY項目名 As String = "[項目名]"
    ''' <summary>
    ''' Used by SEARCHINF抽出件数過多 and ACCEPTINF世帯一括件数過多. In both it is the only key, and the literal
    ''' puts a space on each side of it.
    ''' </summary>
    Public Const KEY表示件数 As String = "[表示件数]"
    ''' <summary>
    ''' The closing bracket keeps this key from matching inside KEY処理日名, because "[処理日]" does not
    ''' contain "[処理]". A text could hold both keys without one replacement spoiling the other.
    ''' </summary>
    Public Const KEY処理名 As String = "[処理]"
    ''' <summary>
    ''' Every ID that lists this key lists it alone, so callers pass the date label as strValue1. In
    ''' ACCEPTINF受付日未指定 and ACCEPTQUS本日外受付 it starts the text, so an empty value leaves the sentence
    ''' starting with the next word.
    ''' </summary>
    Public Const KEY処理日名 As String = "[処理日]"
    ''' <summary>
    ''' Three OTHER-band messages use this key as their only one: the update confirmation, the
    ''' update notice and the no-data notice. The system-date notice between them has no key.
    ''' </summary>
    Public Const KEY統計時刻 As String = "[統計時刻]"
    ''' <summary>
    ''' This is only ever the second key, after KEY処理名, so the F3 label arrives in strValue2. With a
    ''' one-value overload, String.Empty replaces it and the label simply vanishes from the text.
    ''' </summary>
    Public Const KEYF3クリア As String = "[F3クリア]"
    ''' <summary>
    ''' Used only by OTHERQUS画面消去確認F4, in the same second position as the F3 key. The F4 label
    ''' therefore also comes from strValue2.
    ''' </summary>
    Public Const KEYF4クリア As String = "[F4クリア]"
    '----------------------------------------------------------------------
    'メッセージの編集
    '----------------------------------------------------------------------
    '変換用キーに代わる値名称密結合
    Private mVALUEFIX県 As String
    ''' <summary>
    ''' This value is set only by setSystemSetting. Until CreateData runs it is empty, but it is
    ''' used only inside CreateData.
    ''' </summary>
    Private mVALUEFIX新住所地 As String
    '----------------------------------------------------------------------
    '編集不可レベル情報
    '----------------------------------------------------------------------
    Private Const EDIT_LOCK_LEVEL As Integer = 2147483647
    '----------------------------------------------------------------------
    'コンストラクタ
    '----------------------------------------------------------------------
    Public Sub New()
        ' No messages exist until CreateData runs. Every lookup before that returns Nothing, so
        ' Show returns True and shows nothing.
        mMessages = New System.Collections.ArrayList
        ' Both build-time values start empty and are filled by setSystemSetting at the top of
        ' CreateData, before any default text is passed through Replace.
        mVALUEFIX県 = String.Empty
        mVALUEFIX新住所地 = String.Empty
        ' The stack list is created lazily by Stack. StackClear, Dispose and showMessage each test
        ' it for Nothing before touching it.
        mTextStack = Nothing
    End Sub
    '----------------------------------------------------------------------
    '常用メッセージを作成する
    '----------------------------------------------------------------------
    Public Sub CreateData()
        Dim objMessage As MessageValue
        ' intID is typed as the enum so each value that For Each takes from Enum.GetValues can go
        ' straight to the get functions. Option Strict Off allows that implicit conversion from
        ' Object.
        Dim intID As MessageID
        Dim strText As String
        ' One table read serves the whole build. The same DataTable is handed to every
        ' MessageValue created in the loop, and it is disposed only after the last one.
        Dim DBTable1 As DataTable
        Dim strSQLOrder As String
        Dim strKeyFix() As String
        Dim i As Integer
        'システム設定の取得
        setSystemSetting()
        'メッセージマスタのデータを作る
        DBTable1 = Nothing
        ' Both the DB object and its created state are checked. Without a usable database the
        ' table stays Nothing, and no GetValue call is made for any message.
        If AppGlobal.DB IsNot Nothing Then
            If AppGlobal.DB.IsCreated() Then
                ' If reading the table fails, DBTable1 stays Nothing and every message keeps its
                ' built-in values.
                Try
                    'メッセージマスタの読込用文字列
                    strSQLOrder = "SELECT * FROM [メッセージマスタ]" & _
                        " ORDER BY [ID]ASC,[画面種別]ASC;"
                    'メッセージマスタからデータを取得する
                    DBTable1 = AppGlobal.DB.GetDataTable(strSQLOrder)
                Catch ex As Exception
                    '理由不明
                End Try
            End If
        End If

        '常用メッセージのゾーンを完全初期化
        If mMessages Is Nothing Then mMessages = New System.Collections.ArrayList
        ' The list is rebuilt from scratch, with one entry per MessageID value in enum order.
        ' Calling CreateData again drops all earlier entries, including any runtime changes to
        ' them.
        mMessages.Clear()
        '編集対象とする項目を順に登録する
        For Each intID In [Enum].GetValues(GetType(MessageID))
            'メッセージ生成準備
            strText = getDefaultText(intID)
            '一部書き換え
            strKeyFix = getReplaceFixKey(intID)
            ' Fixed keys are replaced once, while the catalogue is built, and only in the built-in
            ' default text. Text that GetValue loads from the table afterwards is not passed
            ' through this replacement. Every occurrence is replaced, so the single character "県"
            ' changes wherever it appears in that default text.
            For i = 0 To strKeyFix.Length - 1
                ' String.Equals(String) compares ordinally, so only the exact key triggers this
                ' branch. Example: PERSONINF書類呈示引続居住証明 gets the array {"県"}. This branch then runs
                ' once and turns all three 県 in its default text into the value chosen by
                ' setSystemSetting.
                If strKeyFix(i).Equals(KEYFIX県) = True Then
                    '県名変換
                    strText = strText.Replace(KEYFIX県, mVALUEFIX県)
                End If
                ' Only PERSONINF新住所地未登録 reaches this branch. If the name lookup found nothing,
                ' mVALUEFIX新住所地 equals the key itself, so this Replace leaves the text exactly as
                ' it was.
                If strKeyFix(i).Equals(KEYFIX新住所地) = True Then
                    '新住所地
                    strText = strText.Replace(KEYFIX新住所地, mVALUEFIX新住所地)
                End If
            Next
            ' The array is rebuilt for every ID, so it is cleared before the next pass.
            strKeyFix = Nothing
            'メッセージインスタンスを生成
            objMessage = New MessageValue(intID, getName(intID), _
                strText, getDefaultShowKind(intID), _
                getExplanation(intID), _
                getEditableLevel(intID), getEditShowKind(intID), _
                getEditText(intID), getEditIcon(intID), _
                True, True, getEditBox(intID))
            'テーブル取得前に、
            If DBTable1 IsNot Nothing Then
                '必要な場合
                Try
                    'テーブルから取得する
                    objMessage.GetValue(DBTable1)
                Catch ex As Exception
                End Try
            End If
            '登録
            mMessages.Add(objMessage)
        Next
        ' The table is used only while building, so it is released after the loop.
        If DBTable1 IsNot Nothing Then
            ' Dispose runs only when the read succeeded. When the read threw, DBTable1 is still
            ' Nothing here, so there is nothing to release.
            DBTable1.Dispose()
            DBTable1 = Nothing
        End If
    End Sub
    '----------------------------------------------------------------------
    '常用メッセージを解放する
    '----------------------------------------------------------------------
    Public Sub Dispose()
        'テキストスタックを解放
        If mTextStack IsNot Nothing Then mTextStack.Clear()
        ' After Dispose both lists are Nothing. Show then returns True without displaying anything
        ' until CreateData runs again, and Stack creates a new stack on first use.
        mTextStack = Nothing
        'メッセージ情報群を解放
        If mMessages IsNot Nothing Then mMessages.Clear()
        ' CreateData re-creates the list when it finds Nothing, so the same object can be rebuilt
        ' after Dispose and used again.
        mMessages = Nothing
    End Sub
    '----------------------------------------------------------------------
    'メッセージを表示せずにメッセージ文字列を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...メッセージ文字列
    '----------------------------------------------------------------------
    Public Overloads Function DoEffectOnly(ByRef intID As MessageID) As String
        ' Nothing is added, and String.Empty is passed for both values. Any runtime key in the
        ' message is therefore removed from the returned text rather than left in brackets.
        Return DoEffectOnly(String.Empty, intID, String.Empty, String.Empty)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示せずにメッセージ文字列を返す関数
    '   引数...intID:表示するメッセージのID
    '           strValue:可変メッセージにて使用される変数
    '   戻値...メッセージ文字列
    '----------------------------------------------------------------------
    Public Overloads Function DoEffectOnly(ByRef intID As MessageID, ByRef strValue As String) As String
        ' strValue fills only the first key from getReplaceKey. A second key, as in the F3 and F4
        ' clear confirmations, is replaced with String.Empty and disappears.
        Return DoEffectOnly(String.Empty, intID, strValue, String.Empty)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示せずにメッセージ文字列を返す関数
    '   引数...intID:表示するメッセージのID
    '           strValue1:可変メッセージにて使用される変数１
    '           strValue2:可変メッセージにて使用される変数２
    '   戻値...メッセージ文字列
    '----------------------------------------------------------------------
    Public Overloads Function DoEffectOnly(ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String) As String
        ' Example: SEARCHINF受付場所受付不可開票区 with "本庁" and "受付" returns "本庁 で受付を行うことはできません。". The first
        ' key takes the first value, and the built-in text is assumed.
        Return DoEffectOnly(String.Empty, intID, strValue1, strValue2)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示せずにメッセージ文字列を返す関数
    '   引数...strMessageAdd:メッセージの後ろに追加する語句
    '           intID:表示するメッセージのID
    '   戻値...メッセージ文字列
    '----------------------------------------------------------------------
    Public Overloads Function DoEffectOnly(ByRef strMessageAdd As String, ByRef intID As MessageID) As String
        ' Overload resolution separates this form from the (intID, strValue) one by the type of
        ' the first argument. A String first picks this form, and a MessageID first picks the
        ' other.
        Return DoEffectOnly(strMessageAdd, intID, String.Empty, String.Empty)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示せずにメッセージ文字列を返す関数
    '   引数...strMessageAdd:メッセージの後ろに追加する語句
    '           intID:表示するメッセージのID
    '           strValue1:可変メッセージにて使用される変数１
    '           strValue2:可変メッセージにて使用される変数２
    '   戻値...メッセージ文字列
    '----------------------------------------------------------------------
    Public Overloads Function DoEffectOnly(ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String) As String
        ' The stack is cleared first, so anything stacked earlier is dropped and never becomes
        ' part of the returned text. No prefix is supported: the prefix argument of getMessageText
        ' is always String.Empty here.
        Dim strText As String
        ' Unlike showMessage, only the stored kind is checked here, and only NONE is special.
        ' STATUSBAR and every box kind all just return the text, and no dialog, label or memo is
        ' touched.
        Dim MESSAGE_TEXT As MessageValue
        'テキストスタックを解放
        StackClear()
        'メッセージ情報を取得
        MESSAGE_TEXT = getFromID(intID)
        ' An unknown ID, or a list that has not been built, returns an empty string with no flash
        ' or sound.
        If MESSAGE_TEXT Is Nothing Then Return String.Empty
        '表示選択
        If MESSAGE_TEXT.ShowKind = MessageShowKind.NONE Then
            ' A hidden message returns an empty string and also skips the flash and sound.
            MESSAGE_TEXT = Nothing
            Return String.Empty
        End If
        With MESSAGE_TEXT
            '文字列生成
            strText = getMessageText(MESSAGE_TEXT, strValue1, strValue2, String.Empty, strMessageAdd)
            ' The returned text is one line: "↓" and every CR/LF form become a single space each.
            ' Example: "A↓B" returns "A B".
            strText = strText.Replace("↓", " ")
            ' vbCrLf is replaced before vbCr and vbLf. In the other order a CR-LF pair would
            ' become two spaces. Example: "A" & vbCrLf & "B" returns "A B".
            strText = strText.Replace(vbCrLf, " ")
            strText = strText.Replace(vbCr, " ")
            strText = strText.Replace(vbLf, " ")
            '背面点滅---------------------------------------------
            '物理メッセージへ代入する場合は以下を使用、いったん文字列に
            MessageEffector.BackFlash(.BackFlashCount, .BackFlashTime, .BackFlashColor1, .BackFlashColor2, False)
            'サウンド再生用
            MessageEffector.PlaySound(.SoundKind, .SoundLocation)
        End With
        ' The flash and sound have already been started when the text is returned. A caller that
        ' wants only the string still triggers both effects for any message that is not hidden.
        Return strText
    End Function
    '----------------------------------------------------------------------
    '編集可能なレベルを持つメッセージを返す関数
    '   戻値...Collection.ArrayList:編集可能なMessageオブジェクトを
    '           収めたArrayList
    '----------------------------------------------------------------------
    Public Function GetEditList() As System.Collections.ArrayList
        ' A new list is made on each call, so a caller that adds to or removes from it does not
        ' change the membership of mMessages.
        Dim Result As New System.Collections.ArrayList
        Dim intL As Integer
        ' If the catalogue has not been built or has been disposed, an empty list is returned
        ' rather than Nothing.
        If mMessages IsNot Nothing Then
            With mMessages
                Dim Value As MessageValue
                For intL = 0 To .Count - 1
                    ' Entries are visited in catalogue order, which is the order CreateData added
                    ' them, so the edit list keeps that same order.
                    Value = CType(mMessages.Item(intL), MessageValue)
                    ' AppGlobal.User must be set before this is called, because its level is read
                    ' for every message.
                    If AppGlobal.User.Level >= Value.EditLevel Then
                        'ユーザーレベルが設定レベル以上なら追加
                        Result.Add(Value)
                    End If
                Next
            End With
        End If
        ' An empty list can mean either that no catalogue is built or that the user's level is
        ' below every message's edit level. The caller cannot tell these two cases apart from the
        ' result.
        Return Result
    End Function
    '----------------------------------------------------------------------
    '与えられた数が色コードとして適切ならTrueを返す関数
    '   引数...intRRGGBB:検査する値
    '   戻値...Boolean:使用できる値ならTrue
    '----------------------------------------------------------------------
    Public Function IsColor(ByRef intRRGGBB As Integer) As Boolean
        ' The range is 0 to &HFFFFFF inclusive, which is the 24-bit RRGGBB range. Negative values,
        ' such as an unset -1, fail the check, and so does anything with alpha bits.
        If intRRGGBB >= 0 And intRRGGBB <= &HFFFFFF Then
            ' Example: &H00FF00 (65280) passes. -1 and &H1000000 (16777216) both fail, so a colour
            ' with any bit above the low 24 set is rejected.
            Return True
        Else
            Return False
        End If
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID: 表示するメッセージのID
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef intID As MessageID) As Boolean
        ' Every Show overload funnels into the seven-argument form, with String.Empty for parts it
        ' omits and False for the focus flag. An omitted placeholder value therefore removes its
        ' key from the text.
        Return Show(frmOwner, String.Empty, String.Empty, intID, String.Empty, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd:メッセージの後ろに追加する語句
    '           intID: 表示するメッセージのID
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef strMessageAdd As String, ByRef intID As MessageID) As Boolean
        ' A single extra phrase is passed as the second add, so it is appended after the message
        ' text, never put in front of it.
        Return Show(frmOwner, String.Empty, strMessageAdd, intID, String.Empty, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd1:メッセージの前に追加する語句
    '           strMessageAdd2:メッセージの後ろに追加する語句
    '           intID: 表示するメッセージのID
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef strMessageAdd1 As String, ByRef strMessageAdd2 As String, ByRef intID As MessageID) As Boolean
        ' Both phrases come before intID here, while the placeholder values in other overloads
        ' come after it. Show(f, "a", "b", id) puts "a" before and "b" after the text, and fills
        ' no placeholder.
        Return Show(frmOwner, strMessageAdd1, strMessageAdd2, intID, String.Empty, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID: 表示するメッセージのID
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef bolNoFocus As Boolean) As Boolean
        ' Example: on an accept form, Show(f, OTHERQUS編集破棄, False) still passes True to
        ' SetButtonDefault. The built-in Yes/No kind of that message overrides the flag there.
        Return Show(frmOwner, String.Empty, String.Empty, intID, String.Empty, String.Empty, bolNoFocus)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID: 表示するメッセージのID
    '           strValue:文字列
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef strValue As String) As Boolean
        ' Example: Show(f, OTHERQUS画面消去確認F3, "受付") gives "受付を行っていません。↓を実行しますか？". The F3 key is
        ' replaced with an empty string.
        Return Show(frmOwner, String.Empty, String.Empty, intID, strValue, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd:メッセージの後ろに追加する語句
    '           intID: 表示するメッセージのID
    '           strValue:文字列
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue As String) As Boolean
        ' Example: Show(f, "（要確認）", ACCEPTINF項目未入力, "氏名") builds "氏名を入力してください。（要確認）" from the
        ' built-in text.
        Return Show(frmOwner, String.Empty, strMessageAdd, intID, strValue, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID: 表示するメッセージのID
    '           strValue1:文字列
    '           strValue2:文字列
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String) As Boolean
        ' Example: Show(f, OTHERQUS画面消去確認F4, "受付", "F4クリア") fills both keys and gives
        ' "受付を行っていません。↓F4クリアを実行しますか？".
        Return Show(frmOwner, String.Empty, String.Empty, intID, strValue1, strValue2, False)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd:メッセージの後ろに追加する語句
    '           intID: 表示するメッセージのID
    '           strValue1:文字列
    '           strValue2:文字列
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String) As Boolean
        ' The suffix is appended only after the placeholders are replaced, so any bracketed key
        ' inside the suffix is shown literally and never filled.
        Return Show(frmOwner, String.Empty, strMessageAdd, intID, strValue1, strValue2, False)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID: 表示するメッセージのID
    '           strValue:文字列
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef strValue As String, ByRef bolNoFocus As Boolean) As Boolean
        ' Only the first key is filled. A second key is removed, and the focus flag is subject to
        ' the same overrides as in the other focus overloads.
        Return Show(frmOwner, String.Empty, String.Empty, intID, strValue, String.Empty, bolNoFocus)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID: 表示するメッセージのID
    '           strValue1:文字列
    '           strValue2:文字列
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String, ByRef bolNoFocus As Boolean) As Boolean
        ' Both values and the focus flag are passed through unchanged; no prefix or suffix is
        ' added.
        Return Show(frmOwner, String.Empty, String.Empty, intID, strValue1, strValue2, bolNoFocus)
    End Function
    '----------------------------------------------------------------------
    'メッセージを表示してユーザーの選択結果を返す関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd1:メッセージの前に追加する語句
    '           strMessageAdd2:メッセージの後ろに追加する語句
    '           intID: 表示するメッセージのID
    '           strValue1:文字列
    '           strValue2:文字列
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Public Overloads Function Show(ByRef frmOwner As FormBasis, ByRef strMessageAdd1 As String, ByRef strMessageAdd2 As String, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String, ByRef bolNoFocus As Boolean) As Boolean
        ' Argument order differs here. strMessageAdd1 goes before the text and strMessageAdd2
        ' after it, and the stack is never used.
        Return showMessage(frmOwner, intID, strValue1, strValue2, bolNoFocus, strMessageAdd1, strMessageAdd2, False)
    End Function
    '----------------------------------------------------------------------
    '与えられた変数なしメッセージIDをスタックへ積む関数
    '   引数...intID:スタックへ積むメッセージ番号
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Sub Stack(ByRef intID As MessageID)
        ' A stacked line is built now, from the message's current text and the values given now. A
        ' later CreateData or table change does not alter a line already on the stack.
        Stack(String.Empty, intID, String.Empty, String.Empty)
    End Sub
    '----------------------------------------------------------------------
    '与えられた変数なしメッセージIDをスタックへ積む関数
    '   引数...strMessageAdd:メッセージの後ろに追加する語句
    '           intID:スタックへ積むメッセージ番号
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Sub Stack(ByRef strMessageAdd As String, ByRef intID As MessageID)
        ' The phrase becomes part of the stored line, after that message's own text, before the
        ' line joins the others.
        Stack(strMessageAdd, intID, String.Empty, String.Empty)
    End Sub
    '----------------------------------------------------------------------
    '与えられた変数入りメッセージIDをスタックへ積む関数
    '   引数...intID:スタックへ積むメッセージ番号
    '           strValue1:可変メッセージにて使用される変数１
    '           strValue2:可変メッセージにて使用される変数２
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Sub Stack(ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String)
        ' Example: Stack(ACCEPTINF項目未入力, "氏名", "") stores "氏名を入力してください。". The second value is
        ' ignored because the message lists only one key.
        Stack(String.Empty, intID, strValue1, strValue2)
    End Sub
    '----------------------------------------------------------------------
    '与えられた変数入りメッセージIDをスタックへ積む関数
    '   引数...intID:スタックへ積むメッセージ番号
    '           strValue:可変メッセージにて使用される変数
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Sub Stack(ByRef intID As MessageID, ByRef strValue As String)
        ' The single value fills the first key, and String.Empty removes a second key if the
        ' message has one.
        Stack(String.Empty, intID, strValue, String.Empty)
    End Sub
    '----------------------------------------------------------------------
    '与えられた変数入りメッセージIDをスタックへ積む関数
    '   引数...strMessageAdd:メッセージの後ろに追加する語句
    '           intID:スタックへ積むメッセージ番号
    '           strValue:可変メッセージにて使用される変数
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Sub Stack(ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue As String)
        ' The value fills the first key and the phrase is appended after the text, as in the
        ' four-argument form.
        Stack(strMessageAdd, intID, strValue, String.Empty)
    End Sub
    '----------------------------------------------------------------------
    '与えられた変数入りメッセージIDをスタックへ積む関数
    '   引数...strMessageAdd:メッセージの後ろに追加する語句
    '           intID:スタックへ積むメッセージ番号
    '           strValue1:可変メッセージにて使用される変数１
    '           strValue2:可変メッセージにて使用される変数２
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Sub Stack(ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String)
        ' The stored string keeps its ↓ markers, unlike the result of DoEffectOnly. showMessage
        ' later joins stacked strings with further ↓ markers. For PERSONINFメモ the stored line is
        ' just strValue1.
        Dim MESSAGE_TEXT As MessageValue
        '文字列取得
        MESSAGE_TEXT = getFromID(intID)
        ' An unknown ID adds nothing. A message stored as hidden is still stacked, and the stack
        ' is created on first use after Dispose. The stacked line has its placeholders replaced
        ' and the suffix added, but no prefix.
        If MESSAGE_TEXT Is Nothing Then Exit Sub
        '念のため
        If mTextStack Is Nothing Then mTextStack = New System.Collections.ArrayList
        '追加
        mTextStack.Add(getMessageText(MESSAGE_TEXT, strValue1, strValue2, String.Empty, strMessageAdd))
    End Sub
    '----------------------------------------------------------------------
    'スタックを全て消去する
    '   引数...なし
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Sub StackClear()
        ' This keeps the list object, so later Stack calls reuse it.
        If mTextStack IsNot Nothing Then mTextStack.Clear()
    End Sub
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID:表示するメッセージのID
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef intID As MessageID) As Boolean
        ' Example: after Stack(ACCEPTINF選挙未選択) and Stack(ACCEPTINF受付日未指定, "受付日"), StackShow(f,
        ' SEARCHINF条件未設定) builds "選挙を選択してください。↓受付日入力欄が指定されていません。↓検索条件を入力してください。" with the built-in
        ' texts.
        Return StackShow(frmOwner, String.Empty, intID, String.Empty, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd:メッセージの後ろに追加する語句
    '           intID:表示するメッセージのID
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef strMessageAdd As String, ByRef intID As MessageID) As Boolean
        ' The suffix is added to this message's own text first, and the stacked lines are put in
        ' front afterwards. Stack "A" with text "B" and suffix "X" gives "A↓BX".
        Return StackShow(frmOwner, strMessageAdd, intID, String.Empty, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID:表示するメッセージのID
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef bolNoFocus As Boolean) As Boolean
        ' If this message is unknown or hidden, showMessage clears the stack without showing it,
        ' so the stacked lines are lost.
        Return StackShow(frmOwner, String.Empty, intID, String.Empty, String.Empty, bolNoFocus)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID:表示するメッセージのID
    '           strValue: 変数
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef strValue As String) As Boolean
        ' The value fills only the first key of this message. Stacked lines already had their keys
        ' filled when they were pushed.
        Return StackShow(frmOwner, String.Empty, intID, strValue, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd:メッセージの後ろに追加する語句
    '           intID:表示するメッセージのID
    '           strValue: 変数
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue As String) As Boolean
        ' Same as the four-argument form plus a suffix after this message's text.
        Return StackShow(frmOwner, strMessageAdd, intID, strValue, String.Empty, False)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID:表示するメッセージのID
    '           strValue1: 変数
    '           strValue2: 変数
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String) As Boolean
        ' Both values apply only to this message. Each stacked line keeps the values it was built
        ' with.
        Return StackShow(frmOwner, String.Empty, intID, strValue1, strValue2, False)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd:メッセージの後ろに追加する語句
    '           intID:表示するメッセージのID
    '           strValue1: 変数
    '           strValue2: 変数
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String) As Boolean
        ' Suffix and both values apply to this message only. The stack contents are joined in
        ' front unchanged.
        Return StackShow(frmOwner, strMessageAdd, intID, strValue1, strValue2, False)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           intID:表示するメッセージのID
    '           strValue: 変数
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef strValue As String, ByRef bolNoFocus As Boolean) As Boolean
        ' One value and the focus flag. The flag is overridden for Yes/No kinds on an accept form,
        ' exactly as with Show.
        Return StackShow(frmOwner, String.Empty, intID, strValue, String.Empty, bolNoFocus)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd:メッセージの後ろに追加する語句
    '           intID:表示するメッセージのID
    '           strValue: 変数
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue As String, ByRef bolNoFocus As Boolean) As Boolean
        ' One value, a suffix and the focus flag, passed through with String.Empty for the second
        ' value.
        Return StackShow(frmOwner, strMessageAdd, intID, strValue, String.Empty, bolNoFocus)
    End Function
    '----------------------------------------------------------------------
    '与えられたスタックをメッセージとして表示する関数
    '   引数...frmOwner: 呼び出し元フォーム
    '           strMessageAdd:メッセージの後ろに追加する語句
    '           intID:表示するメッセージのID
    '           strValue1: 変数
    '           strValue2: 変数
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '   戻値...なし
    '----------------------------------------------------------------------
    Public Overloads Function StackShow(ByRef frmOwner As FormBasis, ByRef strMessageAdd As String, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String, ByRef bolNoFocus As Boolean) As Boolean
        ' StackShow supports only a suffix, and it is the only path that puts stacked lines into
        ' the text.
        Return showMessage(frmOwner, intID, strValue1, strValue2, bolNoFocus, String.Empty, strMessageAdd, True)
    End Function
    '----------------------------------------------------------------------
    'IDに対する標準の状態に基づく表示種類を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...MessageShowKind:メッセージ表示種別
    '----------------------------------------------------------------------
    Private Function getDefaultShowKind(ByRef intID As MessageID) As MessageShowKind
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' Each block covers a half-open band of 1000 IDs: person 0–999, search 1000–1999,
            ' accept 2000–2999, print 3000–3999, other 4000–4999. A new ID must sit in the right
            ' band, or it falls through to NONE and is never shown.
            Select Case intID
                ' The memo's built-in kind is BOX_OK, not BOX_YESNO_N, so its default result in
                ' showMessage is True whatever the stored kind becomes.
                Case MessageID.PERSONINFメモ
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF受付済
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF新住所地未登録
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF再転入回復日あり
                    ' Status-bar kind: this text goes to the accept form's label, not to a dialog,
                    ' so nothing asks for an answer.
                    Return MessageShowKind.STATUSBAR
                Case MessageID.PERSONINF書類呈示引続居住証明
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF書類呈示船員南極
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF書類呈示船員南極不在一括
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF属性不一致交付
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF属性不一致受理一般
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF属性不一致受理船員
                    Return MessageShowKind.BOX_OK
                Case MessageID.PERSONINF属性不一致受理南極
                    Return MessageShowKind.BOX_OK
            End Select
        End If
        '検索---------------------------------------------
        If intID >= ID_MIN_SEARCH And intID < ID_MIN_SEARCH + 1000 Then
            Select Case intID
                ' Every search message here is a BOX_OK box except the two SEARCHQUS ones, which
                ' are BOX_YESNO_Y and so also start with a True result.
                Case MessageID.SEARCHINF条件未設定
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF再検索未設定
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF日付不正
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF検索不可画面属性
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF検索不可画面バーコード
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF世帯検索不能
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF世帯検索対象未表示
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF名簿番号入力不正
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF名簿番号入力抜け
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF入力不可項目入力済み
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF抽出件数過多
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF抽出なし
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF抽出なしバーコード
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF抽出なし単身世帯
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF受付可能選挙なし
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF受付可能選挙なし交付
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF受付可能選挙なし受理
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF受付可能選挙なし受理南極
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF受付可能選挙なし受理船員
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF受付可能選挙なし返票
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF受付場所受付不可開票区
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHINF期日前対象者
                    Return MessageShowKind.BOX_OK
                Case MessageID.SEARCHQUS期日前対象者
                    ' The _Y and _N suffixes set the starting answer in showMessage and which
                    ' button gets focus. _N starts at False, and its dialog does not put focus on
                    ' OK.
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.SEARCHINF不在者対象者
                    Return MessageShowKind.BOX_OK
                ' Like the early-voting question above, this starts True, so a hidden copy of it
                ' returns True to the caller.
                Case MessageID.SEARCHQUS不在者対象者
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.SEARCHINFコード桁数不正
                    Return MessageShowKind.BOX_OK
            End Select
        End If
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            Select Case intID
                ' All completion and cancellation notices in this band are BOX_OK. They start
                ' True, and their dialogs hide Cancel.
                Case MessageID.ACCEPTINF受付完了期日前
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了期日前返票
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了当日
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了当日返票
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了不在直接
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了交付
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了一括交付
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了受理
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了一括受理
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了不在返票
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了返戻
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了代理
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了代理更新
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付完了再発行
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消完了
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消完了再発行
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消完了返戻
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消完了交付
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消完了受理
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消完了返票
                    Return MessageShowKind.BOX_OK
                ' The dialog for this kind shows Cancel, and the result starts True until the user
                ' answers.
                Case MessageID.ACCEPTQUS受付実施
                    Return MessageShowKind.BOX_YESNO_Y
                ' The batch issue and batch receipt confirmations start at False. A hidden copy of
                ' either returns False to the caller.
                Case MessageID.ACCEPTQUS受付実施一括交付
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS受付実施一括受理
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                    ' Status-bar kind. getEditShowKind, getEditIcon and getEditBox keep this
                    ' message and ACCEPTQUS取消実施返戻世帯 from being switched to a box.
                    Return MessageShowKind.STATUSBAR
                Case MessageID.ACCEPTQUS拒否実施
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS拒否実施代理
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS取消実施
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS取消実施再発行
                    Return MessageShowKind.BOX_YESNO_N
                ' Of the cancellation confirmations, only this one is _Y, so it alone starts with
                ' a True result.
                Case MessageID.ACCEPTQUS取消実施返戻
                    Return MessageShowKind.BOX_YESNO_Y
                ' STATUSBAR is not BOX_YESNO_N, so showMessage returns the default True for this
                ' message without asking anyone.
                Case MessageID.ACCEPTQUS取消実施返戻世帯
                    Return MessageShowKind.STATUSBAR
                Case MessageID.ACCEPTQUS取消実施交付
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS取消実施受理
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS取消実施返票
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTINF不在対象者
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTQUS不在対象者
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.ACCEPTINF不在対象選挙
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTQUS不在対象選挙
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS不在対象期日前実施
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTINF期日前対象者
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTQUS期日前対象者
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.ACCEPTINF期日前対象選挙
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTQUS期日前対象選挙
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS期日前対象不在実施
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTINF再発行不可
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF再発行不可処理日
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTQUS本日外受付
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTINF本日外受付当日
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTQUS立会人未設定受付
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.ACCEPTQUS代理補助者登録
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.ACCEPTINF選挙未選択
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF不可選挙選択
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF不可選挙選択取消
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF受付日未指定
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF日付入力不正
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF項目未入力
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF項目未指定
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF項目未選択
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF期日前不可端末
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF期日前拒否不可端末
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF当日不可端末
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF当日拒否不可端末
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF当日不可選挙選択
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF拒否不可画面
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF代理登録不可画面
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF代理投票未実行
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF代理投票済未選択
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF代理済投票以外選択
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF返戻理由変更不可
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF返戻日変更不可
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF世帯一括件数過多
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF世帯一括該当なし
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF送付先内容確認
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF送付先内容確認未入力
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消不可画面
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消投票未実行
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消返戻未実行
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消返戻未実行世帯
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消返戻再発行済世帯
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消交付以外
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消受理以外
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消返票以外
                    Return MessageShowKind.BOX_OK
                Case MessageID.ACCEPTINF取消当日以外
                    Return MessageShowKind.BOX_OK
            End Select
        End If
        '印刷---------------------------------------------
        If intID >= ID_MIN_PRINT And intID < ID_MIN_PRINT + 1000 Then
            Select Case intID
                ' Every label print question starts True except PRINTQUSラベル実行宛名異動先, which is _N
                ' and starts False.
                Case MessageID.PRINTQUSラベル実行バーコード
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.PRINTQUSラベル実行宛名施設
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.PRINTQUSラベル実行宛名個人
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.PRINTQUSラベル実行宛名送付先
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.PRINTQUSラベル実行宛名異動先
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.PRINTQUS実行入場券
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.PRINTQUS転用登録再発行日処理日
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.PRINTQUS転用登録再発行日返戻日
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.PRINTINFラベル実行不可画面
                    Return MessageShowKind.BOX_OK
                Case MessageID.PRINTINF宛名施設該当なし
                    Return MessageShowKind.BOX_OK
                Case MessageID.PRINTINF宛名送付先情報なし
                    Return MessageShowKind.BOX_OK
                Case MessageID.PRINTINFバーコード対象未指定
                    Return MessageShowKind.BOX_OK
                Case MessageID.PRINTINF宣誓書対象未指定
                    Return MessageShowKind.BOX_OK
                Case MessageID.PRINTINF不在対象未指定
                    Return MessageShowKind.BOX_OK
                Case MessageID.PRINTINF項目未指定
                    Return MessageShowKind.BOX_OK
                Case MessageID.PRINTINF返戻受付なし
                    Return MessageShowKind.BOX_OK
                Case MessageID.PRINTINF再発行受付なし
                    Return MessageShowKind.BOX_OK
            End Select
        End If
        '他---------------------------------------------
        If intID >= ID_MIN_OTHER And intID < ID_MIN_OTHER + 1000 Then
            Select Case intID
                ' The F3 and F4 clear confirmations both start True, so hiding them makes the
                ' clear go ahead as if Yes had been pressed.
                Case MessageID.OTHERQUS画面消去確認F3
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.OTHERQUS画面消去確認F4
                    Return MessageShowKind.BOX_YESNO_Y
                ' Of the three discard confirmations, only OTHERQUS編集破棄画面終了 is _Y. The other two
                ' start False.
                Case MessageID.OTHERQUS編集破棄
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.OTHERQUS編集破棄施設選択実施
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.OTHERQUS編集破棄画面終了
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.OTHERINFバーコード読取受付
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERQUSバーコード検索による破棄確認
                    Return MessageShowKind.BOX_YESNO_Y
                Case MessageID.OTHERQUS選挙人指定追加
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.OTHERQUS選挙人指定解除
                    Return MessageShowKind.BOX_YESNO_N
                Case MessageID.OTHERINF選挙人交付済なし
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERQUS当日投票数更新確認
                    Return MessageShowKind.BOX_YESNO_Y
                ' This ID is BOX_OK despite the QUS in its name, so its box hides Cancel and its
                ' result starts True.
                Case MessageID.OTHERQUS当日投票数更新完了
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF当日投票数システム日付不正
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF当日投票数該当情報なし
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF世帯情報使用不可端末
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF施設番号不正
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF施設番号未登録
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF選挙人指定重複
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF項目未入力
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF項目未選択
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF項目入力値不正
                    Return MessageShowKind.BOX_OK
                Case MessageID.OTHERINF項目選択不能
                    Return MessageShowKind.BOX_OK
            End Select
        End If
        '----
        Return MessageShowKind.NONE
    End Function
    '----------------------------------------------------------------------
    'IDに対するデフォルトのメッセージ内容を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...String:標準文字列
    '----------------------------------------------------------------------
    Private Function getDefaultText(ByRef intID As MessageID) As String
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' The bands are the same as in getDefaultShowKind. An ID not listed returns an empty
            ' string.
            Select Case intID
                Case MessageID.PERSONINFメモ
                    ' The memo text is always empty because getMessageText replaces the whole
                    ' result with strValue1 for this ID.
                    Return String.Empty
                ' The text ends with a full stop and no ↓. A suffix passed with it therefore runs
                ' on directly on the same line.
                Case MessageID.PERSONINF受付済
                    Return "該当の有権者は、既に以下の受付が済んでいます。"
                Case MessageID.PERSONINF新住所地未登録
                    ' KEYFIX新住所地 is a build-time key. CreateData swaps it for the name read in
                    ' setSystemSetting, so callers pass no value for it.
                    Return "該当の有権者は「" & KEYFIX新住所地 & "」の可能性があります。"
                ' Example: with "X" as the first value the text becomes "再転入のため、Xから投票できます。".
                Case MessageID.PERSONINF再転入回復日あり
                    Return "再転入のため、" & KEY再転入回復日 & "から投票できます。"
                Case MessageID.PERSONINF書類呈示引続居住証明
                    ' Every "県" in this text is a build-time key and is swapped for the last
                    ' character of the prefecture name.
                    Return "この方は" & KEYFIX県 & "内転出者です。今回、" & KEYFIX県 & "政選挙が含まれますので↓" & KEYFIX県 & "政選挙では、引続き証明の提示が必要です。"
                ' ↓↓ puts two markers in a row. In DoEffectOnly and on a status label each becomes
                ' a space, so two spaces appear there.
                Case MessageID.PERSONINF書類呈示船員南極
                    Return "該当の有権者の受付において、以下の書類の提示・確認が必要です。↓↓・選挙人名簿登録証明書"
                Case MessageID.PERSONINF書類呈示船員南極不在一括
                    Return "以下の書類の提示・確認が必要となる選挙人が含まれています。↓↓・選挙人名簿登録証明書"
                ' The trailing ↓ means a suffix starts after a break. Show(f, "X",
                ' PERSONINF属性不一致交付) builds text ending "交付を行って下さい。↓X".
                Case MessageID.PERSONINF属性不一致交付
                    Return "選挙人の属性が異なります。↓設定されている選挙人属性に適した画面で交付を行って下さい。↓"
                Case MessageID.PERSONINF属性不一致受理一般
                    Return "選挙人の属性が異なります。↓設定されている選挙人属性に適した画面で受理を行って下さい。↓"
                ' The three receipt variants share one text and differ only in their name,
                ' description, edit level and default kind entries.
                Case MessageID.PERSONINF属性不一致受理船員
                    Return "選挙人の属性が異なります。↓設定されている選挙人属性に適した画面で受理を行って下さい。↓"
                Case MessageID.PERSONINF属性不一致受理南極
                    Return "選挙人の属性が異なります。↓設定されている選挙人属性に適した画面で受理を行って下さい。↓"
            End Select
        End If
        '検索---------------------------------------------
        If intID >= ID_MIN_SEARCH And intID < ID_MIN_SEARCH + 1000 Then
            Select Case intID
                Case MessageID.SEARCHINF条件未設定
                    Return "検索条件を入力してください。"
                Case MessageID.SEARCHINF再検索未設定
                    Return "前回の検索がありません。"
                Case MessageID.SEARCHINF日付不正
                    ' KEY項目名 leads the sentence. An empty first value leaves the text starting
                    ' with に.
                    Return KEY項目名 & "に日付として使用できない値が入力されています。"
                Case MessageID.SEARCHINF検索不可画面属性
                    Return "この画面では選挙人属性による検索を行うことはできません。"
                Case MessageID.SEARCHINF検索不可画面バーコード
                    Return "この画面では、バーコードによる検索を行うことはできません。"
                Case MessageID.SEARCHINF世帯検索不能
                    Return "世帯情報による検索を実行できません。↓表示中の情報に世帯の情報が含まれません。"
                Case MessageID.SEARCHINF世帯検索対象未表示
                    Return "世帯情報による検索を実行できません。↓人物の検索を行ってください。"
                Case MessageID.SEARCHINF名簿番号入力不正
                    Return "使用できない値が入力されています。"
                Case MessageID.SEARCHINF名簿番号入力抜け
                    ' Same text as SEARCHINF条件未設定. The two messages differ only in their other
                    ' table entries.
                    Return "検索条件を入力してください。"
                Case MessageID.SEARCHINF入力不可項目入力済み
                    Return KEY項目名 & "を入力した状態での検索は実行できません。"
                Case MessageID.SEARCHINF抽出件数過多
                    ' KEY表示件数 takes strValue1. Example: "500" gives "検索結果が 500 件を超えています。…".
                    Return "検索結果が " & KEY表示件数 & " 件を超えています。↓条件を変更して検索をやりなおしてください。"
                Case MessageID.SEARCHINF抽出なし
                    Return "指定された条件に一致する有権者は登録されていません。"
                Case MessageID.SEARCHINF抽出なしバーコード
                    Return "指定された条件に一致する有権者は登録されていません。"
                Case MessageID.SEARCHINF抽出なし単身世帯
                    Return "世帯情報による検索を実行できません。↓同じ世帯の他の有権者が登録されていません。"
                Case MessageID.SEARCHINF受付可能選挙なし
                    Return "受付できる選挙がありません。"
                Case MessageID.SEARCHINF受付可能選挙なし交付
                    Return "交付できる選挙がありません。"
                Case MessageID.SEARCHINF受付可能選挙なし受理
                    Return "受理できる選挙がありません。"
                Case MessageID.SEARCHINF受付可能選挙なし受理南極
                    Return "受理できる選挙がありません。"
                Case MessageID.SEARCHINF受付可能選挙なし受理船員
                    Return "受理できる選挙がありません。"
                Case MessageID.SEARCHINF受付可能選挙なし返票
                    Return "返票できる選挙がありません。"
                Case MessageID.SEARCHINF受付場所受付不可開票区
                    ' Two runtime keys: KEY受付場所 takes strValue1 and KEY処理名 takes strValue2, in the
                    ' order getReplaceKey lists them.
                    Return KEY受付場所 & " で" & KEY処理名 & "を行うことはできません。"
                Case MessageID.SEARCHINF期日前対象者
                    Return "該当の有権者は、↓期日前投票対象者です。"
                Case MessageID.SEARCHQUS期日前対象者
                    Return "該当の有権者は、↓期日前投票対象者です。↓期日前投票を実行しますか？"
                Case MessageID.SEARCHINF不在者対象者
                    Return "該当の有権者は、↓不在者投票対象者です。"
                Case MessageID.SEARCHQUS不在者対象者
                    Return "該当の有権者は、↓不在者投票対象者です。↓不在者投票を実行しますか？"
                Case MessageID.SEARCHINFコード桁数不正
                    Return "コードの入力桁数が不正です。"
            End Select
        End If
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            Select Case intID
                ' These completion texts contain no keys, and each has an empty case in
                ' getReplaceKey, so any values a caller passes are ignored.
                Case MessageID.ACCEPTINF受付完了期日前
                    Return "期日前投票を受付しました。"
                Case MessageID.ACCEPTINF受付完了期日前返票
                    Return "期日前投票の返票を受付しました。"
                Case MessageID.ACCEPTINF受付完了当日
                    Return "投票を受付しました。"
                Case MessageID.ACCEPTINF受付完了当日返票
                    Return "投票の返票を受付しました。"
                Case MessageID.ACCEPTINF受付完了不在直接
                    Return "不在者投票を受付しました。"
                Case MessageID.ACCEPTINF受付完了交付
                    Return "不在者投票の交付を受付しました。"
                Case MessageID.ACCEPTINF受付完了一括交付
                    Return "一括交付を受付しました。"
                Case MessageID.ACCEPTINF受付完了受理
                    Return "不在者投票の受理を受付しました。"
                Case MessageID.ACCEPTINF受付完了一括受理
                    Return "一括受理を受付しました。"
                Case MessageID.ACCEPTINF受付完了不在返票
                    Return "不在者投票の返票を受付しました。"
                Case MessageID.ACCEPTINF受付完了返戻
                    Return "入場券返戻を受付しました。"
                Case MessageID.ACCEPTINF受付完了代理
                    Return "代理投票の情報を登録しました。"
                Case MessageID.ACCEPTINF受付完了代理更新
                    Return "代理投票の情報を更新しました。"
                Case MessageID.ACCEPTINF受付完了再発行
                    Return "入場券再発行を受付しました。"
                Case MessageID.ACCEPTINF取消完了
                    Return "投票状態を取消しました。"
                Case MessageID.ACCEPTINF取消完了再発行
                    Return "入場券の再発行を取り消しました。"
                Case MessageID.ACCEPTINF取消完了返戻
                    Return "入場券の返戻を取り消しました。"
                Case MessageID.ACCEPTINF取消完了交付
                    Return "交付を取消しました。"
                Case MessageID.ACCEPTINF取消完了受理
                    Return "受理を取消しました。"
                Case MessageID.ACCEPTINF取消完了返票
                    Return "返票を取消しました。"
                Case MessageID.ACCEPTQUS受付実施
                    ' Example: "受付" as the first value gives "受付を行いますか？".
                    Return KEY処理名 & "を行いますか？"
                Case MessageID.ACCEPTQUS受付実施一括交付
                    Return "一括交付を行います。よろしいですか？"
                Case MessageID.ACCEPTQUS受付実施一括受理
                    Return "一括受理を行います。よろしいですか？"
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                    Return "同一世帯の全ての有権者に同じ返戻情報を設定します。処理を実行しますか？"
                Case MessageID.ACCEPTQUS拒否実施
                    Return "投票拒否を登録します。↓処理を実行しますか？"
                Case MessageID.ACCEPTQUS拒否実施代理
                    Return "保存されている代理投票の情報を初期化します。↓処理を実行しますか？"
                Case MessageID.ACCEPTQUS取消実施
                    Return "投票台帳類から【全て】削除します。↓よろしいですか？"
                Case MessageID.ACCEPTQUS取消実施再発行
                    Return "入場券の再発行を取り消します。↓処理を実行しますか？"
                Case MessageID.ACCEPTQUS取消実施返戻
                    Return "入場券の返戻を取り消します。↓処理を実行しますか？"
                Case MessageID.ACCEPTQUS取消実施返戻世帯
                    Return "同一世帯の全ての有権者の返戻情報を初期化します。この処理は取り消せません。処理を実行しますか？"
                Case MessageID.ACCEPTQUS取消実施交付
                    Return "指定された選挙の交付を取消します。↓処理を実行しますか？"
                Case MessageID.ACCEPTQUS取消実施受理
                    Return "指定された選挙の受理を取消します。↓処理を実行しますか？"
                Case MessageID.ACCEPTQUS取消実施返票
                    Return "指定された選挙の返票を取消します。↓処理を実行しますか？"
                Case MessageID.ACCEPTINF不在対象者
                    ' Example: with "受付日" as the first value the text begins
                    ' "該当の有権者は、↓指定された受付日↓指定された選挙において、".
                    Return "該当の有権者は、↓指定された" & KEY処理日名 & "↓指定された選挙において、" & _
                    "不在者投票対象者です。↓不在者投票を行ってください。"
                Case MessageID.ACCEPTQUS不在対象者
                    Return "該当の有権者は、↓指定された" & KEY処理日名 & "↓指定された選挙において、" & _
                    "不在者投票対象者です。↓不在者投票を行いますか？"
                Case MessageID.ACCEPTINF不在対象選挙
                    Return "指定された" & KEY処理日名 & "↓指定された選挙において、期日前投票を" & _
                    "行うことができません。↓不在者投票を行ってください。"
                Case MessageID.ACCEPTQUS不在対象選挙
                    Return "該当の有権者は、↓指定された" & KEY処理日名 & "↓指定された選挙において、" & _
                    "不在者投票対象者です。↓期日前投票を行いますか？"
                Case MessageID.ACCEPTQUS不在対象期日前実施
                    Return "期日前投票を実行しますか？"
                Case MessageID.ACCEPTINF期日前対象者
                    Return "該当の有権者は、↓指定された" & KEY処理日名 & "↓指定された選挙において、" & _
                    "期日前投票対象者です。↓期日前投票を行ってください。"
                Case MessageID.ACCEPTQUS期日前対象者
                    Return "該当の有権者は、↓指定された" & KEY処理日名 & "↓指定された選挙において、" & _
                    "期日前投票対象者です。↓期日前投票を行いますか？"
                Case MessageID.ACCEPTINF期日前対象選挙
                    Return "該当の有権者は、↓指定された" & KEY処理日名 & "↓指定された選挙において、" & _
                    "不在者投票を行うことができません。↓期日前投票を行ってください。"
                Case MessageID.ACCEPTQUS期日前対象選挙
                    Return "該当の有権者は、↓指定された" & KEY処理日名 & "↓指定された選挙において、" & _
                    "期日前投票対象者です。↓不在者投票を行いますか？"
                Case MessageID.ACCEPTQUS期日前対象不在実施
                    Return "不在者投票を行いますか？"
                Case MessageID.ACCEPTINF再発行不可
                    Return "入場券再発行を行うことができません。"
                Case MessageID.ACCEPTINF再発行不可処理日
                    Return "指定された" & KEY処理日名 & "では入場券再発行を行うことができません。"
                Case MessageID.ACCEPTQUS本日外受付
                    ' KEY処理日名 starts this text, so an empty first value leaves it starting with が.
                    Return KEY処理日名 & "が本日の日付ではありません。↓処理を続けますか？"
                Case MessageID.ACCEPTINF本日外受付当日
                    ' Same wording as OTHERINF当日投票数システム日付不正, and neither text has a key.
                    Return "システム日付が執行日以外の日付となっております。確認して下さい。"
                Case MessageID.ACCEPTQUS立会人未設定受付
                    Return "投票立会人が設定されていません。↓このまま処理を続行しますか？"
                Case MessageID.ACCEPTQUS代理補助者登録
                    Return "代理補助者の登録を行いますか？"
                Case MessageID.ACCEPTINF選挙未選択
                    Return "選挙を選択してください。"
                Case MessageID.ACCEPTINF不可選挙選択
                    ' This literal must stay equal to KEY処理名, because getReplaceKey lists KEY処理名
                    ' for this ID and only exact matches are replaced.
                    Return "[処理]を行うことができない選挙が選択されています。"
                Case MessageID.ACCEPTINF不可選挙選択取消
                    Return "処理できない選挙が選択されています。"
                Case MessageID.ACCEPTINF受付日未指定
                    Return KEY処理日名 & "入力欄が指定されていません。"
                Case MessageID.ACCEPTINF日付入力不正
                    Return KEY項目名 & "に日付として使用できない値が入力されています。"
                Case MessageID.ACCEPTINF項目未入力
                    Return KEY項目名 & "を入力してください。"
                Case MessageID.ACCEPTINF項目未指定
                    Return KEY項目名 & "を指定してください。"
                Case MessageID.ACCEPTINF項目未選択
                    Return KEY項目名 & "を選択してください。"
                Case MessageID.ACCEPTINF期日前不可端末
                    Return "この端末では、期日前投票の受付は行えません。"
                Case MessageID.ACCEPTINF期日前拒否不可端末
                    Return "この端末では、期日前投票の投票拒否の受付は行えません。"
                Case MessageID.ACCEPTINF当日不可端末
                    Return "この端末では、投票の受付は行えません。"
                Case MessageID.ACCEPTINF当日拒否不可端末
                    Return "この端末では、投票拒否の受付は行えません。"
                Case MessageID.ACCEPTINF当日不可選挙選択
                    Return "指定された選挙では投票を行うことができません。"
                Case MessageID.ACCEPTINF拒否不可画面
                    Return "この画面では投票拒否の登録を行うことはできません。"
                Case MessageID.ACCEPTINF代理登録不可画面
                    Return "この画面で代理情報の登録を行うことはできません。"
                Case MessageID.ACCEPTINF代理投票未実行
                    Return "代理投票済みの選挙がありません。"
                Case MessageID.ACCEPTINF代理投票済未選択
                    Return "代理投票済みの選挙を選択してください。"
                Case MessageID.ACCEPTINF代理済投票以外選択
                    Return "代理投票済でない選挙が含まれています。↓指定した選挙を確認してください。"
                Case MessageID.ACCEPTINF返戻理由変更不可
                    Return "入場券返戻理由を変更する事はできません。"
                Case MessageID.ACCEPTINF返戻日変更不可
                    Return "入場券返戻日を変更する事はできません。"
                Case MessageID.ACCEPTINF世帯一括件数過多
                    ' Example: "100" gives "該当する世帯情報が 100 件を超えています。↓この画面では処理を行えません。". The spaces
                    ' around the key are part of the literal.
                    Return "該当する世帯情報が " & KEY表示件数 & " 件を超えています。↓この画面では処理を行えません。"
                Case MessageID.ACCEPTINF世帯一括該当なし
                    Return "指定された条件に一致する世帯情報は登録されていません。"
                Case MessageID.ACCEPTINF送付先内容確認
                    Return "送付先住所は次のように登録されました。"
                Case MessageID.ACCEPTINF送付先内容確認未入力
                    Return "送付先住所が未入力です。"
                Case MessageID.ACCEPTINF取消不可画面
                    Return "この画面では取り消し処理を行うことはできません。"
                Case MessageID.ACCEPTINF取消投票未実行
                    Return "処理を行う投票情報がありません。"
                Case MessageID.ACCEPTINF取消返戻未実行
                    Return "処理を行う入場券の情報がありません。"
                Case MessageID.ACCEPTINF取消返戻未実行世帯
                    Return "処理を行う入場券の情報がない投票人が含まれています。↓この画面では処理を行うことはできません。"
                Case MessageID.ACCEPTINF取消返戻再発行済世帯
                    Return "入場券の再発行が行われている投票人が含まれています。↓この画面では処理を行うことはできません。"
                Case MessageID.ACCEPTINF取消交付以外
                    Return "投票状態が交付以外の方は取消処理を行う事ができません。"
                Case MessageID.ACCEPTINF取消受理以外
                    Return "投票状態が受理以外の方は取消処理を行う事ができません。"
                Case MessageID.ACCEPTINF取消返票以外
                    Return "投票状態が棄権以外の方は取消処理を行う事ができません。"
                Case MessageID.ACCEPTINF取消当日以外
                    Return "投票状態が当日・交付・返票以外の方は取消処理を行う事ができません。"
            End Select
        End If
        '印刷---------------------------------------------
        If intID >= ID_MIN_PRINT And intID < ID_MIN_PRINT + 1000 Then
            Select Case intID
                Case MessageID.PRINTQUSラベル実行バーコード
                    Return "ラベル印刷を実行しますか？"
                Case MessageID.PRINTQUSラベル実行宛名施設
                    ' The facility, individual and delivery address prompts return the same text
                    ' and the same _Y kind, so they look alike unless the table gives them
                    ' different texts.
                    Return "宛名ラベルの印刷を実行しますか？"
                Case MessageID.PRINTQUSラベル実行宛名個人
                    Return "宛名ラベルの印刷を実行しますか？"
                Case MessageID.PRINTQUSラベル実行宛名送付先
                    Return "宛名ラベルの印刷を実行しますか？"
                Case MessageID.PRINTQUSラベル実行宛名異動先
                    Return "宛先として異動先の住所を使用します。↓宛名ラベルの印刷を実行しますか？"
                Case MessageID.PRINTQUS実行入場券
                    Return "入場券印刷を実行しますか？"
                Case MessageID.PRINTQUS転用登録再発行日処理日
                    Return "入場券再発行日が登録されていません。↓入場券再発行日として本日の日付を登録しますか？"
                Case MessageID.PRINTQUS転用登録再発行日返戻日
                    Return "入場券再発行日として返戻日と同じ値を登録しますか？"
                Case MessageID.PRINTINFラベル実行不可画面
                    Return "この画面ではラベルの印刷を行えません。"
                Case MessageID.PRINTINF宛名施設該当なし
                    Return "指定された施設は登録されていません。"
                Case MessageID.PRINTINF宛名送付先情報なし
                    ' Three print notices share this wording and differ only in their IDs.
                    Return "印刷対象となる情報がありません。"
                Case MessageID.PRINTINFバーコード対象未指定
                    Return "印刷対象となる情報がありません。"
                Case MessageID.PRINTINF宣誓書対象未指定
                    Return "印刷対象となる情報がありません。"
                Case MessageID.PRINTINF不在対象未指定
                    Return "対象となる情報がありません。"
                Case MessageID.PRINTINF項目未指定
                    ' This literal must stay equal to KEY項目名, which getReplaceKey lists for this
                    ' ID.
                    Return "[項目名]を指定してください。"
                Case MessageID.PRINTINF返戻受付なし
                    Return "入場券の返戻受付を行ってください。"
                Case MessageID.PRINTINF再発行受付なし
                    Return "入場券の再発行の受付を行ってください。"
            End Select
        End If
        '他---------------------------------------------
        If intID >= ID_MIN_OTHER And intID < ID_MIN_OTHER + 1000 Then
            Select Case intID
                Case MessageID.OTHERQUS画面消去確認F3
                    ' KEYF3クリア is a runtime key here, not a build-time one. The F3 label therefore
                    ' comes from the caller's second value on every display.
                    Return KEY処理名 & "を行っていません。↓" & KEYF3クリア & "を実行しますか？"
                Case MessageID.OTHERQUS画面消去確認F4
                    Return KEY処理名 & "を行っていません。↓" & KEYF4クリア & "を実行しますか？"
                Case MessageID.OTHERQUS編集破棄
                    Return "編集中の情報は失われます。よろしいですか？"
                Case MessageID.OTHERQUS編集破棄施設選択実施
                    Return "編集中の情報は失われます。施設選択を行いますか？"
                Case MessageID.OTHERQUS編集破棄画面終了
                    Return "編集中の情報を保存せずに画面を閉じますか？"
                Case MessageID.OTHERINFバーコード読取受付
                    ' KEY処理名 appears twice here, and both occurrences take strValue1 because
                    ' Replace changes every match.
                    Return KEY処理名 & "が正常に行われませんでした。↓もう一度" & KEY処理名 & "ボタンをクリックしてください。"
                Case MessageID.OTHERQUSバーコード検索による破棄確認
                    Return KEY処理名 & "を行っていません。↓検索を実行しますか？"
                Case MessageID.OTHERQUS選挙人指定追加
                    Return "検索した選挙人を表に追加しますか？"
                Case MessageID.OTHERQUS選挙人指定解除
                    Return "選択した選挙人を表から削除しますか？"
                Case MessageID.OTHERINF選挙人交付済なし
                    Return "交付済みの選挙人がおりません。"
                Case MessageID.OTHERQUS当日投票数更新確認
                    ' Example: "10時" as the first value gives "10時の時間別報告状況を更新します。↓更新して宜しいですか？".
                    Return KEY統計時刻 & "の時間別報告状況を更新します。↓更新して宜しいですか？"
                Case MessageID.OTHERQUS当日投票数更新完了
                    Return KEY統計時刻 & "の時間別報告状況を更新しました。"
                Case MessageID.OTHERINF当日投票数システム日付不正
                    Return "システム日付が執行日以外の日付となっております。確認して下さい。"
                Case MessageID.OTHERINF当日投票数該当情報なし
                    Return KEY統計時刻 & "より前の時刻で当日投票を行った人が存在しません。"
                Case MessageID.OTHERINF世帯情報使用不可端末
                    Return "この端末では、世帯の情報を利用した一括処理を行うことはできません。"
                Case MessageID.OTHERINF施設番号不正
                    Return "施設番号が間違っています。"
                Case MessageID.OTHERINF施設番号未登録
                    Return "入力された施設番号に対応する施設の情報が登録されていません。"
                Case MessageID.OTHERINF選挙人指定重複
                    Return "すでに選ばれています。"
                Case MessageID.OTHERINF項目未入力
                    Return KEY項目名 & "を入力してください。"
                Case MessageID.OTHERINF項目未選択
                    Return KEY項目名 & "を選択してください。"
                Case MessageID.OTHERINF項目入力値不正
                    Return KEY項目名 & "に使用できない値が設定されています。"
                Case MessageID.OTHERINF項目選択不能
                    Return KEY項目名 & "の選択ができませんでした。"
            End Select
        End If
        '----
        Return String.Empty
    End Function
    '----------------------------------------------------------------------
    'IDに対する編集可能レベルを返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...Integer:編集レベル
    '----------------------------------------------------------------------
    Private Function getEditableLevel(ByRef intID As MessageID) As Integer
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' A message is listed by GetEditList only when the user's level is at least the value
            ' returned here. Example: a user at level 90 sees the messages returning 90, and no
            ' user below that sees any of them.
            Select Case intID
                Case MessageID.PERSONINFメモ
                    Return 90
                Case MessageID.PERSONINF受付済
                    Return 90
                Case MessageID.PERSONINF新住所地未登録
                ' Visual Basic Select Case has no fall-through, so the empty case above does not
                ' share this 90. PERSONINF新住所地未登録 leaves the Select and gets EDIT_LOCK_LEVEL. The
                ' same holds for every empty case in this function and in getName and
                ' getExplanation, which return an empty string for them.
                Case MessageID.PERSONINF再転入回復日あり
                    Return 90
                Case MessageID.PERSONINF書類呈示引続居住証明
                    Return 90
                Case MessageID.PERSONINF書類呈示船員南極
                    Return 90
                Case MessageID.PERSONINF書類呈示船員南極不在一括
                    Return 90
                ' PERSONINF属性不一致交付 and 属性不一致受理一般 are empty cases. Of this group only 受理船員 and 受理南極
                ' get 90.
                Case MessageID.PERSONINF属性不一致交付
                Case MessageID.PERSONINF属性不一致受理一般
                Case MessageID.PERSONINF属性不一致受理船員
                    Return 90
                Case MessageID.PERSONINF属性不一致受理南極
                    Return 90
            End Select
        End If
        '検索---------------------------------------------
        If intID >= ID_MIN_SEARCH And intID < ID_MIN_SEARCH + 1000 Then
            Select Case intID
                ' Every search ID from 条件未設定 through 抽出件数過多 is an empty case, so all of them get
                ' the lock level. 抽出なし below is the first search ID that returns 90.
                Case MessageID.SEARCHINF条件未設定
                Case MessageID.SEARCHINF再検索未設定
                Case MessageID.SEARCHINF日付不正
                Case MessageID.SEARCHINF検索不可画面属性
                Case MessageID.SEARCHINF検索不可画面バーコード
                Case MessageID.SEARCHINF世帯検索不能
                Case MessageID.SEARCHINF世帯検索対象未表示
                Case MessageID.SEARCHINF名簿番号入力不正
                Case MessageID.SEARCHINF名簿番号入力抜け
                Case MessageID.SEARCHINF入力不可項目入力済み
                Case MessageID.SEARCHINF抽出件数過多
                Case MessageID.SEARCHINF抽出なし
                    Return 90
                Case MessageID.SEARCHINF抽出なしバーコード
                    Return 90
                Case MessageID.SEARCHINF抽出なし単身世帯
                Case MessageID.SEARCHINF受付可能選挙なし
                    Return 90
                Case MessageID.SEARCHINF受付可能選挙なし交付
                Case MessageID.SEARCHINF受付可能選挙なし受理
                Case MessageID.SEARCHINF受付可能選挙なし受理南極
                Case MessageID.SEARCHINF受付可能選挙なし受理船員
                Case MessageID.SEARCHINF受付可能選挙なし返票
                Case MessageID.SEARCHINF受付場所受付不可開票区
                    Return 90
                ' SEARCHINF期日前対象者 is an empty case and is locked. SEARCHQUS期日前対象者 on the next case
                ' returns 90.
                Case MessageID.SEARCHINF期日前対象者
                Case MessageID.SEARCHQUS期日前対象者
                    Return 90
                Case MessageID.SEARCHINF不在者対象者
                    Return 90
                Case MessageID.SEARCHQUS不在者対象者
                    Return 90
                Case MessageID.SEARCHINFコード桁数不正
            End Select
        End If
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            Select Case intID
                ' In the accept band only 受付完了期日前 and 受付完了当日 return 90. Every other accept ID
                ' listed is an empty case and is locked.
                Case MessageID.ACCEPTINF受付完了期日前
                    Return 90
                Case MessageID.ACCEPTINF受付完了期日前返票
                Case MessageID.ACCEPTINF受付完了当日
                    Return 90
                Case MessageID.ACCEPTINF受付完了当日返票
                Case MessageID.ACCEPTINF受付完了不在直接
                Case MessageID.ACCEPTINF受付完了交付
                Case MessageID.ACCEPTINF受付完了一括交付
                Case MessageID.ACCEPTINF受付完了受理
                Case MessageID.ACCEPTINF受付完了一括受理
                Case MessageID.ACCEPTINF受付完了不在返票
                Case MessageID.ACCEPTINF受付完了返戻
                Case MessageID.ACCEPTINF受付完了代理
                Case MessageID.ACCEPTINF受付完了代理更新
                Case MessageID.ACCEPTINF受付完了再発行
                Case MessageID.ACCEPTINF取消完了
                Case MessageID.ACCEPTINF取消完了再発行
                Case MessageID.ACCEPTINF取消完了返戻
                Case MessageID.ACCEPTINF取消完了交付
                Case MessageID.ACCEPTINF取消完了受理
                Case MessageID.ACCEPTINF取消完了返票
                Case MessageID.ACCEPTQUS受付実施
                Case MessageID.ACCEPTQUS受付実施一括交付
                Case MessageID.ACCEPTQUS受付実施一括受理
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                Case MessageID.ACCEPTQUS拒否実施
                Case MessageID.ACCEPTQUS拒否実施代理
                Case MessageID.ACCEPTQUS取消実施
                Case MessageID.ACCEPTQUS取消実施再発行
                Case MessageID.ACCEPTQUS取消実施返戻
                Case MessageID.ACCEPTQUS取消実施返戻世帯
                Case MessageID.ACCEPTQUS取消実施交付
                Case MessageID.ACCEPTQUS取消実施受理
                Case MessageID.ACCEPTQUS取消実施返票
                Case MessageID.ACCEPTINF不在対象者
                Case MessageID.ACCEPTQUS不在対象者
                Case MessageID.ACCEPTINF不在対象選挙
                Case MessageID.ACCEPTQUS不在対象選挙
                Case MessageID.ACCEPTQUS不在対象期日前実施
                Case MessageID.ACCEPTINF期日前対象者
                Case MessageID.ACCEPTQUS期日前対象者
                Case MessageID.ACCEPTINF期日前対象選挙
                Case MessageID.ACCEPTQUS期日前対象選挙
                Case MessageID.ACCEPTQUS期日前対象不在実施
                Case MessageID.ACCEPTINF再発行不可
                Case MessageID.ACCEPTINF再発行不可処理日
                Case MessageID.ACCEPTQUS本日外受付
                Case MessageID.ACCEPTINF本日外受付当日
                Case MessageID.ACCEPTQUS立会人未設定受付
                Case MessageID.ACCEPTQUS代理補助者登録
                Case MessageID.ACCEPTINF選挙未選択
                Case MessageID.ACCEPTINF不可選挙選択
                Case MessageID.ACCEPTINF不可選挙選択取消
                Case MessageID.ACCEPTINF受付日未指定
                Case MessageID.ACCEPTINF日付入力不正
                Case MessageID.ACCEPTINF項目未入力
                Case MessageID.ACCEPTINF項目未指定
                Case MessageID.ACCEPTINF項目未選択
                Case MessageID.ACCEPTINF期日前不可端末
                Case MessageID.ACCEPTINF期日前拒否不可端末
                Case MessageID.ACCEPTINF当日不可端末
                Case MessageID.ACCEPTINF当日拒否不可端末
                Case MessageID.ACCEPTINF当日不可選挙選択
                Case MessageID.ACCEPTINF拒否不可画面
                Case MessageID.ACCEPTINF代理登録不可画面
                Case MessageID.ACCEPTINF代理投票未実行
                Case MessageID.ACCEPTINF代理投票済未選択
                Case MessageID.ACCEPTINF代理済投票以外選択
                Case MessageID.ACCEPTINF返戻理由変更不可
                Case MessageID.ACCEPTINF返戻日変更不可
                Case MessageID.ACCEPTINF世帯一括件数過多
                Case MessageID.ACCEPTINF世帯一括該当なし
                Case MessageID.ACCEPTINF送付先内容確認
                Case MessageID.ACCEPTINF送付先内容確認未入力
                Case MessageID.ACCEPTINF取消不可画面
                Case MessageID.ACCEPTINF取消投票未実行
                Case MessageID.ACCEPTINF取消返戻未実行
                Case MessageID.ACCEPTINF取消返戻未実行世帯
                Case MessageID.ACCEPTINF取消返戻再発行済世帯
                Case MessageID.ACCEPTINF取消交付以外
                Case MessageID.ACCEPTINF取消受理以外
                Case MessageID.ACCEPTINF取消返票以外
                Case MessageID.ACCEPTINF取消当日以外
            End Select
        End If
        '印刷---------------------------------------------
        If intID >= ID_MIN_PRINT And intID < ID_MIN_PRINT + 1000 Then
            Select Case intID
                ' No print ID returns a level, so every print message is locked and GetEditList
                ' never includes one.
                Case MessageID.PRINTQUSラベル実行バーコード
                Case MessageID.PRINTQUSラベル実行宛名施設
                Case MessageID.PRINTQUSラベル実行宛名個人
                Case MessageID.PRINTQUSラベル実行宛名送付先
                Case MessageID.PRINTQUSラベル実行宛名異動先
                Case MessageID.PRINTQUS実行入場券
                Case MessageID.PRINTQUS転用登録再発行日処理日
                Case MessageID.PRINTQUS転用登録再発行日返戻日
                Case MessageID.PRINTINFラベル実行不可画面
                Case MessageID.PRINTINF宛名施設該当なし
                Case MessageID.PRINTINF宛名送付先情報なし
                Case MessageID.PRINTINFバーコード対象未指定
                Case MessageID.PRINTINF宣誓書対象未指定
                Case MessageID.PRINTINF不在対象未指定
                Case MessageID.PRINTINF項目未指定
                Case MessageID.PRINTINF返戻受付なし
                Case MessageID.PRINTINF再発行受付なし
            End Select
        End If
        '他---------------------------------------------
        If intID >= ID_MIN_OTHER And intID < ID_MIN_OTHER + 1000 Then
            Select Case intID
                ' F3, F4, バーコード読取受付 and バーコード検索による破棄確認 are the only other-band IDs that return 90.
                Case MessageID.OTHERQUS画面消去確認F3
                    Return 90
                Case MessageID.OTHERQUS画面消去確認F4
                    Return 90
                Case MessageID.OTHERQUS編集破棄
                Case MessageID.OTHERQUS編集破棄施設選択実施
                Case MessageID.OTHERQUS編集破棄画面終了
                Case MessageID.OTHERINFバーコード読取受付
                    Return 90
                Case MessageID.OTHERQUSバーコード検索による破棄確認
                    Return 90
                Case MessageID.OTHERQUS選挙人指定追加
                Case MessageID.OTHERQUS選挙人指定解除
                Case MessageID.OTHERINF選挙人交付済なし
                Case MessageID.OTHERQUS当日投票数更新確認
                Case MessageID.OTHERQUS当日投票数更新完了
                Case MessageID.OTHERINF当日投票数システム日付不正
                Case MessageID.OTHERINF当日投票数該当情報なし
                Case MessageID.OTHERINF世帯情報使用不可端末
                Case MessageID.OTHERINF施設番号不正
                Case MessageID.OTHERINF施設番号未登録
                Case MessageID.OTHERINF選挙人指定重複
                Case MessageID.OTHERINF項目未入力
                Case MessageID.OTHERINF項目未選択
                Case MessageID.OTHERINF項目入力値不正
                Case MessageID.OTHERINF項目選択不能
            End Select
        End If
        ' Every ID that does not return above, including IDs matched by an empty case, gets the
        ' lock level, which no user level below Integer.MaxValue can reach.
        Return EDIT_LOCK_LEVEL
    End Function
    '----------------------------------------------------------------------
    'IDに対する表示種類の編集可否を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...Boolean:表示種類編集可否
    '----------------------------------------------------------------------
    Private Function getEditShowKind(ByRef intID As MessageID) As Boolean
        '人物---------------------------------------------
        '検索---------------------------------------------
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            ' Only the two household status-bar messages lock the display kind. All others return
            ' True.
            Select Case intID
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                    Return False
                Case MessageID.ACCEPTQUS取消実施返戻世帯
                    Return False
            End Select
        End If
        '印刷---------------------------------------------
        '他---------------------------------------------
        Return True
    End Function
    '----------------------------------------------------------------------
    'IDに対するテキスト欄の編集可否を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...Boolean:テキスト欄編集可否
    '----------------------------------------------------------------------
    Private Function getEditText(ByRef intID As MessageID) As Boolean
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' Only the memo locks its text, because the shown text always comes from the caller.
            Select Case intID
                Case MessageID.PERSONINFメモ
                    Return False
            End Select
        End If
        '検索---------------------------------------------
        '受付---------------------------------------------
        '印刷---------------------------------------------
        '他---------------------------------------------
        Return True
    End Function
    '----------------------------------------------------------------------
    'IDに対するアイコン欄の編集可否を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...Boolean:アイコン欄編集可否
    '----------------------------------------------------------------------
    Private Function getEditIcon(ByRef intID As MessageID) As Boolean
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' The memo's icon is locked because, with a box kind, showMessage routes the memo to
            ' ShowMemo and never builds a dialog that could show an icon.
            Select Case intID
                Case MessageID.PERSONINFメモ
                    Return False
            End Select
        End If
        '検索---------------------------------------------
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            ' The two household status-bar messages have no dialog, so their icon is locked.
            Select Case intID
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                    Return False
                Case MessageID.ACCEPTQUS取消実施返戻世帯
                    Return False
            End Select
        End If
        '印刷---------------------------------------------
        '他---------------------------------------------
        Return True
    End Function
    '----------------------------------------------------------------------
    'IDに対するボックスの変更可否を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...Boolean:ボックス変更可否
    '----------------------------------------------------------------------
    Private Function getEditBox(ByRef intID As MessageID) As Boolean
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' The memo locks its box settings for the same reason as its icon: none of them reach
            ' a dialog.
            Select Case intID
                Case MessageID.PERSONINFメモ
                    Return False
            End Select
        End If
        '検索---------------------------------------------
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            ' The box settings are locked for messages that never show a box.
            Select Case intID
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                    Return False
                Case MessageID.ACCEPTQUS取消実施返戻世帯
                    Return False
            End Select
        End If
        '印刷---------------------------------------------
        '他---------------------------------------------
        Return True
    End Function
    '----------------------------------------------------------------------
    'IDに対するメッセージの説明を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...String:説明
    '----------------------------------------------------------------------
    Private Function getExplanation(ByRef intID As MessageID) As String
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' An empty return means no description, both for IDs not listed and for empty cases.
            Select Case intID
                Case MessageID.PERSONINFメモ
                    Return "選挙人に対するメモ情報の、検索時の表示状態を指定します。表示状態と背景画像の点滅・音声再生以外の情報は設定しても無視されます。"
                Case MessageID.PERSONINF受付済
                    Return "検索された選挙人が、既に何らかの受付処理を行っている場合に表示されます。実施済みの処理の詳細が続いて表示されます。"
                Case MessageID.PERSONINF新住所地未登録
                    Return "検索された選挙人が県内転出から３か月以上経過して執行日を迎える状態になっており、なおかつ新住所地とはなっていない場合に表示されます。"
                Case MessageID.PERSONINF再転入回復日あり
                    ' The description contains KEY再転入回復日 literally, in brackets. Descriptions go
                    ' straight to MessageValue and are never passed through Replace.
                    Return "検索された選挙人が再転入回復日を過ぎれば受付可能となる場合に表示されます。" & KEY再転入回復日 & "の部分は実際の該当する日付に置き換えられます。"
                Case MessageID.PERSONINF書類呈示引続居住証明
                    Return "引続居住証明の呈示が必要な場合に表示されます。"
                Case MessageID.PERSONINF書類呈示船員南極
                    Return "受付画面で検索された選挙人の属性が船員・南極となる場合に表示されます。"
                Case MessageID.PERSONINF書類呈示船員南極不在一括
                    Return "不在者投票の一括交付画面で属性が船員・南極となる選挙人が含まれる場合に表示されます。"
                Case MessageID.PERSONINF属性不一致交付
                    Return "船員投票の交付画面で検索された選挙人の属性が船員とは異なっており、基本設定で属性の異なる選挙人の受付を禁止している場合に表示されます。"
                ' PERSONINF属性不一致受理一般 is an empty case and gets no description, while 受理船員 on the
                ' next case does.
                Case MessageID.PERSONINF属性不一致受理一般
                Case MessageID.PERSONINF属性不一致受理船員
                    Return "船員投票の受理画面で検索された選挙人の属性が船員とは異なっており、基本設定で属性の異なる選挙人の受付を禁止している場合に表示されます。"
                Case MessageID.PERSONINF属性不一致受理南極
                    Return "南極投票の受理画面で検索された選挙人の属性が南極とは異なっており、基本設定で属性の異なる選挙人の受付を禁止している場合に表示されます。"
            End Select
        End If
        '検索---------------------------------------------
        If intID >= ID_MIN_SEARCH And intID < ID_MIN_SEARCH + 1000 Then
            Select Case intID
                Case MessageID.SEARCHINF条件未設定
                Case MessageID.SEARCHINF再検索未設定
                Case MessageID.SEARCHINF日付不正
                Case MessageID.SEARCHINF検索不可画面属性
                Case MessageID.SEARCHINF検索不可画面バーコード
                Case MessageID.SEARCHINF世帯検索不能
                Case MessageID.SEARCHINF世帯検索対象未表示
                Case MessageID.SEARCHINF名簿番号入力不正
                Case MessageID.SEARCHINF名簿番号入力抜け
                Case MessageID.SEARCHINF入力不可項目入力済み
                Case MessageID.SEARCHINF抽出件数過多
                Case MessageID.SEARCHINF抽出なし
                    Return "入力された検索条件に一致する選挙人が登録されていなかった場合に表示されます。"
                Case MessageID.SEARCHINF抽出なしバーコード
                    Return "入力されたバーコードに該当する選挙人が登録されていなかった場合に表示されます。"
                Case MessageID.SEARCHINF抽出なし単身世帯
                Case MessageID.SEARCHINF受付可能選挙なし
                    Return "検索された選挙人が、受付できる選挙がなかった場合に表示されます。"
                Case MessageID.SEARCHINF受付可能選挙なし交付
                Case MessageID.SEARCHINF受付可能選挙なし受理
                Case MessageID.SEARCHINF受付可能選挙なし受理南極
                Case MessageID.SEARCHINF受付可能選挙なし受理船員
                Case MessageID.SEARCHINF受付可能選挙なし返票
                Case MessageID.SEARCHINF受付場所受付不可開票区
                    ' Both runtime keys appear here in brackets as literal text, for the same
                    ' reason as in the re-entry description above.
                    Return "検索された選挙人が、端末の設定された受付場所では受付できない開票区に" & _
                    "所属していた場合に表示されます。" & KEY受付場所 & _
                    "には端末が設定されている受付場所の名前が表示され、" & _
                    KEY処理名 & "には検索を行った画面の処理の名前が表示されます(「受付」等)。"
                Case MessageID.SEARCHINF期日前対象者
                    Return "不在者投票の投票所受付画面で、検索された選挙人が期日前投票可能・かつ期日前投票受付画面を自動表示しない場合に表示されます。"
                Case MessageID.SEARCHQUS期日前対象者
                    Return "不在者投票の投票所受付画面で、検索された選挙人が期日前投票可能・かつ期日前投票受付画面を自動表示する場合に表示されます。"
                Case MessageID.SEARCHINF不在者対象者
                    Return "期日前投票の受付画面で、検索された選挙人が不在者投票しかできない場合・かつ不在者投票の投票所受付画面を自動表示しない場合に表示されます。"
                Case MessageID.SEARCHQUS不在者対象者
                    Return "期日前投票の受付画面で、検索された選挙人が不在者投票しかできない場合・かつ不在者投票の投票所受付画面を自動表示する場合に表示されます。"
                Case MessageID.SEARCHINFコード桁数不正
            End Select
        End If
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            Select Case intID
                Case MessageID.ACCEPTINF受付完了期日前
                    Return "期日前投票の受付を完了した場合に表示されます。"
                Case MessageID.ACCEPTINF受付完了期日前返票
                Case MessageID.ACCEPTINF受付完了当日
                    Return "当日投票の受付を完了した場合に表示されます。"
                Case MessageID.ACCEPTINF受付完了当日返票
                Case MessageID.ACCEPTINF受付完了不在直接
                Case MessageID.ACCEPTINF受付完了交付
                Case MessageID.ACCEPTINF受付完了一括交付
                Case MessageID.ACCEPTINF受付完了受理
                Case MessageID.ACCEPTINF受付完了一括受理
                Case MessageID.ACCEPTINF受付完了不在返票
                Case MessageID.ACCEPTINF受付完了返戻
                Case MessageID.ACCEPTINF受付完了代理
                Case MessageID.ACCEPTINF受付完了代理更新
                Case MessageID.ACCEPTINF受付完了再発行
                Case MessageID.ACCEPTINF取消完了
                Case MessageID.ACCEPTINF取消完了再発行
                Case MessageID.ACCEPTINF取消完了返戻
                Case MessageID.ACCEPTINF取消完了交付
                Case MessageID.ACCEPTINF取消完了受理
                Case MessageID.ACCEPTINF取消完了返票
                Case MessageID.ACCEPTQUS受付実施
                Case MessageID.ACCEPTQUS受付実施一括交付
                Case MessageID.ACCEPTQUS受付実施一括受理
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                Case MessageID.ACCEPTQUS拒否実施
                Case MessageID.ACCEPTQUS拒否実施代理
                Case MessageID.ACCEPTQUS取消実施
                Case MessageID.ACCEPTQUS取消実施再発行
                Case MessageID.ACCEPTQUS取消実施返戻
                Case MessageID.ACCEPTQUS取消実施返戻世帯
                Case MessageID.ACCEPTQUS取消実施交付
                Case MessageID.ACCEPTQUS取消実施受理
                Case MessageID.ACCEPTQUS取消実施返票
                Case MessageID.ACCEPTINF不在対象者
                Case MessageID.ACCEPTQUS不在対象者
                Case MessageID.ACCEPTINF不在対象選挙
                Case MessageID.ACCEPTQUS不在対象選挙
                Case MessageID.ACCEPTQUS不在対象期日前実施
                Case MessageID.ACCEPTINF期日前対象者
                Case MessageID.ACCEPTQUS期日前対象者
                Case MessageID.ACCEPTINF期日前対象選挙
                Case MessageID.ACCEPTQUS期日前対象選挙
                Case MessageID.ACCEPTQUS期日前対象不在実施
                Case MessageID.ACCEPTINF再発行不可
                Case MessageID.ACCEPTINF再発行不可処理日
                Case MessageID.ACCEPTQUS本日外受付
                Case MessageID.ACCEPTINF本日外受付当日
                Case MessageID.ACCEPTQUS立会人未設定受付
                Case MessageID.ACCEPTQUS代理補助者登録
                Case MessageID.ACCEPTINF選挙未選択
                Case MessageID.ACCEPTINF不可選挙選択
                Case MessageID.ACCEPTINF不可選挙選択取消
                Case MessageID.ACCEPTINF受付日未指定
                Case MessageID.ACCEPTINF日付入力不正
                Case MessageID.ACCEPTINF項目未入力
                Case MessageID.ACCEPTINF項目未指定
                Case MessageID.ACCEPTINF項目未選択
                Case MessageID.ACCEPTINF期日前不可端末
                Case MessageID.ACCEPTINF期日前拒否不可端末
                Case MessageID.ACCEPTINF当日不可端末
                Case MessageID.ACCEPTINF当日拒否不可端末
                Case MessageID.ACCEPTINF当日不可選挙選択
                Case MessageID.ACCEPTINF拒否不可画面
                Case MessageID.ACCEPTINF代理登録不可画面
                Case MessageID.ACCEPTINF代理投票未実行
                Case MessageID.ACCEPTINF代理投票済未選択
                Case MessageID.ACCEPTINF代理済投票以外選択
                Case MessageID.ACCEPTINF返戻理由変更不可
                Case MessageID.ACCEPTINF返戻日変更不可
                Case MessageID.ACCEPTINF世帯一括件数過多
                Case MessageID.ACCEPTINF世帯一括該当なし
                Case MessageID.ACCEPTINF送付先内容確認
                Case MessageID.ACCEPTINF送付先内容確認未入力
                Case MessageID.ACCEPTINF取消不可画面
                Case MessageID.ACCEPTINF取消投票未実行
                Case MessageID.ACCEPTINF取消返戻未実行
                Case MessageID.ACCEPTINF取消返戻未実行世帯
                Case MessageID.ACCEPTINF取消返戻再発行済世帯
                Case MessageID.ACCEPTINF取消交付以外
                Case MessageID.ACCEPTINF取消受理以外
            End Select
        End If
        '印刷---------------------------------------------
        If intID >= ID_MIN_PRINT And intID < ID_MIN_PRINT + 1000 Then
            Select Case intID
                Case MessageID.PRINTQUSラベル実行バーコード
                Case MessageID.PRINTQUSラベル実行宛名施設
                Case MessageID.PRINTQUSラベル実行宛名個人
                Case MessageID.PRINTQUSラベル実行宛名送付先
                Case MessageID.PRINTQUSラベル実行宛名異動先
                Case MessageID.PRINTQUS実行入場券
                Case MessageID.PRINTQUS転用登録再発行日処理日
                Case MessageID.PRINTQUS転用登録再発行日返戻日
                Case MessageID.PRINTINFラベル実行不可画面
                Case MessageID.PRINTINF宛名施設該当なし
                Case MessageID.PRINTINF宛名送付先情報なし
                Case MessageID.PRINTINFバーコード対象未指定
                Case MessageID.PRINTINF宣誓書対象未指定
                Case MessageID.PRINTINF不在対象未指定
                Case MessageID.PRINTINF項目未指定
                Case MessageID.PRINTINF返戻受付なし
                Case MessageID.PRINTINF再発行受付なし
            End Select
        End If
        '他---------------------------------------------
        If intID >= ID_MIN_OTHER And intID < ID_MIN_OTHER + 1000 Then
            Select Case intID
                Case MessageID.OTHERQUS画面消去確認F3
                    Return "検索した選挙人を受付しないままF3クリア処理を行った場合に表示されます。"
                Case MessageID.OTHERQUS画面消去確認F4
                    Return "検索した選挙人を受付しないままF4クリア処理を行った場合に表示されます。"
                Case MessageID.OTHERQUS編集破棄
                Case MessageID.OTHERQUS編集破棄施設選択実施
                Case MessageID.OTHERQUS編集破棄画面終了
                Case MessageID.OTHERINFバーコード読取受付
                    Return "受付ボタン上でバーコード読取を行ったため、正しく受付できないと思われる場合に表示されます。"
                Case MessageID.OTHERQUSバーコード検索による破棄確認
                    Return "検索した選挙人を受付しないままバーコード検索を行った場合に表示されます。"
                Case MessageID.OTHERQUS選挙人指定追加
                Case MessageID.OTHERQUS選挙人指定解除
                Case MessageID.OTHERINF選挙人交付済なし
                Case MessageID.OTHERQUS当日投票数更新確認
                Case MessageID.OTHERQUS当日投票数更新完了
                Case MessageID.OTHERINF当日投票数システム日付不正
                Case MessageID.OTHERINF当日投票数該当情報なし
                Case MessageID.OTHERINF世帯情報使用不可端末
                Case MessageID.OTHERINF施設番号不正
                Case MessageID.OTHERINF施設番号未登録
                Case MessageID.OTHERINF選挙人指定重複
                Case MessageID.OTHERINF項目未入力
                Case MessageID.OTHERINF項目未選択
                Case MessageID.OTHERINF項目入力値不正
                Case MessageID.OTHERINF項目選択不能
            End Select
        End If
        Return String.Empty
    End Function
    '----------------------------------------------------------------------
    'IDに対するメッセージの名称を返す関数
    '   引数...intID:表示するメッセージのID
    '   戻値...String:名称
    '----------------------------------------------------------------------
    Private Function getName(ByRef intID As MessageID) As String
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' An empty return means no display name, both for IDs not listed and for empty cases.
            Select Case intID
                ' The name is passed once to MessageValue during CreateData and is not put through
                ' any key replacement.
                Case MessageID.PERSONINFメモ
                    Return "検索時の選挙人のメモ情報表示方法"
                Case MessageID.PERSONINF受付済
                    Return "表示した選挙人が受付済"
                Case MessageID.PERSONINF新住所地未登録
                    Return "新住所地での登録済の可能性あり"
                Case MessageID.PERSONINF再転入回復日あり
                    Return "再転入回復日の設定あり"
                Case MessageID.PERSONINF書類呈示引続居住証明
                    Return "引続居住証明を呈示する必要あり"
                Case MessageID.PERSONINF書類呈示船員南極
                    Return "証明書を呈示する必要あり(船員・南極)"
                Case MessageID.PERSONINF書類呈示船員南極不在一括
                    Return "証明書を呈示する必要あり(船員・南極/一括)"
                Case MessageID.PERSONINF属性不一致交付
                    Return "選挙人属性が異なるため交付できない"
                ' 属性不一致受理一般 is an empty case, so this message has an empty name while its 船員 and
                ' 南極 siblings have one.
                Case MessageID.PERSONINF属性不一致受理一般
                Case MessageID.PERSONINF属性不一致受理船員
                    Return "選挙人属性が異なるため受理できない(船員)"
                Case MessageID.PERSONINF属性不一致受理南極
                    Return "選挙人属性が異なるため受理できない(南極)"
            End Select
        End If
        '検索---------------------------------------------
        If intID >= ID_MIN_SEARCH And intID < ID_MIN_SEARCH + 1000 Then
            Select Case intID
                Case MessageID.SEARCHINF条件未設定
                Case MessageID.SEARCHINF再検索未設定
                Case MessageID.SEARCHINF日付不正
                Case MessageID.SEARCHINF検索不可画面属性
                Case MessageID.SEARCHINF検索不可画面バーコード
                Case MessageID.SEARCHINF世帯検索不能
                Case MessageID.SEARCHINF世帯検索対象未表示
                Case MessageID.SEARCHINF名簿番号入力不正
                Case MessageID.SEARCHINF名簿番号入力抜け
                Case MessageID.SEARCHINF入力不可項目入力済み
                Case MessageID.SEARCHINF抽出件数過多
                Case MessageID.SEARCHINF抽出なし
                    Return "選挙人の抽出結果なし"
                Case MessageID.SEARCHINF抽出なしバーコード
                    Return "バーコードに該当する選挙人の登録なし"
                Case MessageID.SEARCHINF抽出なし単身世帯
                Case MessageID.SEARCHINF受付可能選挙なし
                    Return "受付出来る選挙が無い選挙人を検索"
                Case MessageID.SEARCHINF受付可能選挙なし交付
                Case MessageID.SEARCHINF受付可能選挙なし受理
                Case MessageID.SEARCHINF受付可能選挙なし受理南極
                Case MessageID.SEARCHINF受付可能選挙なし受理船員
                Case MessageID.SEARCHINF受付可能選挙なし返票
                Case MessageID.SEARCHINF受付場所受付不可開票区
                    Return "端末の設置場所による開票区受付制限"
                Case MessageID.SEARCHINF期日前対象者
                    Return "期日前投票対象者を直接不在画面で検索"
                Case MessageID.SEARCHQUS期日前対象者
                    Return "期日前投票対象者を直接不在画面で検索(期日前投票実施確認)"
                Case MessageID.SEARCHINF不在者対象者
                    Return "直接不在対象者を期日前投票画面で検索"
                Case MessageID.SEARCHQUS不在者対象者
                    Return "直接不在対象者を期日前投票画面で検索(不在者投票実施確認)"
                Case MessageID.SEARCHINFコード桁数不正
            End Select
        End If
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            Select Case intID
                Case MessageID.ACCEPTINF受付完了期日前
                    Return "期日前投票の受付処理を実施"
                Case MessageID.ACCEPTINF受付完了期日前返票
                Case MessageID.ACCEPTINF受付完了当日
                    Return "当日投票の受付処理を実施"
                Case MessageID.ACCEPTINF受付完了当日返票
                Case MessageID.ACCEPTINF受付完了不在直接
                Case MessageID.ACCEPTINF受付完了交付
                Case MessageID.ACCEPTINF受付完了一括交付
                Case MessageID.ACCEPTINF受付完了受理
                Case MessageID.ACCEPTINF受付完了一括受理
                Case MessageID.ACCEPTINF受付完了不在返票
                Case MessageID.ACCEPTINF受付完了返戻
                Case MessageID.ACCEPTINF受付完了代理
                Case MessageID.ACCEPTINF受付完了代理更新
                Case MessageID.ACCEPTINF受付完了再発行
                Case MessageID.ACCEPTINF取消完了
                Case MessageID.ACCEPTINF取消完了再発行
                Case MessageID.ACCEPTINF取消完了返戻
                Case MessageID.ACCEPTINF取消完了交付
                Case MessageID.ACCEPTINF取消完了受理
                Case MessageID.ACCEPTINF取消完了返票
                Case MessageID.ACCEPTQUS受付実施
                Case MessageID.ACCEPTQUS受付実施一括交付
                Case MessageID.ACCEPTQUS受付実施一括受理
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                Case MessageID.ACCEPTQUS拒否実施
                Case MessageID.ACCEPTQUS拒否実施代理
                Case MessageID.ACCEPTQUS取消実施
                Case MessageID.ACCEPTQUS取消実施再発行
                Case MessageID.ACCEPTQUS取消実施返戻
                Case MessageID.ACCEPTQUS取消実施交付
                Case MessageID.ACCEPTQUS取消実施受理
                Case MessageID.ACCEPTQUS取消実施返票
                Case MessageID.ACCEPTINF不在対象者
                Case MessageID.ACCEPTQUS不在対象者
                Case MessageID.ACCEPTINF不在対象選挙
                Case MessageID.ACCEPTQUS不在対象選挙
                Case MessageID.ACCEPTQUS不在対象期日前実施
                Case MessageID.ACCEPTINF期日前対象者
                Case MessageID.ACCEPTQUS期日前対象者
                Case MessageID.ACCEPTINF期日前対象選挙
                Case MessageID.ACCEPTQUS期日前対象選挙
                Case MessageID.ACCEPTQUS期日前対象不在実施
                Case MessageID.ACCEPTINF再発行不可
                Case MessageID.ACCEPTINF再発行不可処理日
                Case MessageID.ACCEPTQUS本日外受付
                Case MessageID.ACCEPTINF本日外受付当日
                Case MessageID.ACCEPTQUS立会人未設定受付
                Case MessageID.ACCEPTQUS代理補助者登録
                Case MessageID.ACCEPTINF選挙未選択
                Case MessageID.ACCEPTINF不可選挙選択
                Case MessageID.ACCEPTINF不可選挙選択取消
                Case MessageID.ACCEPTINF受付日未指定
                Case MessageID.ACCEPTINF日付入力不正
                Case MessageID.ACCEPTINF項目未入力
                Case MessageID.ACCEPTINF項目未指定
                Case MessageID.ACCEPTINF項目未選択
                Case MessageID.ACCEPTINF期日前不可端末
                Case MessageID.ACCEPTINF期日前拒否不可端末
                Case MessageID.ACCEPTINF当日不可端末
                Case MessageID.ACCEPTINF当日拒否不可端末
                Case MessageID.ACCEPTINF当日不可選挙選択
                Case MessageID.ACCEPTINF拒否不可画面
                Case MessageID.ACCEPTINF代理登録不可画面
                Case MessageID.ACCEPTINF代理投票未実行
                Case MessageID.ACCEPTINF代理投票済未選択
                Case MessageID.ACCEPTINF代理済投票以外選択
                Case MessageID.ACCEPTINF返戻理由変更不可
                Case MessageID.ACCEPTINF返戻日変更不可
                Case MessageID.ACCEPTINF世帯一括件数過多
                Case MessageID.ACCEPTINF世帯一括該当なし
                Case MessageID.ACCEPTINF送付先内容確認
                Case MessageID.ACCEPTINF送付先内容確認未入力
                Case MessageID.ACCEPTINF取消不可画面
                Case MessageID.ACCEPTINF取消投票未実行
                Case MessageID.ACCEPTINF取消返戻未実行
                Case MessageID.ACCEPTINF取消返戻未実行世帯
                Case MessageID.ACCEPTINF取消返戻再発行済世帯
                Case MessageID.ACCEPTINF取消交付以外
                Case MessageID.ACCEPTINF取消受理以外
            End Select
        End If
        '印刷---------------------------------------------
        If intID >= ID_MIN_PRINT And intID < ID_MIN_PRINT + 1000 Then
            Select Case intID
                Case MessageID.PRINTQUSラベル実行バーコード
                Case MessageID.PRINTQUSラベル実行宛名施設
                Case MessageID.PRINTQUSラベル実行宛名個人
                Case MessageID.PRINTQUSラベル実行宛名送付先
                Case MessageID.PRINTQUSラベル実行宛名異動先
                Case MessageID.PRINTQUS実行入場券
                Case MessageID.PRINTQUS転用登録再発行日処理日
                Case MessageID.PRINTQUS転用登録再発行日返戻日
                Case MessageID.PRINTINFラベル実行不可画面
                Case MessageID.PRINTINF宛名施設該当なし
                Case MessageID.PRINTINF宛名送付先情報なし
                Case MessageID.PRINTINFバーコード対象未指定
                Case MessageID.PRINTINF宣誓書対象未指定
                Case MessageID.PRINTINF不在対象未指定
                Case MessageID.PRINTINF項目未指定
                Case MessageID.PRINTINF返戻受付なし
                Case MessageID.PRINTINF再発行受付なし
            End Select
        End If
        '他---------------------------------------------
        If intID >= ID_MIN_OTHER And intID < ID_MIN_OTHER + 1000 Then
            Select Case intID
                Case MessageID.OTHERQUS画面消去確認F3
                    Return "受付を行わずにF3の消去処理を実施"
                Case MessageID.OTHERQUS画面消去確認F4
                    Return "受付を行わずにF4の消去処理を実施"
                Case MessageID.OTHERQUS編集破棄
                Case MessageID.OTHERQUS編集破棄施設選択実施
                Case MessageID.OTHERQUS編集破棄画面終了
                Case MessageID.OTHERINFバーコード読取受付
                    Return "受付ボタン上でバーコード読取を実施"
                Case MessageID.OTHERQUSバーコード検索による破棄確認
                    Return "受付を行わずにバーコード検索を実施"
                Case MessageID.OTHERQUS選挙人指定追加
                Case MessageID.OTHERQUS選挙人指定解除
                Case MessageID.OTHERINF選挙人交付済なし
                Case MessageID.OTHERQUS当日投票数更新確認
                Case MessageID.OTHERQUS当日投票数更新完了
                Case MessageID.OTHERINF当日投票数システム日付不正
                Case MessageID.OTHERINF当日投票数該当情報なし
                Case MessageID.OTHERINF世帯情報使用不可端末
                Case MessageID.OTHERINF施設番号不正
                Case MessageID.OTHERINF施設番号未登録
                Case MessageID.OTHERINF選挙人指定重複
                Case MessageID.OTHERINF項目未入力
                Case MessageID.OTHERINF項目未選択
                Case MessageID.OTHERINF項目入力値不正
                Case MessageID.OTHERINF項目選択不能
            End Select
        End If
        Return String.Empty
    End Function
    '----------------------------------------------------------------------
    'IDに対するメッセージに置換可能な文字列を返す関数
    '   引数...intID:調査対象となる文字列のID
    '   戻値...String():置換可能な文字列キー群
    '----------------------------------------------------------------------
    Private Function getReplaceFixKey(ByRef intID As MessageID) As String()
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' Only these two IDs have build-time keys. Every other ID gets an empty array, so the
            ' replacement loop in CreateData does nothing for them.
            Select Case intID
                ' Each call returns a new array, so CreateData can drop it after one pass without
                ' affecting later IDs.
                Case MessageID.PERSONINF新住所地未登録
                    Return New String() _
                    {KEYFIX新住所地}
                Case MessageID.PERSONINF書類呈示引続居住証明
                    Return New String() _
                    {KEYFIX県}
            End Select
        End If
        '検索---------------------------------------------
        '受付---------------------------------------------
        '印刷---------------------------------------------
        '他---------------------------------------------
        Return New String() {}
    End Function
    '----------------------------------------------------------------------
    'IDに対するメッセージに置換可能な文字列を返す関数
    '   引数...intID:調査対象となる文字列のID
    '   戻値...String():置換可能な文字列キー群
    '----------------------------------------------------------------------
    Private Function getReplaceKey(ByRef intID As MessageID) As String()
        '人物---------------------------------------------
        If intID >= 0 And intID < 0 + 1000 Then
            ' Each key listed here must appear in the default text for the same ID, and in the
            ' same position order that callers pass values. An ID returning an empty array ignores
            ' both values.
            Select Case intID
                ' The memo lists no keys because getMessageText replaces its whole result with
                ' strValue1 anyway.
                Case MessageID.PERSONINFメモ
                Case MessageID.PERSONINF受付済
                Case MessageID.PERSONINF新住所地未登録
                Case MessageID.PERSONINF再転入回復日あり
                    Return New String() _
                    {KEY再転入回復日}
                Case MessageID.PERSONINF書類呈示引続居住証明
                Case MessageID.PERSONINF書類呈示船員南極
                Case MessageID.PERSONINF書類呈示船員南極不在一括
                Case MessageID.PERSONINF属性不一致交付
                Case MessageID.PERSONINF属性不一致受理一般
                Case MessageID.PERSONINF属性不一致受理船員
                Case MessageID.PERSONINF属性不一致受理南極
            End Select
        End If
        '検索---------------------------------------------
        If intID >= ID_MIN_SEARCH And intID < ID_MIN_SEARCH + 1000 Then
            Select Case intID
                Case MessageID.SEARCHINF条件未設定
                Case MessageID.SEARCHINF再検索未設定
                ' SEARCHINF日付不正 and SEARCHINF入力不可項目入力済み both take the field name as their first
                ' value.
                Case MessageID.SEARCHINF日付不正
                    Return New String() _
                    {KEY項目名}
                Case MessageID.SEARCHINF検索不可画面属性
                Case MessageID.SEARCHINF検索不可画面バーコード
                Case MessageID.SEARCHINF世帯検索不能
                Case MessageID.SEARCHINF世帯検索対象未表示
                Case MessageID.SEARCHINF名簿番号入力不正
                Case MessageID.SEARCHINF名簿番号入力抜け
                Case MessageID.SEARCHINF入力不可項目入力済み
                    Return New String() _
                    {KEY項目名}
                ' The count is inserted as given, so callers format the number themselves.
                Case MessageID.SEARCHINF抽出件数過多
                    Return New String() _
                    {KEY表示件数}
                Case MessageID.SEARCHINF抽出なし
                Case MessageID.SEARCHINF抽出なしバーコード
                Case MessageID.SEARCHINF抽出なし単身世帯
                Case MessageID.SEARCHINF受付可能選挙なし
                Case MessageID.SEARCHINF受付可能選挙なし交付
                Case MessageID.SEARCHINF受付可能選挙なし受理
                Case MessageID.SEARCHINF受付可能選挙なし受理南極
                Case MessageID.SEARCHINF受付可能選挙なし受理船員
                Case MessageID.SEARCHINF受付可能選挙なし返票
                Case MessageID.SEARCHINF受付場所受付不可開票区
                    ' This order fixes the argument order for callers. The location goes in the
                    ' first value and the process name in the second.
                    Return New String() _
                    {KEY受付場所, KEY処理名}
                Case MessageID.SEARCHINF期日前対象者
                Case MessageID.SEARCHQUS期日前対象者
                Case MessageID.SEARCHINF不在者対象者
                Case MessageID.SEARCHQUS不在者対象者
                Case MessageID.SEARCHINFコード桁数不正
            End Select
        End If
        '受付---------------------------------------------
        If intID >= ID_MIN_ACCEPT And intID < ID_MIN_ACCEPT + 1000 Then
            Select Case intID
                Case MessageID.ACCEPTINF受付完了期日前
                Case MessageID.ACCEPTINF受付完了期日前返票
                Case MessageID.ACCEPTINF受付完了当日
                Case MessageID.ACCEPTINF受付完了当日返票
                Case MessageID.ACCEPTINF受付完了不在直接
                Case MessageID.ACCEPTINF受付完了交付
                Case MessageID.ACCEPTINF受付完了一括交付
                Case MessageID.ACCEPTINF受付完了受理
                Case MessageID.ACCEPTINF受付完了一括受理
                Case MessageID.ACCEPTINF受付完了不在返票
                Case MessageID.ACCEPTINF受付完了返戻
                Case MessageID.ACCEPTINF受付完了代理
                Case MessageID.ACCEPTINF受付完了代理更新
                Case MessageID.ACCEPTINF受付完了再発行
                Case MessageID.ACCEPTINF取消完了
                Case MessageID.ACCEPTINF取消完了再発行
                Case MessageID.ACCEPTINF取消完了返戻
                Case MessageID.ACCEPTINF取消完了交付
                Case MessageID.ACCEPTINF取消完了受理
                Case MessageID.ACCEPTINF取消完了返票
                ' Only the process name is listed, so a second value passed with ACCEPTQUS受付実施 is
                ' ignored.
                Case MessageID.ACCEPTQUS受付実施
                    Return New String() _
                    {KEY処理名}
                Case MessageID.ACCEPTQUS受付実施一括交付
                Case MessageID.ACCEPTQUS受付実施一括受理
                Case MessageID.ACCEPTQUS受付実施返戻世帯
                Case MessageID.ACCEPTQUS拒否実施
                Case MessageID.ACCEPTQUS拒否実施代理
                Case MessageID.ACCEPTQUS取消実施
                Case MessageID.ACCEPTQUS取消実施再発行
                Case MessageID.ACCEPTQUS取消実施返戻
                Case MessageID.ACCEPTQUS取消実施返戻世帯
                Case MessageID.ACCEPTQUS取消実施交付
                Case MessageID.ACCEPTQUS取消実施受理
                Case MessageID.ACCEPTQUS取消実施返票
                ' The eight absence and early-voting notices from ACCEPTINF不在対象者 to
                ' ACCEPTQUS期日前対象選挙 all take the date name as their first value.
                Case MessageID.ACCEPTINF不在対象者
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTQUS不在対象者
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTINF不在対象選挙
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTQUS不在対象選挙
                    Return New String() _
                    {KEY処理日名}
                ' ACCEPTQUS不在対象期日前実施 has no key, so its fixed text ignores any values passed.
                Case MessageID.ACCEPTQUS不在対象期日前実施
                Case MessageID.ACCEPTINF期日前対象者
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTQUS期日前対象者
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTINF期日前対象選挙
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTQUS期日前対象選挙
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTQUS期日前対象不在実施
                Case MessageID.ACCEPTINF再発行不可
                Case MessageID.ACCEPTINF再発行不可処理日
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTQUS本日外受付
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTINF本日外受付当日
                Case MessageID.ACCEPTQUS立会人未設定受付
                Case MessageID.ACCEPTQUS代理補助者登録
                Case MessageID.ACCEPTINF選挙未選択
                Case MessageID.ACCEPTINF不可選挙選択
                    Return New String() _
                    {KEY処理名}
                Case MessageID.ACCEPTINF不可選挙選択取消
                Case MessageID.ACCEPTINF受付日未指定
                    Return New String() _
                    {KEY処理日名}
                Case MessageID.ACCEPTINF日付入力不正
                    Return New String() _
                    {KEY項目名}
                Case MessageID.ACCEPTINF項目未入力
                    Return New String() _
                    {KEY項目名}
                Case MessageID.ACCEPTINF項目未指定
                    Return New String() _
                    {KEY項目名}
                Case MessageID.ACCEPTINF項目未選択
                    Return New String() _
                    {KEY項目名}
                Case MessageID.ACCEPTINF期日前不可端末
                Case MessageID.ACCEPTINF期日前拒否不可端末
                Case MessageID.ACCEPTINF当日不可端末
                Case MessageID.ACCEPTINF当日拒否不可端末
                Case MessageID.ACCEPTINF当日不可選挙選択
                Case MessageID.ACCEPTINF拒否不可画面
                Case MessageID.ACCEPTINF代理登録不可画面
                Case MessageID.ACCEPTINF代理投票未実行
                Case MessageID.ACCEPTINF代理投票済未選択
                Case MessageID.ACCEPTINF代理済投票以外選択
                Case MessageID.ACCEPTINF返戻理由変更不可
                Case MessageID.ACCEPTINF返戻日変更不可
                ' The household count message takes its count as the first value, like the search
                ' count message.
                Case MessageID.ACCEPTINF世帯一括件数過多
                    Return New String() _
                    {KEY表示件数}
                Case MessageID.ACCEPTINF世帯一括該当なし
                Case MessageID.ACCEPTINF送付先内容確認
                Case MessageID.ACCEPTINF送付先内容確認未入力
                Case MessageID.ACCEPTINF取消不可画面
                Case MessageID.ACCEPTINF取消投票未実行
                Case MessageID.ACCEPTINF取消返戻未実行
                Case MessageID.ACCEPTINF取消返戻未実行世帯
                Case MessageID.ACCEPTINF取消返戻再発行済世帯
                Case MessageID.ACCEPTINF取消交付以外
                Case MessageID.ACCEPTINF取消受理以外
            End Select
        End If
        '印刷---------------------------------------------
        If intID >= ID_MIN_PRINT And intID < ID_MIN_PRINT + 1000 Then
            Select Case intID
                Case MessageID.PRINTQUSラベル実行バーコード
                Case MessageID.PRINTQUSラベル実行宛名施設
                Case MessageID.PRINTQUSラベル実行宛名個人
                Case MessageID.PRINTQUSラベル実行宛名送付先
                Case MessageID.PRINTQUSラベル実行宛名異動先
                Case MessageID.PRINTQUS実行入場券
                Case MessageID.PRINTQUS転用登録再発行日処理日
                Case MessageID.PRINTQUS転用登録再発行日返戻日
                Case MessageID.PRINTINFラベル実行不可画面
                Case MessageID.PRINTINF宛名施設該当なし
                Case MessageID.PRINTINF宛名送付先情報なし
                Case MessageID.PRINTINFバーコード対象未指定
                Case MessageID.PRINTINF宣誓書対象未指定
                Case MessageID.PRINTINF不在対象未指定
                ' PRINTINF項目未指定 is the only print ID that lists a key.
                Case MessageID.PRINTINF項目未指定
                    Return New String() _
                    {KEY項目名}
                Case MessageID.PRINTINF返戻受付なし
                Case MessageID.PRINTINF再発行受付なし
            End Select
        End If
        '他---------------------------------------------
        If intID >= ID_MIN_OTHER And intID < ID_MIN_OTHER + 1000 Then
            Select Case intID
                Case MessageID.OTHERQUS画面消去確認F3
                    ' The process name goes in the first value and the F3 label in the second. The
                    ' F4 message below uses the same order.
                    Return New String() _
                    {KEY処理名, KEYF3クリア}
                Case MessageID.OTHERQUS画面消去確認F4
                    Return New String() _
                    {KEY処理名, KEYF4クリア}
                Case MessageID.OTHERQUS編集破棄
                Case MessageID.OTHERQUS編集破棄施設選択実施
                Case MessageID.OTHERQUS編集破棄画面終了
                Case MessageID.OTHERINFバーコード読取受付
                    Return New String() _
                    {KEY処理名}
                Case MessageID.OTHERQUSバーコード検索による破棄確認
                    Return New String() _
                    {KEY処理名}
                Case MessageID.OTHERQUS選挙人指定追加
                Case MessageID.OTHERQUS選挙人指定解除
                Case MessageID.OTHERINF選挙人交付済なし
                ' The update confirmation and update notice both take the time as their first
                ' value.
                Case MessageID.OTHERQUS当日投票数更新確認
                    Return New String() _
                    {KEY統計時刻}
                Case MessageID.OTHERQUS当日投票数更新完了
                    Return New String() _
                    {KEY統計時刻}
                ' OTHERINF当日投票数システム日付不正 is an empty case, so values passed with it are ignored.
                Case MessageID.OTHERINF当日投票数システム日付不正
                Case MessageID.OTHERINF当日投票数該当情報なし
                    Return New String() _
                    {KEY統計時刻}
                Case MessageID.OTHERINF世帯情報使用不可端末
                Case MessageID.OTHERINF施設番号不正
                Case MessageID.OTHERINF施設番号未登録
                Case MessageID.OTHERINF選挙人指定重複
                ' The four field messages at the end of this band each take the field name as
                ' their first value.
                Case MessageID.OTHERINF項目未入力
                    Return New String() _
                    {KEY項目名}
                Case MessageID.OTHERINF項目未選択
                    Return New String() _
                    {KEY項目名}
                Case MessageID.OTHERINF項目入力値不正
                    Return New String() _
                    {KEY項目名}
                Case MessageID.OTHERINF項目選択不能
                    Return New String() _
                    {KEY項目名}
            End Select
        End If
        '----
        Return New String() {}
    End Function
    '----------------------------------------------------------------------
    '与えられたメッセージIDから対象のMessageオブジェクトを返す関数
    '   引数...intID:調査対象となる文字列のID
    '   戻値...MessageValue:Messageオブジェクト
    '----------------------------------------------------------------------
    Private Function getFromID(ByRef intID As MessageID) As MessageValue
        'nullでコレクション走査
        getFromID = Nothing
        ' This is a linear scan that returns the first entry with a matching ID. It returns
        ' Nothing when the list is Nothing, which happens before CreateData or after Dispose.
        If mMessages IsNot Nothing Then
            With mMessages
                Dim intL As Integer
                For intL = 0 To .Count - 1
                    ' Only CreateData adds to this private list, and it adds MessageValue objects
                    ' only, so the CType here does not fail.
                    If CType(mMessages.Item(intL), MessageValue).ID = intID Then
                        'IDなら返し脱
                        getFromID = CType(mMessages.Item(intL), MessageValue)
                        ' Exit For keeps the first match, which is the earliest entry CreateData
                        ' added for that value.
                        Exit For
                    End If
                Next
            End With
        End If
    End Function
    '----------------------------------------------------------------------
    'MessageValueから表示用文字列を作成して返す関数
    '   引数...objMessage:メッセージオブジェクト
    '           strValue1:可変メッセージにて使用される変数１
    '           strValue2:可変メッセージにて使用される変数２
    '           strMessageAdd1:メッセージの前に追加される語句
    '           strMessageAdd2:メッセージの後に追加される語句
    '   戻値...String:表示用文字列
    '----------------------------------------------------------------------
    Private Function getMessageText(ByRef objMessage As MessageValue, ByRef strValue1 As String, ByRef strValue2 As String, ByRef strMessageAdd1 As String, ByRef strMessageAdd2 As String) As String
        ' strMessageAdd1 and strMessageAdd2 must not be Nothing, because their Length is read. The
        ' public overloads pass String.Empty for any phrase the caller omits.
        Dim strReplace As String()
        ' Placeholders are positional. The first key from getReplaceKey takes strValue1 and the
        ' second takes strValue2. String.Replace changes every occurrence of a key, and a Nothing
        ' value removes the key from the text. When the ID has no keys, both values are ignored.
        getMessageText = objMessage.Text
        ' The keys come from the built-in table for the ID, not from the message itself. A text
        ' loaded from the database is filled only where it uses the same bracketed keys.
        strReplace = getReplaceKey(objMessage.ID)
        If strReplace.Length > 0 Then
            '置換1
            getMessageText = getMessageText.Replace(strReplace(0), strValue1)
            ' Example: SEARCHINF受付場所受付不可開票区 with ("本庁", Nothing) gives "本庁 でを行うことはできません。", since a
            ' Nothing value removes the second key.
            If strReplace.Length > 1 Then
                '置換2
                getMessageText = getMessageText.Replace(strReplace(1), strValue2)
            End If
        End If
        '頭追加
        If strMessageAdd1.Length > 0 Then getMessageText = strMessageAdd1 & getMessageText
        '後キャット
        If strMessageAdd2.Length > 0 Then getMessageText = getMessageText & strMessageAdd2
        ' For the memo message the whole result is strValue1. The stored text, placeholders,
        ' prefix and suffix all have no effect on it.
        If objMessage.ID = MessageID.PERSONINFメモ Then
            'メモ情報表示特例
            getMessageText = strValue1
        End If
    End Function
    '----------------------------------------------------------------------
    'オブジェクトの値を文字列として返す関数
    '   引数...objValue:オブジェクト
    '           strNull:DBNull時文字列
    '   戻値...String:オブジェクトの値
    '----------------------------------------------------------------------
    Private Function getString(ByRef objValue As Object, ByVal strNull As String) As String
        ' DBNull gives strNull, which is Nothing for the only call here. That lets the caller
        ' treat a null column exactly like a missing row.
        If IsDBNull(objValue) Then '値はDBNullなのか？
            getString = strNull
        Else
            ' The Try exists only for the cast. DirectCast throws for a value that is not a
            ' String, such as a number, and the Catch uses ToString instead.
            Try
                ' A Nothing objValue is not DBNull and also passes the cast, so it returns
                ' Nothing.
                getString = DirectCast(objValue, String)
            Catch ex As Exception
                ' A non-string column value falls back to its ToString form instead of failing the
                ' read.
                getString = objValue.ToString
            End Try
        End If
    End Function
    '----------------------------------------------------------------------
    'システム設定を取得、更新する関数
    '   引数...なし
    '   戻値...なし
    '----------------------------------------------------------------------
    Private Sub setSystemSetting()
        '変換用キーに代わる値名称密結合
        '県名
        mVALUEFIX県 = KEYFIX県
        ' "県" is the default, and it is replaced only when the system setting gives a name longer
        ' than one character.
        If AppGlobal.System Is Nothing = False Then
            '県名オブジェクトがあれば適用
            If AppGlobal.System.PrefectureName Is Nothing = False Then
                If AppGlobal.System.PrefectureName.Length > 1 Then
                    ' Only the last character of the prefecture name is kept. Example: "大阪府" gives
                    ' "府", so the default text reads "府内転出者" and "府政選挙". A name of one character
                    ' or fewer, or a missing name, keeps "県".
                    mVALUEFIX県 = _
                    AppGlobal.System.PrefectureName.Substring((AppGlobal.System.PrefectureName.Length - 1))
                End If
            End If
        End If
        ' The default is the key text itself, so a failed lookup leaves the message text
        ' unchanged.
        mVALUEFIX新住所地 = KEYFIX新住所地
        ' This check mirrors the one in CreateData, so without a database neither the name lookup
        ' nor the message table read is attempted.
        If AppGlobal.DB IsNot Nothing Then
            If AppGlobal.DB.IsCreated = True Then
                Dim DBTable14 As DataTable
                Dim strValue As String
                Dim dbTableIdoJiyuIppan As String
                strValue = Nothing
                DBTable14 = Nothing
                '異動事由一般マスタ呼称
                Try
                    ' Only the first row the query returns is used. A missing table, no row, or a
                    ' query error all leave the default "新住所地".
                    dbTableIdoJiyuIppan = _
                    "SELECT [DataS]AS[名称]" & _
                    " FROM [異動事由一般マスタ]" & _
                    " WHERE [CodeI]=32;"
                    ' If GetDataTable returns Nothing, the Rows access below throws, and the Catch
                    ' turns that into the default name.
                    DBTable14 = _
                    AppGlobal.DB.GetDataTable( _
                    dbTableIdoJiyuIppan)
                    ' Only row 0 is read. The name comes from the column aliased 名称 in the query,
                    ' so the alias and the column name used here must match.
                    If 0 < DBTable14.Rows.Count Then
                        strValue = _
                        Me.getString(DBTable14.Rows(0).Item("名称"), Nothing) '呼称
                    End If
                Catch ex As Exception
                    'このDBテーブルは空でもOK
                    strValue = Nothing
                Finally
                    ' The table is disposed on both the success and failure paths before its value
                    ' is used.
                    If DBTable14 IsNot Nothing Then
                        DBTable14.Dispose()
                        DBTable14 = Nothing
                    End If
                End Try
                ' The value is trimmed. An empty or whitespace-only name keeps the default key
                ' text, so the message never has a blank gap.
                If strValue IsNot Nothing = True Then
                    '更新
                    strValue = strValue.Trim
                    ' Trim removes full-width spaces too. Example: a name of only full-width
                    ' spaces trims to empty and keeps the default key text.
                    If strValue.Length > 0 Then
                        mVALUEFIX新住所地 = strValue
                    End If
                End If
            End If
        End If
    End Sub
    '----------------------------------------------------------------------
    'メッセージを表示する関数
    '   引数...frmOwner:呼び出し元フォーム
    '           intID: 表示するメッセージのID
    '           strValue1:可変メッセージにて使用される変数１
    '           strValue2:可変メッセージにて使用される変数２
    '           bolNoFocus: 標準フォーカス変更を行わない場合-True
    '           strMessageAdd1:メッセージの前に追加する語句
    '           strMessageAdd2:メッセージの後ろに追加する語句
    '           bolUseStack: TRUE=スタックの内容を追加-FALSE=追加しない
    '   戻値...Boolean:True=OK False=Cancel
    '----------------------------------------------------------------------
    Private Function showMessage(ByRef frmOwner As FormBasis, ByRef intID As MessageID, ByRef strValue1 As String, ByRef strValue2 As String, ByRef bolNoFocus As Boolean, ByRef strMessageAdd1 As String, ByRef strMessageAdd2 As String, ByRef bolUseStack As Boolean) As Boolean
        Dim DIA As MessageDialog
        ' ACC is set only for the memo on an accept form, and DIA only for other box kinds, so at
        ' most one of them is non-Nothing below.
        Dim ACC As FormBasisAccept
        Dim objMessage As MessageValue
        Dim strText As String
        Dim strStack As String
        Dim strWk As String
        Dim bolResult As Boolean
        ' brWk1 has two uses. It is first the flag passed to SetButtonDefault, then it is reset to
        ' False and records whether custom colours were applied.
        Dim brWk1 As Boolean
        'ステップ1.メッセージ情報を取得
        objMessage = getFromID(intID)
        '該当なしと判断すると、
        If objMessage Is Nothing Then
            'スタッククリアして表示はしない事とする
            StackClear()
            ' An ID with no entry returns True, which reads as OK/Yes to the caller. This happens
            ' when CreateData has not run or Dispose has been called. The stack is cleared here
            ' too, so stacked lines are never carried over to a later call.
            Return True
        End If
        'OKボタンがデフォルト
        bolResult = True
        '既定の表示種別がNO優先の場合
        If getDefaultShowKind(intID) = MessageShowKind.BOX_YESNO_N Then
            'NO
            bolResult = False
        End If
        ' The starting result comes from the built-in kind for this ID, not from the kind stored
        ' in the message, which the database can override. A message that ends up hidden (NONE)
        ' therefore returns False only when its built-in kind is BOX_YESNO_N, and True otherwise.
        With objMessage
            'ステップ2.文字列を生成
            If .ShowKind = MessageShowKind.NONE Then
                '表示しないと記録されているものがある
                'スタッククリアして表示はしない事とする
                StackClear()
                ' A hidden message still clears the stack and shows nothing: no flash, no sound,
                ' no dialog. The caller gets the default answer as if the user had pressed the
                ' default button.
                Return bolResult
            End If
            ' Text is built only after the hidden check, so a hidden message never calls
            ' getMessageText or getReplaceKey.
            strText = getMessageText(objMessage, strValue1, strValue2, strMessageAdd1, strMessageAdd2)
            'ステップ3.スタック参照等の処理
            If bolUseStack = True And mTextStack IsNot Nothing Then
                ' Stacked lines are joined with "↓" and empty entries are skipped. Example: stack
                ' "A", "", "B" and message "C" give "A↓B↓C". Stacked lines always come before the
                ' message, and before any prefix the message carries.
                strStack = String.Empty
                For intL As Integer = 0 To mTextStack.Count - 1
                    ' Every stacked entry comes from getMessageText. A Nothing entry, possible
                    ' only for the memo with a Nothing first value, would throw when its Length is
                    ' read.
                    strWk = DirectCast(mTextStack.Item(intL), String)
                    If strWk.Length > 0 Then
                        If strStack.Length > 0 Then
                            strStack = strStack & "↓" & strWk
                        Else
                            strStack = strWk
                        End If
                    End If
                Next
                '現在書き：stack：今回：という順
                If strStack.Length > 0 Then
                    ' If the message's own text is empty, only the joined stack is shown, with no
                    ' trailing "↓".
                    If strText.Length > 0 Then
                        strText = strStack & "↓" & strText
                    Else
                        strText = strStack
                    End If
                End If
            End If
            'スタッククリアは常に行われる
            StackClear()
            'ステップ4.メッセージオーナー形式に合わせてメッセージを出す
            'ボックスクラスをNothingしておき表示は最後にする
            DIA = Nothing
            ' By this point the stack is empty whether or not bolUseStack was True. A plain Show
            ' call therefore throws away anything stacked before it, and only StackShow puts
            ' stacked lines into the text.
            ACC = Nothing
            ' This branches on the stored kind, which may differ from the built-in one used for
            ' the default result above.
            Select Case .ShowKind
                ' A status label cannot show breaks, so the text is flattened the same way as in
                ' DoEffectOnly before it is shown.
                Case MessageShowKind.STATUSBAR
                    'とりあえずアクセプトだけステータスバーOK
                    '特殊改行類を排除する
                    strText = strText.Replace("↓", " ")
                    ' CR-LF pairs are replaced first so that each pair becomes one space, not two.
                    strText = strText.Replace(vbCrLf, " ")
                    strText = strText.Replace(vbCr, " ")
                    strText = strText.Replace(vbLf, " ")
                    ' Only these two owner types have a status label. For any other owner the
                    ' status text is dropped, but the flash and sound below still run.
                    If TypeOf frmOwner Is FormBasisAccept Then
                        ' TypeOf also matches derived types, so any form deriving from
                        ' FormBasisAccept takes this branch before the household-list test.
                        With CType(frmOwner, FormBasisAccept)
                            '1.文字列
                            .LblStateBar.Text = strText
                            '2.ヒントデリゲート初期化
                            .TipStateBar.SetToolTip(.LblStateBar, strText)
                            ' The tooltip repeats the full text so a line that is too long for the
                            ' label can still be read.
                            .TipStateBar.Active = True
                        End With
                    ElseIf TypeOf frmOwner Is 返戻登録_世帯一覧 Then
                        '返戻世帯だけ特例で追加、ここでもステータスバーOK
                        With CType(frmOwner, 返戻登録_世帯一覧)
                            '1.文字列
                            .LblMessage.Text = strText
                        End With
                    End If
                ' The three box kinds share this branch. They differ only in Cancel visibility,
                ' the button flag, FocusSetOk and the default result chosen at the top.
                Case MessageShowKind.BOX_OK, _
                    MessageShowKind.BOX_YESNO_Y, _
                    MessageShowKind.BOX_YESNO_N
                    'ボックス-メモ
                    If intID = MessageID.PERSONINFメモ Then
                        'メモはLEFT.SHIFTのトリガのみで実行
                        If TypeOf frmOwner Is FormBasisAccept Then
                            ' A memo with a box kind never builds a dialog. It only calls
                            ' ShowMemo, and only on an accept form. Its return value stays the
                            ' default result, and its sound is played below because no dialog
                            ' exists.
                            ACC = CType(frmOwner, FormBasisAccept)
                        End If
                    Else
                        'ボックス-一般
                        DIA = New MessageDialog
                        'メッセージ
                        DIA.MessageClear = True
                        ' Only BOX_OK hides Cancel. Both Yes/No kinds show it.
                        DIA.CancelVisible = _
                        Not (.ShowKind = MessageShowKind.BOX_OK)
                        'デフォルトフォーカス設定(キャンセルボタン)
                        brWk1 = bolNoFocus
                        ' bolNoFocus counts only for BOX_OK, or for a non-accept owner. For Yes/No
                        ' kinds, ACCEPTQUS受付実施 always passes False. Every other Yes/No message on
                        ' an accept form always passes True, whatever the caller asked for.
                        If .ShowKind <> MessageShowKind.BOX_OK Then
                            ' Example: ACCEPTQUS取消実施 on an accept form passes True. The same
                            ' message on another kind of form passes the caller's bolNoFocus.
                            Select Case intID
                                Case MessageID.ACCEPTQUS受付実施
                                    'キャンセル固定
                                    brWk1 = False
                                Case Else
                                    'OKボタン
                                    If TypeOf frmOwner Is FormBasisAccept Then
                                        brWk1 = True
                                    End If
                            End Select
                        End If
                        ' The value passed was settled above, and bolNoFocus applies only where
                        ' the rules above leave it in place.
                        DIA.SetButtonDefault(brWk1)
                        'OK、YESを表す定数
                        'キャンセル、NOを表す定数
                        DIA.FocusSetOk = _
                        Not (.ShowKind = MessageShowKind.BOX_YESNO_N)
                        ' Only OK maps to a True return. Any other close, including Cancel or
                        ' closing the window, returns False.
                        DIA.ResultButtonOK = DialogResult.OK
                        ' Other DialogResult values match neither button, so the result read after
                        ' Show is False for them.
                        DIA.ResultButtonCancel = DialogResult.Cancel
                        '背景色1と文字色1が有効であれば、
                        brWk1 = False
                        ' Both colours must pass IsColor for either to be used. One valid colour
                        ' on its own is ignored, and the owner's colours are taken instead.
                        If IsColor(.BoxBackColor) = True Then
                            ' The foreground colour is tested only after the background passes, so
                            ' both must be in range before either is applied.
                            If IsColor(.BoxForeColor) = True Then
                                ' &HFF000000 is the Integer -16777216. Adding a value in 0 to
                                ' &HFFFFFF therefore stays within Integer and makes the colour
                                ' fully opaque. Example: &H336699 becomes &HFF336699. Values
                                ' outside that range would change the alpha byte, which is why
                                ' IsColor guards this.
                                DIA.BackColor = Color.FromArgb(CType(&HFF000000 + .BoxBackColor, Integer))
                                ' The same conversion as the background: a value in range becomes
                                ' a fully opaque colour.
                                DIA.ForeColor = Color.FromArgb(CType(&HFF000000 + .BoxForeColor, Integer))
                                DIA.ButtonBackColor = DIA.BackColor
                                ' The same colour pair is copied to the dialog, its buttons and
                                ' its focused buttons, so the whole box uses one background and
                                ' one text colour.
                                DIA.ButtonForeColor = DIA.ForeColor
                                DIA.ButtonFocusBackColor = DIA.BackColor
                                DIA.ButtonFocusForeColor = DIA.ForeColor
                                '色設定済み
                                brWk1 = True
                            End If
                        End If
                        If brWk1 = False Then
                            '色の指定がないならフォームオーナーから取る
                            DIA.SetFormColor(frmOwner)
                        End If
                        ' frmOwner.Text is read here, so dialog kinds need a non-null owner. The
                        ' status-bar path only uses TypeOf tests and tolerates Nothing.
                        DIA.Text = frmOwner.Text 'タイトルバーにオーナーのテキスト
                        ' A caption made only of spaces counts as empty and is replaced by the
                        ' application title.
                        If DIA.Text.Trim.Length < 1 Then
                            'テキストがない場合は、アプリ名から
                            DIA.Text = My.Resources.Resources.Title
                        End If
                        ' Title order: the stored BoxTitle if it is not empty, otherwise the
                        ' owner's caption, otherwise the application title from resources.
                        If .BoxTitle IsNot Nothing Then
                            ' BoxTitle is tested for Nothing first so that Length is never read on
                            ' Nothing. An empty title keeps the caption chosen above.
                            If .BoxTitle.Length <> 0 Then
                                'タイトルの指定があればそれを使用
                                DIA.Text = .BoxTitle
                            End If
                        End If
                        '文字列
                        DIA.MessageText = strText
                        DIA.MessageSourceVisible = False
                        ' The icon comes from the stored message's kind. Each system kind maps to
                        ' the SystemIcons member of the same meaning.
                        Select Case .IconType
                            Case MessageIconKind.SYS_INFORMATION
                                DIA.MessageIcon = _
                                System.Drawing.SystemIcons.Information
                            Case MessageIconKind.SYS_QUESTION
                                DIA.MessageIcon = _
                                System.Drawing.SystemIcons.Question
                            Case MessageIconKind.SYS_WARNING
                                DIA.MessageIcon = _
                                System.Drawing.SystemIcons.Warning
                            Case MessageIconKind.SYS_ERROR
                                DIA.MessageIcon = _
                                System.Drawing.SystemIcons.Error
                            Case MessageIconKind.CUSTOM
                                ' A custom icon path that cannot be loaded as an icon shows the
                                ' dialog with no icon instead of failing.
                                Try
                                    ' The Icon(String) constructor treats IconLocation as a file
                                    ' name, so a missing or unreadable file lands in the Catch.
                                    DIA.MessageIcon = _
                                    New System.Drawing.Icon(.IconLocation)
                                Catch ex As Exception
                                    DIA.MessageIcon = Nothing
                                End Try
                            ' Any icon kind not listed above gets no icon.
                            Case Else
                                DIA.MessageIcon = Nothing
                        End Select
                        'サウンド再生用
                        DIA.SoundKind = .SoundKind
                        ' For dialogs the sound is handed to the dialog and is not played here, so
                        ' it is played only once.
                        DIA.SoundLocation = .SoundLocation
                    End If
            End Select
            '背面点滅---------------------------------------------
            '物理メッセージへ代入する場合は以下を使用、いったん文字列に
            MessageEffector.BackFlash(.BackFlashCount, .BackFlashTime, _
                .BackFlashColor1, .BackFlashColor2, False)
            ' Status-bar and memo display have no dialog to play the sound, so it is played here
            ' right after the flash starts.
            If DIA Is Nothing Then
                'ボックス表示の場合はサウンド等の処理はボックスの
                'Activateにて実施する、それ以外はここにて実施する
                MessageEffector.PlaySound(.SoundKind, .SoundLocation)
            End If
            '表示
            '----------
            If ACC IsNot Nothing Then
                ' ShowMemo gets no text, so the memo's content is not passed from this method.
                ACC.ShowMemo()
            ElseIf DIA IsNot Nothing Then
                'メッセージのクローズはメッセージダイアログ内で実行
                DIA.Show()
                ' The answer is read right after Show returns and before the dialog is closed and
                ' disposed below.
                bolResult = DIA.ResultMessage = DialogResult.OK
            End If
            'ダイアログを消す
            If DIA IsNot Nothing Then
                ' Close and Dispose run for every dialog built, whichever button was pressed and
                ' however the dialog was closed.
                DIA.Close()
                ' Dispose is skipped if Close has already disposed the form.
                If Not DIA.IsDisposed Then DIA.Dispose()
                DIA = Nothing
            End If
            ' ACC is cleared so the form reference is not held past this call.
            ACC = Nothing
        End With
        ' For status-bar and memo display, nothing asks the user, so this is the default result
        ' chosen at the top.
        Return bolResult
    End Function
End Class
