''' <summary>
''' メッセージ1件分の設定値
''' </summary>
''' <remarks>
''' 既定値はコンストラクタで MessageSetting から受け取り、GetValue で [メッセージマスタ] の
''' 登録内容(編集可能な項目だけ)に置き換えます。
''' 色は RRGGBB の整数で、-1 は指定なしです。
''' </remarks>
Public Class MessageValue

#Region "メッセージマスタの列名"
    ''' <summary>
    ''' These are the column names GetValue looks up in the master table; hasValue skips any column
    ''' the table lacks, so a narrower SELECT still works.
    ''' </summary>
    Private Const COL_ID As String = "ID"
    Private Const COL_SHOW_KIND As String = "表示種別"
    Private Const COL_TEXT As String = "メッセージ"
    Private Const COL_ICON_TYPE As String = "アイコン種別"
    Private Const COL_ICON_LOCATION As String = "アイコンファイル"
    Private Const COL_SOUND_KIND As String = "サウンド種別"
    Private Const COL_SOUND_LOCATION As String = "サウンドファイル"
    Private Const COL_FLASH_COUNT As String = "点滅回数"
    Private Const COL_FLASH_TIME As String = "点滅間隔"
    Private Const COL_FLASH_COLOR1 As String = "点滅色１"
    Private Const COL_FLASH_COLOR2 As String = "点滅色２"
    Private Const COL_BOX_BACK_COLOR As String = "背景色"
    Private Const COL_BOX_FORE_COLOR As String = "文字色"
    Private Const COL_BOX_TITLE As String = "タイトル"
