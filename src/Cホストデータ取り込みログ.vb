''' <summary>
''' ホストからのデータ取り込みログクラスです。
''' </summary>
''' <remarks>
''' ホストからの取り込みに関する取り込み結果、エラー結果などのログ出力を提供する
''' クラスです。
''' </remarks>
Public Class Cホストデータ取り込みログ

#Region "メンバー変数宣言－－－－－－－－－－－－－－－－－－－－－－－－－－－"
    ''' <summary>
    ''' The main import log. It is created and opened lazily by whichever of 初期設定 or ファイル名指定初期設定
    ''' runs first, and ファイルClose closes it and resets it to Nothing.
    ''' </summary>
    Private mobjログ As Cテキスト作成                '取り込みログテキスト出力クラス
    ''' <summary>
    ''' Created on the first 登録エラーログ出力 call through the ByRef overload of 初期設定, together with
    ''' パス_登録エラーログA.
    ''' </summary>
    Private mobjエラーログA As Cテキスト作成          '登録エラーログＡテキスト出力クラス
    ''' <summary>
    ''' Opened only after error log A has opened successfully, in the same call.
    ''' </summary>
    Private mobjエラーログB As Cテキスト作成          '登録エラーログＢテキスト出力クラス
    Private mobj異動更新ログ As Cテキスト作成            '異動更新ログテキスト出力クラス
    ''' <summary>
    ''' Buffer for one data row's logic errors. The parameterised 論理エラーログ出力 appends to it, and the
    ''' parameterless overload writes it out and clears it.
    ''' </summary>
    Private mstr論理ログデータ As String = ""

    ''' <summary>
    ''' Filled in when the main log file is opened, so callers can read the actual timestamped path
    ''' afterwards.
    ''' </summary>
    Friend パス_取込ログ As String = ""
    Friend パス_異動更新ログ As String = ""
    Friend パス_登録エラーログA As String = ""
    Friend パス_登録エラーログB As String = ""
    ''' <summary>
    ''' Written as the first line of every log file through 読み込みファイル名. When empty, that header line
    ''' is written as an empty string.
    ''' </summary>
    Friend ホストデータファイル As String = ""
    ''' <summary>
    ''' Passed to Open for every log file, so it must be set before the first write call.
    ''' </summary>
    Friend 文字エンコーディング As Cテキストベース.EncodingEnum
    ''' <summary>
    ''' When False, calls that pass bln論理エラー = True return True without writing anything or opening
    ''' a file.
    ''' </summary>
    Friend Is論理エラーログ出力 As Boolean

    ''' <summary>
    ''' Holds only the most recent failure message. A later successful call does not clear it.
    ''' </summary>
    Private mstrエラー内容 As String
    ''' <summary>
    ''' エラー内容を取得します。
    ''' </summary>
    ''' <value>エラー内容</value>
    ''' <returns>エラー内容</returns>
    ''' <remarks>
    ''' エラー内容を取得します。
    ''' </remarks>
    Public ReadOnly Property エラー内容() As String
        Get
            エラー内容 = mstrエラー内容

        End Get
    End Property
#End Region

