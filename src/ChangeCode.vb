''' <summary>
''' Turns raw change-code values into the ChangeCodeKind00, ChangeCodeKind01 and ChangeCodeKind91
''' enums, then decides from each code whether suffrage holds. Callers first convert a value with
''' the matching GetChangeKind function and pass the result to the matching HasSuffrage function.
''' The 00 variant also needs the election work kind and a SystemSetting. GetCodeID builds
''' "CHR"-prefixed identifiers. ChangeInf holds one person's change record and tracks whether its
''' editable dates were changed.
''' </summary>
Public Class ChangeCode


#Region " 異動区分を取得する "

    ''' <summary>
    ''' 該当する"異動区分コード"を取得する
    ''' </summary>
    ''' <param name="objCode">異動区分コード</param>
    Public Shared Function GetChangeKind00(ByVal objCode As Object) _
        As ChangeCodeKind00

        ' A database null maps to NONE. A Nothing argument is not DBNull, so it fails at GetType,
        ' lands in the Catch and also returns NONE.
        If IsDBNull(objCode) Then
            Return ChangeCodeKind00.NONE
        End If

        Try
            Dim iCode As Integer
            ' Strings are parsed by the shared formatter's ParseInteger. Other types go through
            ' CInt, so a Double 2.5 becomes 2 by banker's rounding.
            If objCode.GetType Is GetType(String) Then
                iCode = AppGlobal.Format.ParseInteger(CStr(objCode))
            Else
                iCode = CInt(objCode)
            End If
            ' CType to an enum does not check that the integer is a defined member, so an
            ' undefined value such as 999 comes back as that raw value. Only a conversion
            ' exception yields NONE.
            Return CType(iCode, ChangeCodeKind00)
        Catch ex As Exception
            Return ChangeCodeKind00.NONE
        End Try

    End Function

    ''' <summary>
    ''' 該当する"異動区分コード"を取得する
    ''' </summary>
    ''' <param name="objCode">異動区分コード</param>
    Public Shared Function GetChangeKind01(ByVal objCode As Object) _
        As ChangeCodeKind01

        ' Same conversion as GetChangeKind00, with ChangeCodeKind01 as the target enum.
        If IsDBNull(objCode) Then
            Return ChangeCodeKind01.NONE
        End If

        Try
            Dim iCode As Integer
            If objCode.GetType Is GetType(String) Then
                iCode = AppGlobal.Format.ParseInteger(CStr(objCode))
            Else
                iCode = CInt(objCode)
            End If
            Return CType(iCode, ChangeCodeKind01)
        Catch ex As Exception
            Return ChangeCodeKind01.NONE
        End Try

    End Function

    ''' <summary>
    ''' 該当する"異動区分コード"を取得する
    ''' </summary>
    ''' <param name="objCode">異動区分コード</param>
    Public Shared Function GetChangeKind91(ByVal objCode As Object) _
        As ChangeCodeKind91

        ' Same conversion as GetChangeKind00, with ChangeCodeKind91 as the target enum.
        If IsDBNull(objCode) Then
            Return ChangeCodeKind91.NONE
        End If

        Try
            Dim iCode As Integer
            If objCode.GetType Is GetType(String) Then
                iCode = AppGlobal.Format.ParseInteger(CStr(objCode))
            Else
                iCode = CInt(objCode)
            End If
            Return CType(iCode, ChangeCodeKind91)
        Catch ex As Exception
            Return ChangeCodeKind91.NONE
        End Try

    End Function

#End Region