#End Region

    ''' <summary>
    ''' GetValue finds its row by this value: the master's ID column is converted to Integer and
    ''' compared with this enum's integer value.
    ''' </summary>
    Public ID As MessageID                  'メッセージID
    Public Name As String                   '名称
    Public Text As String                   'メッセージ
    Public ShowKind As MessageShowKind      '表示種別
    Public Explanation As String            '説明
    Public EditLevel As Integer             '編集可能なユーザーレベル

    '編集可否
    Public EditShowKind As Boolean
    ''' <summary>
    ''' Together with EditShowKind above, these flags gate GetValue: a group whose flag is False
    ''' keeps its constructor defaults whatever the master row holds.
    ''' </summary>
    Public EditText As Boolean
    Public EditIcon As Boolean
    Public EditSound As Boolean
    Public EditFlash As Boolean
    Public EditBox As Boolean

    '背景画面の点滅
    Public BackFlashCount As Byte = 0
    ''' <summary>
    ''' BackFlashCount and BackFlashTime are filled with Convert.ToByte and Convert.ToInt16, so a
    ''' master value outside 0 to 255 or outside the Int16 range throws OverflowException in
    ''' GetValue.
    ''' </summary>
    Public BackFlashTime As Short = 0
    Public BackFlashColor1 As Integer = -1
    Public BackFlashColor2 As Integer = -1
    'サウンド
    Public SoundKind As SoundKind = SoundKind.NONE
    Public SoundLocation As String = String.Empty
    'ボックス
    Public BoxBackColor As Integer = -1
    Public BoxForeColor As Integer = -1
    Public BoxTitle As String = String.Empty
    'アイコン
    Public IconType As MessageIconKind = MessageIconKind.NONE
    Public IconLocation As String = String.Empty

    Public Sub New(ByVal intID As MessageID, ByVal strName As String, ByVal strText As String, _
                   ByVal enmShowKind As MessageShowKind, ByVal strExplanation As String, _
                   ByVal intEditLevel As Integer, ByVal bolEditShowKind As Boolean, _
                   ByVal bolEditText As Boolean, ByVal bolEditIcon As Boolean, _
                   ByVal bolEditSound As Boolean, ByVal bolEditFlash As Boolean, ByVal bolEditBox As Boolean)
        Me.ID = intID
        Me.Name = strName
        Me.Text = strText
        Me.ShowKind = enmShowKind
        Me.Explanation = strExplanation
        Me.EditLevel = intEditLevel
        Me.EditShowKind = bolEditShowKind
        Me.EditText = bolEditText
        Me.EditIcon = bolEditIcon
        Me.EditSound = bolEditSound
        Me.EditFlash = bolEditFlash
        Me.EditBox = bolEditBox

        ' 表示種別に合わせたアイコンとサウンドを既定にする
        Select Case enmShowKind
            ' These defaults come only from the constructor's show kind; a ShowKind replaced later
            ' by GetValue does not re-run this choice.
            Case MessageShowKind.BOX_OK
                Me.IconType = MessageIconKind.SYS_INFORMATION
                Me.SoundKind = SoundKind.SYSTEM_ASTERISK
            ' Both yes/no variants get the question icon and sound; a show kind not listed here
            ' keeps IconType NONE and SoundKind NONE.
            Case MessageShowKind.BOX_YESNO_Y, MessageShowKind.BOX_YESNO_N
                Me.IconType = MessageIconKind.SYS_QUESTION
                Me.SoundKind = SoundKind.SYSTEM_QUESTION
        End Select
    End Sub

    ''' <summary>
    ''' [メッセージマスタ]の登録内容を読み込む
    ''' </summary>
    ''' <param name="tblMaster">[メッセージマスタ]全件(ID, 画面種別 順)</param>
    ''' <remarks>このIDの最初の行(画面種別の最小)を使います。表にない列と NULL の値は既定値のままです。</remarks>
    Public Sub GetValue(ByVal tblMaster As DataTable)
        ' A missing table leaves every field at its constructor value.
        If tblMaster Is Nothing Then Return
        Dim rowValue As DataRow = Nothing
        ' A linear scan that stops at the first matching row, so which row wins depends on the
        ' order the caller supplies; the loop itself does not sort.
        For Each row As DataRow In tblMaster.Rows
            ' The DBNull test comes first because Convert.ToInt32 cannot convert DBNull; rows with
            ' a null ID are passed over.
            If Not IsDBNull(row(COL_ID)) AndAlso Convert.ToInt32(row(COL_ID)) = CInt(Me.ID) Then
                rowValue = row
                Exit For
            End If
        Next
        ' An ID that is absent from the master keeps all defaults.
        If rowValue Is Nothing Then Return

        If EditShowKind AndAlso hasValue(rowValue, COL_SHOW_KIND) Then
            ' The integer is cast without checking that it is a defined MessageShowKind, so an
            ' unknown number is stored as that number.
            Me.ShowKind = CType(Convert.ToInt32(rowValue(COL_SHOW_KIND)), MessageShowKind)
        End If
        If EditText AndAlso hasValue(rowValue, COL_TEXT) Then
            Me.Text = rowValue(COL_TEXT).ToString()
        End If
        If EditIcon Then
            ' Icon type and icon file are applied independently: a NULL file with a non-NULL type
            ' changes only the type.
            If hasValue(rowValue, COL_ICON_TYPE) Then Me.IconType = CType(Convert.ToInt32(rowValue(COL_ICON_TYPE)), MessageIconKind)
            If hasValue(rowValue, COL_ICON_LOCATION) Then Me.IconLocation = rowValue(COL_ICON_LOCATION).ToString()
        End If
        If EditSound Then
            If hasValue(rowValue, COL_SOUND_KIND) Then Me.SoundKind = CType(Convert.ToInt32(rowValue(COL_SOUND_KIND)), SoundKind)
            If hasValue(rowValue, COL_SOUND_LOCATION) Then Me.SoundLocation = rowValue(COL_SOUND_LOCATION).ToString()
        End If
        If EditFlash Then
            ' Each flash value is checked on its own; for example, a row with 点滅回数 3 and a NULL
            ' 点滅間隔 gives BackFlashCount 3 and leaves BackFlashTime at 0.
            If hasValue(rowValue, COL_FLASH_COUNT) Then Me.BackFlashCount = Convert.ToByte(rowValue(COL_FLASH_COUNT))
            If hasValue(rowValue, COL_FLASH_TIME) Then Me.BackFlashTime = Convert.ToInt16(rowValue(COL_FLASH_TIME))
            If hasValue(rowValue, COL_FLASH_COLOR1) Then Me.BackFlashColor1 = Convert.ToInt32(rowValue(COL_FLASH_COLOR1))
            If hasValue(rowValue, COL_FLASH_COLOR2) Then Me.BackFlashColor2 = Convert.ToInt32(rowValue(COL_FLASH_COLOR2))
        End If
        If EditBox Then
            ' Colours are read as plain integers; the -1 set in the declarations survives only
            ' when the column is missing or NULL.
            If hasValue(rowValue, COL_BOX_BACK_COLOR) Then Me.BoxBackColor = Convert.ToInt32(rowValue(COL_BOX_BACK_COLOR))
            If hasValue(rowValue, COL_BOX_FORE_COLOR) Then Me.BoxForeColor = Convert.ToInt32(rowValue(COL_BOX_FORE_COLOR))
            If hasValue(rowValue, COL_BOX_TITLE) Then Me.BoxTitle = rowValue(COL_BOX_TITLE).ToString()
        End If
    End Sub

    ''' <summary>
    ''' True only when the column exists in the row's table and its value is not DBNull; for
    ''' example, a table without 背景色 gives False for that column instead of throwing.
    ''' </summary>
    Private Shared Function hasValue(ByVal row As DataRow, ByVal strColumn As String) As Boolean
        Return row.Table.Columns.Contains(strColumn) AndAlso Not IsDBNull(row(strColumn))
    End Function

End Class