#Region "全てのライブラリで使用する処理"
    ''' <summary>
    ''' 単純ログ出力処理を行います。
    ''' </summary>
    ''' <param name="strログデータ">ログデータをわたします。</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks></remarks>
    Friend Function 単純ログ出力(ByVal strログデータ As String) As Boolean
        単純ログ出力 = True

        '初期設定処理----------------------------------------------
        単純ログ出力 = 初期設定()
        ' A failed open has already stored its message in mstrエラー内容 inside 初期設定.
        If 単純ログ出力 = False Then Exit Function
        '----------------------------------------------------------
        With mobjログ
            '１件分を１行で書き出す    
            単純ログ出力 = .テキスト１行出力(strログデータ, True)
            If 単純ログ出力 = False Then
                mstrエラー内容 = .エラー内容
            End If
        End With

    End Function


    ''' <summary>
    ''' 異動更新ログ出力処理を行います。
    ''' </summary>
    ''' <param name="int行番号">現在の行を指定します。</param>
    ''' <param name="blnＤＢ登録結果">ＤＢ登録結果を成否で指定します。</param>
    ''' <param name="blnデータ識別結果">データ識別結果を成否で指定します。</param>
    ''' <param name="str実行SQL">実行中のＳＱＬ文を指定します。</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks></remarks>
    Friend Function 異動更新ログ出力(ByVal int行番号 As Integer, _
                                  ByVal blnＤＢ登録結果 As Boolean, _
                                  ByVal blnデータ識別結果 As Boolean, _
                                  ByVal str実行SQL As String) As Boolean

        異動更新ログ出力 = True

        '初期設定処理----------------------------------------------
        異動更新ログ出力 = 初期設定()
        If 異動更新ログ出力 = False Then Exit Function
        '----------------------------------------------------------

        '異動データ更新ログ出力処理に使用する変数の宣言
        'ログデータ
        Dim strログデータ As String
        ' The database result outranks the identification result. With both False, the entry reads
        ' 登録エラー, not 論理エラー.
        Dim str結果 As String

        '結果の設定
        str結果 = "正常登録"
        If blnＤＢ登録結果 = False Then
            str結果 = "登録エラー"
        ElseIf blnデータ識別結果 = False Then
            str結果 = "論理エラー"
        End If

        'ログデータの設定
        strログデータ = vbCrLf & ControlChars.Tab
        strログデータ &= "行" & int行番号.ToString
        strログデータ &= ControlChars.Tab & str結果
        strログデータ &= ControlChars.Tab & "実行SQL「" & str実行SQL & "」"

        ' The entry goes to the main import log, the same file that 単純ログ出力 and ログ出力 use.
        With mobjログ
            '１件分を１行で書き出す    
            異動更新ログ出力 = .テキスト１行出力(strログデータ, True)
            If 異動更新ログ出力 = False Then
                mstrエラー内容 = .エラー内容
            End If
        End With

    End Function

    ''' <summary>
    ''' 登録エラーログ出力処理を行います。
    ''' </summary>
    ''' <param name="int行番号">現在の行を指定します。</param>
    ''' <param name="str項目別データ">項目別の値が入っている配列を指定します。</param>
    ''' <param name="strエラー内容">エラー内容を指定します。</param>
    ''' <param name="str実行SQL">実行中のＳＱＬ文を指定します。</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks></remarks>
    Friend Function 登録エラーログ出力(ByVal int行番号 As Integer, _
                                ByRef str項目別データ() As String, _
                                ByVal strエラー内容 As String, _
                                ByVal str実行SQL As String) As Boolean
        登録エラーログ出力 = True
        'エラーログ用ファイル作成する
        登録エラーログ出力 = 初期設定(mobjエラーログA, "取込エラーＡ", パス_登録エラーログA)
        ' File B is opened only if file A opened, so a failure on A leaves B still Nothing.
        If 登録エラーログ出力 = True Then
            登録エラーログ出力 = 初期設定(mobjエラーログB, "取込エラーＢ", パス_登録エラーログB)
        End If

        If 登録エラーログ出力 = False Then Exit Function

        'ログデータ
        Dim strログデータA As String, strログデータB As String, strログデータC As String

        'ログデータの設定
        strログデータA = vbCrLf & ControlChars.Tab & "行" & int行番号.ToString & ControlChars.Tab & "エラー内容「" & strエラー内容 & "」"

        ' 項目結合 joins the fields with commas and no quoting.
        strログデータB = vbCrLf & ControlChars.Tab & "データ「" & 項目結合(str項目別データ) & "」"

        strログデータC = vbCrLf & ControlChars.Tab & "実行SQL「" & str実行SQL & "」"

        ' File A receives the row and error line followed by the data line. File B, below,
        ' receives the same row line followed by the SQL line.
        With mobjエラーログA
            '１件分を１行で書き出す    
            登録エラーログ出力 = .テキスト１行出力(strログデータA, True)
            If 登録エラーログ出力 = True Then
                登録エラーログ出力 = .テキスト１行出力(strログデータB, True)
            End If
            If 登録エラーログ出力 = False Then
                mstrエラー内容 = .エラー内容
            End If
        End With

        ' A's result is saved because B's block overwrites the return value. The function returns
        ' False if either file failed, and mstrエラー内容 keeps the later failure's message.
        Dim blnログA結果 As Boolean = 登録エラーログ出力

        With mobjエラーログB
            '１件分を１行で書き出す    
            登録エラーログ出力 = .テキスト１行出力(strログデータA, True)
            If 登録エラーログ出力 = True Then
                登録エラーログ出力 = .テキスト１行出力(strログデータC, True)
            End If
            If 登録エラーログ出力 = False Then
                mstrエラー内容 = .エラー内容
            End If
        End With

        If blnログA結果 = False Then
            登録エラーログ出力 = False
        End If
    End Function

    ''' <summary>
    ''' Joins the array elements with commas between them. For example, {"a","b","c"} gives "a,b,c".
    ''' An empty array, whose upper bound is -1, gives "" because the loop does not run.
    ''' </summary>
    Private Function 項目結合(ByRef str文字列配列() As String) As String
        Dim i As Integer
        Dim blnOK As Boolean = True

        項目結合 = ""
        For i = 0 To str文字列配列.GetUpperBound(0)
            項目結合 &= str文字列配列(i)
            If i < str文字列配列.GetUpperBound(0) Then
                項目結合 &= ","
            End If
        Next

    End Function


    ''' <summary>
    ''' ログ出力処理を行います。
    ''' </summary>
    ''' <param name="strログデータ">ログデータを設定します。</param>
    ''' <param name="bln論理エラー">論理エラーかどうかを設定します。</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks></remarks>
    Friend Function ログ出力(ByVal strログデータ As String, Optional ByVal bln論理エラー As Boolean = False) As Boolean
        ログ出力 = True

        ' A logic error that is filtered out still counts as success.
        If Is論理エラーログ出力 = False AndAlso bln論理エラー = True Then
            Exit Function
        End If

        '初期設定処理----------------------------------------------
        ログ出力 = 初期設定()
        If ログ出力 = False Then Exit Function
        '----------------------------------------------------------

        With mobjログ

            '１件分を１行で書き出す    
            ログ出力 = .テキスト１行出力(vbCrLf & ControlChars.Tab & "エラー内容「" & strログデータ & "」", True)
            ' Only a failed write replaces the stored error message. On success, the previous
            ' message stays.
            If ログ出力 = False Then
                mstrエラー内容 = .エラー内容
            End If
        End With
    End Function

    ''' <summary>
    ''' 論理エラーログ出力処理を行います。
    ''' </summary>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks></remarks>
    Friend Function 論理エラーログ出力() As Boolean

        論理エラーログ出力 = True

        ' A non-empty buffer can only come from the overload below, which opens mobjログ before
        ' appending, so the log exists when a write happens here.
        With mobjログ

            ' Nothing buffered means there is nothing to flush, and the call returns True.
            If mstr論理ログデータ = "" Then Exit Function
            '１件分を１行で書き出す    
            論理エラーログ出力 = .テキスト１行出力(mstr論理ログデータ, True)
            ' The buffer is cleared before the result is checked, so a row whose write failed is
            ' not retried on the next flush.
            mstr論理ログデータ = ""
            If 論理エラーログ出力 = False Then
                mstrエラー内容 = .エラー内容
            End If
        End With
    End Function

    ''' <summary>
    ''' 論理エラーログのデータを編集します。
    ''' </summary>
    ''' <param name="int行番号">現在の行を指定します。</param>
    ''' <param name="int列番号">列番号を設定します。</param>
    ''' <param name="str列名">列名を設定します。</param>
    ''' <param name="str項目別データ">項目別の値が入っている配列を指定します。</param>
    ''' <param name="str項目別エラー">エラー内容を指定します。</param>
    ''' <param name="bln論理エラー">論理エラーかどうかを設定します。</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks></remarks>
    Friend Function 論理エラーログ出力(ByVal int行番号 As Integer, _
                                  ByVal int列番号 As Integer, _
                                  ByVal str列名 As String, _
                                  ByRef str項目別データ() As String, _
                                  ByVal str項目別エラー As String, Optional ByVal bln論理エラー As Boolean = False, Optional ByVal bln強制登録可 As Boolean = False) As Boolean


        論理エラーログ出力 = True

        ' Same filter as in ログ出力. A suppressed logic error leaves the buffer unchanged.
        If Is論理エラーログ出力 = False AndAlso bln論理エラー = True Then
            Exit Function
        End If

        '初期設定処理----------------------------------------------
        論理エラーログ出力 = 初期設定()
        If 論理エラーログ出力 = False Then Exit Function
        '----------------------------------------------------------

        If mstr論理ログデータ = "" Then
            ' Only the first error for a row writes the header: row number, the 強制登録 note and the
            ' whole row as CSV. Later calls before a flush add column lines under that same
            ' header, even if they pass another row number.
            With mobjログ
                mstr論理ログデータ = vbCrLf
                ' IIf returns Object, hence ToString. True yields a single space, and False yields
                ' " 強制登録不可".
                mstr論理ログデータ &= ControlChars.Tab & "行" & int行番号 & IIf(bln強制登録可 = True, " ", " 強制登録不可").ToString
                mstr論理ログデータ &= ControlChars.Tab & "データ「"
                mstr論理ログデータ &= .テキスト１行ＣＳＶ形式編集(str項目別データ)
                mstr論理ログデータ &= "」"
            End With
        End If

        ' A negative column index adds only the row header. For example, int列番号 = 2 prints 列:3
        ' because the label counts from 1, and it reads str項目別データ(2), so the index must be inside
        ' the array.
        If int列番号 >= 0 Then

            mstr論理ログデータ &= vbCrLf
            mstr論理ログデータ &= ControlChars.Tab & "列:" & int列番号 + 1
            mstr論理ログデータ &= ControlChars.Tab & str列名
            mstr論理ログデータ &= ControlChars.Tab & "データ「" & str項目別データ(int列番号) & "」"
            mstr論理ログデータ &= ControlChars.Tab & "エラー内容「" & str項目別エラー & "」"
        End If
    End Function
    ''' <summary>
    ''' 読み込みファイルの取得を行います。
    ''' </summary>
    ''' <returns>実際に読み込んだファイル名を返します。</returns>
    ''' <remarks></remarks>
    Friend Function 読み込みファイル名() As String
        読み込みファイル名 = ""
        ' Produces the header line written at the top of each log file, or "" when no file name
        ' has been set.
        If ホストデータファイル <> "" Then
            読み込みファイル名 = "読み込みファイル名" & ControlChars.Tab & ホストデータファイル
        End If
    End Function
