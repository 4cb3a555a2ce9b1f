' Adds label and ticket printing actions to the form. The label action first tries the caller's
' address, then each listed ID's non-cancelled vote record, then the voter's moved-to address,
' keeping the first usable one. If asked, it then confirms with the user, builds the zip, two
' address lines and name, and sends them to the label printer. The form stays disabled with a wait
' cursor while this runs. The ticket action goes no further than an optional confirmation prompt.
Partial Public Class FormBasisAccept
    Inherits ValroVio.FormBasisAcceptBase

#Region " 郵便物到着登録 "

#Region " 印刷 "

    '--------------------------------------------------
    '--------------------------------------------------
    Protected Function ActionPrintSendAddressLabel( _
        ByRef datVoter As DataRow, _
        ByRef datVoteInfo As DataTable, _
        ByRef intIDList As ArrayList, _
        ByRef strSendZip As String, _
        ByRef strSendAddress1 As String, _
        ByRef strSendAddress2 As String, _
        ByRef bolNotAction As Boolean, _
        ByRef bolAskPrint As Boolean) As Boolean
        '-----------------------------------------------
        If Not PrintLabelForm Or Not PrintLabel Then
            ' The message appears only when bolNotAction is set, but False is returned either way,
            ' before the form is disabled, so nothing needs restoring.
            If bolNotAction Then
                AppGlobal.Msg.Show(Me, MessageID.PRINTINFラベル実行不可画面)
            End If
            Return False
        End If
        ' Each later stage catches its own errors and clears bolSucceed rather than returning, so
        ' control reaches the re-enable block at the end.
        Me.Enabled = False
        Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        '-----------------------------------------------
        Dim bolSucceed As Boolean = True
        '-----------------------------------------------
        Dim aryAddress(2) As String
        aryAddress(0) = strSendZip
        aryAddress(1) = strSendAddress1
        aryAddress(2) = strSendAddress2
        ' A usable passed-in address skips both lookups below.
        Dim bolHaveAddress As Boolean = actionPrintSendAddress_IsAddressUse( _
                aryAddress(0), aryAddress(1), aryAddress(2))
        '-----------------------------------------------
        If bolSucceed And Not bolHaveAddress Then
            Dim strWhere As String = String.Empty
            Try
                ' IDs are tried in list order and the loop stops at the first usable address; only
                ' the first non-cancelled row per ID is examined.
                For i As Integer = 0 To intIDList.Count - 1
                    ' DirectCast needs each list item to be a boxed Integer; anything else throws,
                    ' and the handler reports the filter string built so far.
                    strWhere = "[選挙ID]=" & DirectCast(intIDList(i), Integer) _
                        & " AND [取消日時] IS NULL"
                    Dim datItems As DataRow() = datVoteInfo.Select(strWhere)
                    If datItems.Length > 0 Then
                        aryAddress(0) = Me.GetString(datItems(0).Item("滞在地転送先郵便番号")).Trim
                        aryAddress(1) = Me.GetString(datItems(0).Item("滞在地転送先住所１")).Trim
                        aryAddress(2) = Me.GetString(datItems(0).Item("滞在地転送先住所２")).Trim
                        If actionPrintSendAddress_IsAddressUse( _
                                aryAddress(0), aryAddress(1), aryAddress(2)) Then
                            bolHaveAddress = True
                            Exit For
                        End If
                    End If
                Next
            Catch exErr As Exception
                ShowErrorBox(AppGlobal.User, _
                    "滞在地送付先住所の取得中にエラーが発生しました。", exErr, strWhere)
                bolSucceed = False
            End Try
        End If
        '-----------------------------------------------
        Dim bolHaveMainAddress As Boolean = bolHaveAddress
        If bolSucceed And Not bolHaveAddress Then
            Try
                aryAddress(0) = Me.GetString(datVoter.Item("異動先郵便番号")).Trim
                aryAddress(1) = Me.GetString(datVoter.Item("異動先住所１")).Trim
                aryAddress(2) = Me.GetString(datVoter.Item("異動先住所２")).Trim
                bolHaveAddress = actionPrintSendAddress_IsAddressUse( _
                    aryAddress(0), aryAddress(1), aryAddress(2))
            Catch exErr As Exception
                ShowErrorBox(AppGlobal.User, _
                            "異動先住所の取得中にエラーが発生しました。", exErr)
                bolSucceed = False
            End Try
        End If
        ' With neither source usable, the user is told and nothing is printed.
        If bolSucceed And Not bolHaveAddress Then
            AppGlobal.Msg.Show(Me, MessageID.PRINTINF宛名送付先情報なし)
            bolSucceed = False
        End If
        '-----------------------------------------------
        If bolSucceed And bolAskPrint Then
            If bolHaveMainAddress Then
                ' The prompt's answer becomes the success flag, so declining cancels printing
                ' without an error and the method returns False.
                bolSucceed = AppGlobal.Msg.Show(Me, _
                        MessageID.PRINTQUSラベル実行宛名送付先)
            Else
                bolSucceed = AppGlobal.Msg.Show(Me, _
                        MessageID.PRINTQUSラベル実行宛名異動先)
            End If
        End If
        '-----------------------------------------------
        Dim mainAddress() As String = Nothing
        If bolSucceed Then
            Try
                mainAddress = New String(3) {}
                mainAddress(0) = aryAddress(0)
                ' Inserts a hyphen after the third character: "1234567" becomes "123-4567", while
                ' a zip of three characters or fewer is left unchanged.
                If mainAddress(0).Length > 3 Then
                    mainAddress(0) = mainAddress(0).Substring(0, 3) _
                            & "-" & mainAddress(0).Substring(3, mainAddress(0).Length - 3)
                End If
                mainAddress(1) = aryAddress(1)
                mainAddress(2) = aryAddress(2)
                ' The fourth field is the voter's name with the honorific suffix appended.
                mainAddress(3) = _
                    Me.GetString(datVoter.Item("漢字氏名")).Trim & " 様"
                For i As Integer = 0 To mainAddress.Length - 1
                    ' Any empty field is sent as a single space, e.g. a missing second address
                    ' line becomes " ".
                    If mainAddress(i).Length < 1 Then mainAddress(i) = " "
                Next
            Catch exErr As Exception
                ShowErrorBox(AppGlobal.User, _
                        "個人情報の取得中にエラーが発生しました。", exErr)
                bolSucceed = False
            End Try
        End If
        If bolSucceed Then
            Try
                Call アクセスレポート印刷.RS232c_Atena(mainAddress)
            Catch exErr As Exception
                ShowErrorBox(AppGlobal.User, _
                        "宛名ラベルの印刷中にエラーが発生しました。", exErr)
                bolSucceed = False
            End Try
        End If
        mainAddress = Nothing
        '-----------------------------------------------
        Me.UseWaitCursor = False
        Cursor = Cursors.Default
        Me.Enabled = True
        Return bolSucceed
    End Function
    '--------------------------------------------------
    '--------------------------------------------------
    Protected Sub ActionPrintTicket( _
        ByRef bolAskPrint As Boolean)
        ' When bolAskPrint is False no prompt is shown; when the user declines, the method returns
        ' early.
        If bolAskPrint Then
            If Not AppGlobal.Msg.Show(Me, _
                    MessageID.PRINTQUS実行入場券) Then
                Return
            End If
        End If
    End Sub
#End Region


#End Region


End Class