#Region " 選挙区分に応じた選挙権の有無 "

    ''' <summary>
    ''' Each 転出 code narrows which election work kinds keep suffrage. For example, 県内転出 with 県政
    ''' returns True and with any other kind returns False, while 県外転出 keeps only 国政. sysSetting is
    ''' only read here.
    ''' </summary>
    Public Shared Function HasSuffrage00(ByVal enmChange As ChangeCodeKind00, _
                                         ByVal enmElectionWork As ElectionWorkKind, _
                                         ByRef sysSetting As SystemSetting) As Boolean

        Select Case enmChange

            Case ChangeCodeKind00.国外転出
                Return False

            Case ChangeCodeKind00.県外転出
                Select Case enmElectionWork
                    Case ElectionWorkKind.国政
                        Return True
                    Case Else
                        Return False
                End Select

            Case ChangeCodeKind00.県内転出
                Select Case enmElectionWork
                    Case ElectionWorkKind.国政, ElectionWorkKind.県政
                        Return True
                    Case Else
                        Return False
                End Select

            Case ChangeCodeKind00.転出取消
                Return True

            Case ChangeCodeKind00.死亡, _
                 ChangeCodeKind00.国籍喪失, _
                 ChangeCodeKind00.失踪宣告
                Return False


            ' 職権消除 defers to the ErasedCanVote setting only for 国政. Every other work kind, NONE
            ' included, returns False.
            Case ChangeCodeKind00.職権消除

                Select Case enmElectionWork
                    Case ElectionWorkKind.NONE
                        Return False
                    Case ElectionWorkKind.国政
                        Return sysSetting.ErasedCanVote   ' 消除条項で投票権の有無を確認
                    Case Else
                        Return False
                End Select

            Case ChangeCodeKind00.職権回復
                Return True

            ' Unlisted codes, including NONE, count as having suffrage. A null or unconvertible
            ' code from GetChangeKind00 therefore yields True.
            Case Else
                Return True

        End Select

    End Function

    ''' <summary>
    ''' Only 誤載, 十一条, 新住所地 and 四ヶ月抹消 return False. Every other code, NONE included, returns True.
    ''' </summary>
    Public Shared Function HasSuffrage01(ByVal enmChange As ChangeCodeKind01) As Boolean

        Select Case enmChange

            Case ChangeCodeKind01.誤載, ChangeCodeKind01.十一条
                Return False

            Case ChangeCodeKind01.新住所地, ChangeCodeKind01.四ヶ月抹消
                Return False

            Case ChangeCodeKind01.補正登録
                Return True

            Case Else
                Return True

        End Select

    End Function

    ''' <summary>
    ''' Only 誤載, 四条 and 他市登録 return False. Every other code, NONE included, returns True.
    ''' </summary>
    Public Shared Function HasSuffrage91(ByVal enmChange As ChangeCodeKind91) As Boolean

        Select Case enmChange

            Case ChangeCodeKind91.誤載, ChangeCodeKind91.四条
                Return False

            Case ChangeCodeKind91.他市登録
                Return False

            Case ChangeCodeKind91.補正登録
                Return True

            Case Else
                Return True

        End Select

    End Function

#End Region

    ''' <summary>
    ''' Pads to at least two digits without truncating: 5 gives "CHR05" and 123 gives "CHR123".
    ''' </summary>
    Public Shared Function GetCodeID(ByVal intID As Integer) As String
        Return "CHR" + intID.ToString.PadLeft(2, "0"c)
    End Function

End Class

#Region " 異動情報クラス "

''' <summary>
''' Only the two date properties can be changed after construction, and each change raises the
''' Modify flag.
''' </summary>
Public Class ChangeInf

    Private mlKojinBango As Long            ' 個人番号
    Private mstrMeiboKbn As String          ' 名簿区分
    Private mdtShikkoubi As Date            ' 執行日 
    Private miIdoujiyuSyubetsu As Integer   ' 0:転出, 1:転入
    Private miIdouJiyuCode As Integer       ' 移動事由コード
    Private mdtIdouTodokedebi As Date       ' 異動届出日
    Private mdtIdoubi As Date               ' 異動日
    ''' <summary>
    ''' Set True by the IdouTodokedebi and Idoubi setters. It goes back to False only through the
    ''' Modify setter or a new instance.
    ''' </summary>
    Private mbModify As Boolean
    Private mbNewRecord As Boolean          ' 新規レコード

    Public ReadOnly Property KojinNumber() As Long
        Get
            Return mlKojinBango
        End Get
    End Property
    Public ReadOnly Property MeiboKbn() As String
        Get
            Return mstrMeiboKbn
        End Get
    End Property
    Public ReadOnly Property Shikkoubi() As Date
        Get
            Return mdtShikkoubi
        End Get
    End Property

    Public ReadOnly Property IdoujiyuSyubetsu() As Integer
        Get
            Return miIdoujiyuSyubetsu
        End Get
    End Property
    Public ReadOnly Property IdouJiyuCode() As Integer
        Get
            Return miIdouJiyuCode
        End Get
    End Property
    Public Property IdouTodokedebi() As Date
        Get
            Return mdtIdouTodokedebi
        End Get
        Set(ByVal value As Date)
            mdtIdouTodokedebi = value
            ' Marks the record as modified even when the new date equals the old one.
            Modify = True
        End Set
    End Property

    Public Property Idoubi() As Date
        Get
            Return mdtIdoubi
        End Get
        Set(ByVal value As Date)
            mdtIdoubi = value
            Modify = True
        End Set
    End Property

    Public Property Modify() As Boolean
        Get
            Return mbModify
        End Get
        Set(ByVal value As Boolean)
            mbModify = value
        End Set
    End Property
    Public ReadOnly Property NewRecord() As Boolean
        Get
            Return mbNewRecord
        End Get
    End Property


    ''' <summary>
    ''' Modify starts False, so a freshly built record is not treated as changed. NewRecord is fixed
    ''' here and defaults to False.
    ''' </summary>
    Public Sub New(ByVal lKojinBango As Long, ByVal strMeiboKbn As String, _
                   ByVal dtShikkoubi As Date, ByVal iIdoujiyuSyubetsu As Integer, _
                   ByVal iIdouJiyuCode As Integer, ByVal dtIdouTodokedebi As Date, _
                   ByVal dtIdoubi As Date, Optional ByVal bNewRecord As Boolean = False)
        mlKojinBango = lKojinBango
        mstrMeiboKbn = strMeiboKbn
        mdtShikkoubi = dtShikkoubi
        miIdoujiyuSyubetsu = iIdoujiyuSyubetsu
        miIdouJiyuCode = iIdouJiyuCode
        mdtIdouTodokedebi = dtIdouTodokedebi
        mdtIdoubi = dtIdoubi
        mbModify = False
        mbNewRecord = bNewRecord
    End Sub

End Class

#End Region