#End Region

#Region "内部処理"
    ''' <summary>
    ''' Opens the main log only once, named 取込 plus the stamp that AppGlobal.Format.ToGG makes from
    ''' Now with the pattern yyyyMMdd_HHmmss, plus .log. It then writes the header line. Later calls
    ''' find mobjログ already set and return True at once.
    ''' </summary>
    Private Function 初期設定() As Boolean
        初期設定 = True
        '①出力対象データを準備する-------------
        If mobjログ Is Nothing Then
            mobjログ = New Cテキスト作成

            Dim strfilename As String
            strfilename = "取込" & AppGlobal.Format.ToGG(Now, "yyyyMMdd_HHmmss") & ".log"
            With mobjログ
                パス_取込ログ = ログ出力フォルダ() & strfilename

                初期設定 = .Open(パス_取込ログ, 文字エンコーディング)
                If 初期設定 = True Then
                    初期設定 = .テキスト１行出力(読み込みファイル名, True)
                End If

                If 初期設定 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If
    End Function
    ''' <summary>
    ''' The writer and path are ByRef so the new object and full path land in the caller's fields,
    ''' mobjエラーログA or B and their path fields. A field that is already set is left alone.
    ''' </summary>
    Private Function 初期設定(ByRef objログ As Cテキスト作成, ByVal strログファイル名 As String, ByRef strフルパス As String) As Boolean

        初期設定 = True
        '①出力対象データを準備する-------------
        If objログ Is Nothing Then
            objログ = New Cテキスト作成


            ' The prefix and stamp are joined without a separator, for example 取込エラーＡ followed by
            ' the stamp and .log, inside the log folder.
            strフルパス = ログ出力フォルダ() & strログファイル名 & AppGlobal.Format.ToGG(Now, "yyyyMMdd_HHmmss") & ".log"
            With objログ

                初期設定 = .Open(strフルパス, 文字エンコーディング)
                If 初期設定 = True Then
                    初期設定 = .テキスト１行出力(読み込みファイル名, True)
                End If

                If 初期設定 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If
    End Function
    ''' <summary>
    ''' ファイル名を指定してログ出力の初期設定を行います。
    ''' </summary>
    ''' <param name="strログファイル名">ファイル名を設定します。</param>
    ''' <param name="strパス">出力先のフォルダを設定します。</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks></remarks>
    Friend Function ファイル名指定初期設定(ByVal strログファイル名 As String, Optional ByVal strパス As String = "") As Boolean

        ファイル名指定初期設定 = True
        '①出力対象データを準備する-------------
        If mobjログ Is Nothing Then
            ' Opens the main log with a caller-chosen prefix and folder. It only has an effect
            ' before any other write opens the default 取込 file. Unlike 初期設定, it writes no header
            ' line.
            mobjログ = New Cテキスト作成

            Dim strfilename As String
            strfilename = strログファイル名 & AppGlobal.Format.ToGG(Now, "yyyyMMdd_HHmmss") & ".log"
            With mobjログ
                If strパス <> "" Then
                    ' A trailing backslash is added so the folder and file name join correctly.
                    ' For example, C:\logs becomes C:\logs\ followed by the file name.
                    If strパス.EndsWith("\") = False Then
                        strパス &= "\"
                    End If
                    パス_取込ログ = strパス & strfilename
                Else
                    パス_取込ログ = ログ出力フォルダ() & strfilename
                End If

                ファイル名指定初期設定 = .Open(パス_取込ログ, 文字エンコーディング)
                If ファイル名指定初期設定 = False Then
                    mstrエラー内容 = .エラー内容
                End If
            End With
        End If
    End Function
    ''' <summary>
    ''' All default log files go to the application's error-log folder with a backslash appended.
    ''' </summary>
    Private Function ログ出力フォルダ() As String
        ログ出力フォルダ = AppGlobal.System.ErrorLogDirFullPath & "\"
    End Function
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' ホストからのデータ取り込みログクラスの新しいインスタンスを生成します。
    ''' </summary>
    ''' <remarks>
    ''' ホストからのデータ取り込みログクラスの新しいインスタンスを生成します。
    ''' </remarks>
    Public Sub New()
        Me.mobjログ = Nothing
        Me.mobjエラーログA = Nothing
        Me.mobjエラーログB = Nothing
        Me.mobj異動更新ログ = Nothing
        Me.パス_取込ログ = ""
        Me.パス_異動更新ログ = ""
        Me.パス_登録エラーログA = ""
        Me.パス_登録エラーログB = ""
        Me.ホストデータファイル = ""

    End Sub
#End Region

    ''' <summary>
    ''' Each open writer is closed and reset to Nothing, so the next write after this opens a fresh
    ''' timestamped file.
    ''' </summary>
    Public Sub ファイルClose()
        If mobjログ IsNot Nothing Then
            mobjログ.Close()
            mobjログ = Nothing
        End If
        If mobjエラーログA IsNot Nothing Then
            mobjエラーログA.Close()
            mobjエラーログA = Nothing
        End If
        If mobjエラーログB IsNot Nothing Then
            mobjエラーログB.Close()
            mobjエラーログB = Nothing
        End If
    End Sub
End Class
