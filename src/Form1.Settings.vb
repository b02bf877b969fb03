' Drives a settings form that exchanges "AL~" text commands with a device over a UART link at
' 115200 baud, turning each combo box or radio button into a command and turning replies back into
' selections. The write, read, version and loop routines each set the baud rate, open the port,
' send one or more commands built by Uart_SetItem through SetRfUnitCmd, and close the port at a
' shared exit label. Uart_SetItem also records the item number and direction in Uart_Items and
' Uart_WriteRead, and Uart_Read_State uses them to pick which control a reply updates, so the two
' must stay paired for each command. Channel lists and the TX/RX frequency boxes depend on the
' simplex/semi-duplex radio button. Reset only restores on-screen defaults and makes no serial
' call.
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the reply to the last command to one control, chosen by Uart_Items. StrUartVal is
    ''' used as reply text, UartVal as character codes and BinUartVal as decimal digits. When the
    ''' last command was a write, nothing is applied, but the buffers are still cleared below.
    ''' </summary>
    Private Sub Uart_Read_State()
        '**************************************************
        ' UART受話データを比較、コントロールに反映
        '**************************************************

        If Uart_WriteRead = UART_READ Then 'デ−タ反映処理

            ' Case numbers match the item indices on the read side of Uart_SetItem.
            Select Case Uart_Items
                Case 0 'カレントCh処理
                    If Simp_Rb.Checked = True Then
                        If StrUartVal = "L" Then
                            ' In simplex, an "L" reply maps to L01–L09 at index 0–8: "L05" has
                            ' BinUartVal(1)=0 and (2)=5, giving 0+5-1 = 4. Other replies map to
                            ' b01–b11 at 9–19: "b03" gives 0*10+3+8 = 11.
                            CH_Name.SelectedIndex = BinUartVal(1) + BinUartVal(2) - 1
                        Else
                            '数字を取得、Indexを戻す
                            'Turbo　AP対策で暫定対応
                            CH_Name.SelectedIndex = (BinUartVal(1) * 10) + BinUartVal(2) + 8
                        End If
                    Else
                        ' In semi-duplex, item 0 is shown as text in CH_Sub_Name instead of being
                        ' selected. A non-"L" prefix is lowercased, so "B" becomes "b", and then
                        ' the two digit characters are appended.
                        If StrUartVal = "L" Then
                            Thread.Sleep(0)
                        Else
                            StrUartVal = StrUartVal.ToLower()
                        End If

                        StrUartVal = StrUartVal + Chr(UartVal(1)) + Chr(UartVal(2))
                        CH_Sub_Name.Text = StrUartVal
                    End If

                Case 1 'カレントすぼーCH処理
                    ' Item 1 swaps roles with item 0: simplex shows text and semi-duplex selects
                    ' an index. "LA" becomes the prefix "L" and anything else becomes "b", so
                    ' digits '1','2' give "L12" or "b12".
                    If Simp_Rb.Checked = True Then
                        If StrUartVal = "LA" Then
                            StrUartVal = "L"
                        Else
                            StrUartVal = "b"
                        End If

                        StrUartVal = StrUartVal + Chr(UartVal(1)) + Chr(UartVal(2))
                        CH_Sub_Name.Text = StrUartVal
                    Else
                        ' The semi-duplex list holds L10–L18 at 0–8 and b12–b29 at 9–26. "LA" with
                        ' digits 1,4 gives 14-10 = 4 (L14). Otherwise digits 2,0 give 20-3 = 17
                        ' (b20).
                        If StrUartVal = "LA" Then
                            CH_Name.SelectedIndex = (BinUartVal(1) * 10) + BinUartVal(2) - 10
                        Else
                            CH_Name.SelectedIndex = (BinUartVal(1) * 10) + BinUartVal(2) - 3
                        End If
                    End If

                Case 2 '工配トーンoff-38
                    ' Index 0 is the off entry. Otherwise the two digits form the index directly,
                    ' so "12" selects 12.
                    If StrUartVal = "OFF" Then
                        GR_Name.SelectedIndex = 0
                    Else
                        GR_Name.SelectedIndex = (BinUartVal(0) * 10) + BinUartVal(1)
                    End If

                Case 3 '工配インジケ−タ
                    If StrUartVal = "OFF" Then
                        Ind_Number.SelectedIndex = 0
                    Else
                        Ind_Number.SelectedIndex = (BinUartVal(0) * 10) + BinUartVal(1)
                    End If

                Case 4 '工配コンプオン/オフ
                    ' Any reply other than "OFF" is treated as on.
                    If StrUartVal = "OFF" Then
                        Comp_Set.SelectedIndex = 0
                    Else
                        Comp_Set.SelectedIndex = 1
                    End If

                Case 5 '工配送信カウント

                    Tx_Count.SelectedIndex = BinUartVal(0)

                Case 6 '工配着信音量

                    Sound_Vol.SelectedIndex = BinUartVal(0)

                Case 7 'MG ch

                    ' Mg_Set is written as index+1, so subtracting 1 restores the index: a reply
                    ' of 4 selects 3.
                    Mg_Set.SelectedIndex = BinUartVal(0) - 1

                Case 8 '声携帯

                    ' A reply of 1 selects index 0. Any other value v selects v+1, so 0 selects 1.
                    If BinUartVal(0) = 1 Then
                        Vox_Sens.SelectedIndex = BinUartVal(0) - 1
                    Else
                        Vox_Sens.SelectedIndex = BinUartVal(0) + 1
                    End If

                Case 9 '温度設定
                    ' The two digits form the index, matching the zero-padded "AL~TEMPnn" that the
                    ' write side sends: "07" selects 7.
                    Temp_Set.SelectedIndex = (BinUartVal(0) * 10) + BinUartVal(1)

                Case 10 'リミット設定
                    Temp_UpLow.SelectedIndex = BinUartVal(0)

                Case 11 'バイブルセット
                    Vib_Set.SelectedIndex = BinUartVal(0)

                Case 12 '声時限
                    Vox_Low_Tm.SelectedIndex = BinUartVal(0)

                Case 13 '温度時限

                    ' A leading 0 takes the second digit as the index ("05" → 5). Otherwise the
                    ' first digit plus 8 is used ("20" → 10).
                    If BinUartVal(0) = 0 Then
                        Temp_Low_Tm.SelectedIndex = BinUartVal(1)
                    Else
                        Temp_Low_Tm.SelectedIndex = BinUartVal(0) + 8
                    End If

                Case 14
                    If StrUartVal = "OFF" Then
                        Tone_Margin.SelectedIndex = 0
                    Else
                        Tone_Margin.SelectedIndex = 1
                    End If

                ' Item 100 has no control to update, so its reply is simply discarded by the
                ' clearing below.
                Case 100

                Case 101
                    ' Six digit values are joined as text with no separators, e.g. 1,0,2,0,0,3 →
                    ' "102003". Button1_Click then displays this string.
                    ReadVerTelop = BinUartVal(0) & BinUartVal(1) & BinUartVal(2) & BinUartVal(3) & BinUartVal(4) & BinUartVal(5)
            End Select

        Else
            Thread.Sleep(0)
        End If

        ' The shared reply buffers are reset to INBUFF_SIZE zeros after every call, read or write.
        ' This keeps digits from one item out of the next.
        StrUartVal = ""
        UartVal = Enumerable.Repeat(CByte(0), INBUFF_SIZE).ToArray
        BinUartVal = Enumerable.Repeat(CByte(0), INBUFF_SIZE).ToArray
    End Sub

    ''' <summary>
    ''' Locks the tabs, menu and COM selector while WriteRoutine runs synchronously on the UI
    ''' thread. They are unlocked only after the result box is dismissed.
    ''' </summary>
    Private Sub WRITE_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WRITE_SW.Click
        Dim ret_state As Short

        ' When COM_GET_RETRY is set, init_com_index runs before the port is opened.
        If COM_GET_RETRY = True Then
            init_com_index()
        End If

        TabControl1.Enabled = False
        MenuStrip1.Enabled = False
        COM_Set.Enabled = False

        ret_state = WriteRoutine()
        If ret_state <> 0 Then
            MessageBox.Show("書き込み失敗", "NG", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("書き込み成功", "OK", MessageBoxButtons.OK)
        End If

        TabControl1.Enabled = True
        MenuStrip1.Enabled = True
        COM_Set.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns 0 when every command gets a zero result from SetRfUnitCmd. It returns 1 at the first
    ''' failure, and the later items are not sent.
    ''' </summary>
    Private Function WriteRoutine() As Short
        Dim idx As Byte
        Dim Result As Short
        Dim UartStr As String

        SetBaudRate(115200)

        OutBuffStr = ""

        ' On Error GoTo ERR17
        OpenPort()

        ' With SoundVerCheck = 1, only item 0 ("AL~WHO") is sent. The ten bytes InBuff(9) through
        ' InBuff(18) are then appended as characters to SoundSetModel, which is not cleared here
        ' first.
        If SoundVerCheck = 1 Then
            UartStr = Uart_SetItem(0, UART_WRITE)

            Result = SetRfUnitCmd(UartStr, True)
            If Result <> 0 Then GoTo ERR18

            For idx = 9 To 18
                SoundSetModel = SoundSetModel & Chr(InBuff(idx))
            Next idx
        Else
            ' Otherwise items 0–15 are sent in order and end with item 15, "AL~SETSAVE", so the
            ' save command follows every setting. A failure earlier in the loop means the save is
            ' never sent.
            For idx = 0 To 15
                UartStr = Uart_SetItem(idx, UART_WRITE)

                Result = SetRfUnitCmd(UartStr, True)
                If Result <> 0 Then GoTo ERR18
            Next idx
        End If

        WriteRoutine = 0
        GoTo Routine_end

        ERR17:
        WriteRoutine = 1
        GoTo Routine_end

        ERR18:
        WriteRoutine = 1

        ' Both the success and the failure path arrive here, so ClosePort runs either way.
        Routine_end:
        ClosePort()
    End Function

    ''' <summary>
    ''' Follows the same pattern as WRITE_SW_Click and locks the same three controls around
    ''' ReadRoutine.
    ''' </summary>
    Private Sub READ_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles READ_SW.Click
        Dim ret_state As Short

        If COM_GET_RETRY = True Then
            init_com_index()
        End If

        TabControl1.Enabled = False
        MenuStrip1.Enabled = False
        COM_Set.Enabled = False

        ret_state = ReadRoutine()
        If ret_state <> 0 Then
            MessageBox.Show("読み出し失敗", "NG", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("読み出し成功", "OK", MessageBoxButtons.OK)
        End If

        TabControl1.Enabled = True
        MenuStrip1.Enabled = True
        COM_Set.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends read commands for items 0–14 only, because item 15 (the save) has no read form. A
    ''' non-zero result ends the loop and returns 1.
    ''' </summary>
    Private Function ReadRoutine() As Short
        Dim idx As Short
        Dim Result As Short
        Dim UartStr As String

        SetBaudRate(115200)

        OutBuffStr = ""
        ' On Error GoTo ERR17
        OpenPort()

        For idx = 0 To 14 Step 1

            UartStr = Uart_SetItem(idx, UART_READ)

            Result = SetRfUnitCmd(UartStr, True)
            If Result <> 0 Then GoTo ERR18
        Next idx

        ReadRoutine = 0
        GoTo Routine_end

        ERR17:
        ReadRoutine = 1
        GoTo Routine_end

        ERR18:
        ReadRoutine = 1

        Routine_end:
        ClosePort()
    End Function

    ''' <summary>
    ''' Restores on-screen defaults only: no port is opened and nothing is sent, so the device keeps
    ''' its settings until the next write. Only the tab control is locked, and success shows no
    ''' message.
    ''' </summary>
    Private Sub RESET_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RESET_SW.Click
        Dim ret_state As Short

        TabControl1.Enabled = False

        ret_state = ResetRoutine()
        If ret_state <> 0 Then
            MessageBox.Show("リセット失敗", "NG", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Me.Cursor = Cursors.Default
        End If

        TabControl1.Enabled = True
    End Sub

    ''' <summary>
    ''' Calls Reset_SetItem for 0–16. Index 16 matches no case and returns 0, and index 0 does
    ''' nothing, so the effective defaults come from 1–15.
    ''' </summary>
    Private Function ResetRoutine() As Short
        Dim rst_idx As Short
        Dim ret_state As Short

        ' On Error GoTo Err18

        For rst_idx = 0 To 16
            ret_state = Reset_SetItem(rst_idx)
            If ret_state <> 0 Then GoTo Err18
        Next rst_idx

        ResetRoutine = 0
        GoTo Routine_end

        Err18:
        ResetRoutine = 1

        Routine_end:
        Thread.Sleep(0)
    End Function

    ''' <summary>
    ''' Each index resets one control. Most go to index 0, but Sound_Vol goes to 1, Mg_Set to 3 and
    ''' Vox_Low_Tm to 2.
    ''' </summary>
    Private Function Reset_SetItem(ByRef ItemIndex As Byte) As Byte

        ' On Error GoTo Err19

        Select Case ItemIndex
            Case 0
                Thread.Sleep(0)
            Case 1
                ' Checking Simp_Rb raises Simp_Rb_CheckedChanged, which rebuilds the simplex
                ' channel list. This runs before case 2, so index 0 there refers to the new list.
                If Semi_Rb.Checked = True Then
                    Simp_Rb.Checked = True
                End If
            Case 2
                If CH_Name.SelectedIndex <> 0 Then
                    CH_Name.SelectedIndex = 0
                End If
                CH_Sub_Name.Clear()
            Case 3
                If GR_Name.SelectedIndex <> 0 Then
                    GR_Name.SelectedIndex = 0
                End If
            Case 4
                If Ind_Number.SelectedIndex <> 0 Then
                    Ind_Number.SelectedIndex = 0
                End If
            Case 5
                If Comp_Set.SelectedIndex <> 0 Then
                    Comp_Set.SelectedIndex = 0
                End If
            Case 6
                If Tx_Count.SelectedIndex <> 0 Then
                    Tx_Count.SelectedIndex = 0
                End If
            Case 7
                If Sound_Vol.SelectedIndex <> 1 Then
                    Sound_Vol.SelectedIndex = 1
                End If
            Case 8
                If Mg_Set.SelectedIndex <> 3 Then
                    Mg_Set.SelectedIndex = 3
                End If
            Case 9
                If Vox_Sens.SelectedIndex <> 0 Then
                    Vox_Sens.SelectedIndex = 0
                End If
            Case 10
                If Temp_Set.SelectedIndex <> 0 Then
                    Temp_Set.SelectedIndex = 0
                End If
            Case 11
                If Temp_UpLow.SelectedIndex <> 0 Then
                    Temp_UpLow.SelectedIndex = 0
                End If
            Case 12
                If Vib_Set.SelectedIndex <> 0 Then
                    Vib_Set.SelectedIndex = 0
                End If
            Case 13
                If Vox_Low_Tm.SelectedIndex <> 2 Then
                    Vox_Low_Tm.SelectedIndex = 2
                End If
            Case 14
                If Temp_Low_Tm.SelectedIndex <> 0 Then
                    Temp_Low_Tm.SelectedIndex = 0
                End If
            Case 15
                If Tone_Margin.SelectedIndex <> 0 Then
                    Tone_Margin.SelectedIndex = 0
                End If

        End Select

        Reset_SetItem = 0
        GoTo Routine_end

        Err19:
        Reset_SetItem = 1

        Routine_end:
        Thread.Sleep(0)
    End Function


    Private Sub START_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Sends the single read item 100 ("AL~ROOPR_TEMP"). Uart_Read_State applies nothing for that
    ''' item.
    ''' </summary>
    Private Function ReadLoopRoutine() As Short
        Dim Result As Short
        Dim UartStr As String

        SetBaudRate(115200)

        OutBuffStr = ""
        ' On Error GoTo ERR17
        OpenPort()

        UartStr = Uart_SetItem(100, UART_READ)

        Result = SetRfUnitCmd(UartStr, True)
        If Result <> 0 Then GoTo ERR18

        ReadLoopRoutine = 0
        GoTo Routine_end

        ERR17:
        ReadLoopRoutine = 1
        GoTo Routine_end

        ERR18:
        ReadLoopRoutine = 1

        Routine_end:
        ClosePort()
    End Function

    Private Sub ReadLoop_TimerSet()

    End Sub

    Private Sub ReadLoop_Result()

    End Sub

    Private Sub STOP_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub



    ''' <summary>
    ''' Reads the version through item 101 and shows ReadVerTelop, which Uart_Read_State builds for
    ''' that item. Only the tab control is locked here.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ret_state As Short

        TabControl1.Enabled = False

        ret_state = ReadVerRoutine()
        If ret_state <> 0 Then
            MessageBox.Show("Read NG", "NG", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show(ReadVerTelop, "OK", MessageBoxButtons.OK)
        End If

        TabControl1.Enabled = True

    End Sub

    ''' <summary>
    ''' Same open-send-close shape as ReadLoopRoutine, but for item 101.
    ''' </summary>
    Private Function ReadVerRoutine() As Short
        Dim Result As Short
        Dim UartStr As String

        SetBaudRate(115200)

        OutBuffStr = ""
        ' On Error GoTo ERR17
        OpenPort()

        UartStr = Uart_SetItem(101, UART_READ)

        Result = SetRfUnitCmd(UartStr, True)
        If Result <> 0 Then GoTo ERR18

        ReadVerRoutine = 0
        GoTo Routine_end

        ERR17:
        ReadVerRoutine = 1
        GoTo Routine_end

        ERR18:
        ReadVerRoutine = 1

        Routine_end:
        ClosePort()
    End Function

    ''' <summary>
    ''' Builds the command text for one item and direction. As a side effect, it stores both values
    ''' in Uart_Items and Uart_WriteRead for Uart_Read_State. An index with no case returns the
    ''' empty SetItemBuff but still updates those fields.
    ''' </summary>
    Private Function Uart_SetItem(ByRef UartItems As Short, ByRef WriteRead As Short) As String
        ' ***********************************
        ' ''UARTセット文字列変換
        ' ***********************************
        Dim SetItemBuff As String

        SetItemBuff = ""

        If WriteRead = UART_WRITE Then
            Select Case UartItems
                    ' **********************************************************************************
                    ''通常表示
                    '1項目
                Case 0 'CH
                    SetItemBuff = "AL~WHO"
                Case 1 'CH-A
                    SetItemBuff = CH_Name.SelectedItem

                    ' Simplex b-channels are upper-cased: "b05" → "AL~CHB05". Semi-duplex adds
                    ' "A", so "b12" → "AL~CHB12A" and "L14" → "AL~CHL14A".
                    If SetItemBuff Like "b??" Then
                        SetItemBuff = UCase(SetItemBuff)

                        If Simp_Rb.Checked = True Then
                            SetItemBuff = "AL~CH" & SetItemBuff
                        Else
                            SetItemBuff = "AL~CH" & SetItemBuff & "A"
                        End If
                    Else
                        If Simp_Rb.Checked = True Then
                            SetItemBuff = "AL~CH" & CH_Name.SelectedItem
                        Else
                            SetItemBuff = "AL~CH" & CH_Name.SelectedItem & "A"
                        End If
                    End If
                Case 2 '工配制御 CTCSS
                    ' Index 0 (off) sends "AL~GROUP2" instead of a tone. Any other entry sends its
                    ' list text after "AL~TONE".
                    If GR_Name.SelectedIndex = 0 Then

                        SetItemBuff = "AL~GROUP2"
                    Else
                        SetItemBuff = "AL~TONE" & GR_Name.SelectedItem
                    End If
                Case 3 '工配インジケ−タコード
                    If Ind_Number.SelectedIndex = 0 Then
                        SetItemBuff = "AL~INDNUM00"
                    Else
                        SetItemBuff = "AL~INDNUM" & Ind_Number.SelectedItem
                        ' The trailing "番" is trimmed from the list text, so the command carries
                        ' only the number.
                        SetItemBuff = SetItemBuff.TrimEnd("番")
                    End If
                Case 4 '工配コンプレッサオン/オフ
                    If Comp_Set.SelectedIndex = 0 Then
                        SetItemBuff = "AL~COMPOF"
                    Else
                        SetItemBuff = "AL~COMPON"
                    End If
                Case 5 '工配送信カウント
                    ' In VB, + binds tighter than &, so the index is incremented before
                    ' concatenation: index 2 → "AL~TXCOUNT3".
                    SetItemBuff = "AL~TXCOUNT" & Tx_Count.SelectedIndex + 1
                Case 6 '工配着信音量
                    If Sound_Vol.SelectedIndex = 0 Then
                        SetItemBuff = "AL~SOUNDVOLL"
                    ElseIf Sound_Vol.SelectedIndex = 1 Then
                        SetItemBuff = "AL~SOUNDVOLM"
                    Else
                        SetItemBuff = "AL~SOUNDVOLH"
                    End If

                    '2項目
                Case 7 'Mg ch
                    ' Sent as index+1, e.g. index 3 → "AL~MG4". Uart_Read_State subtracts the 1
                    ' again.
                    SetItemBuff = "AL~MG" & Mg_Set.SelectedIndex + 1
                Case 8 '声携帯
                    ' Only index 0 sends L; every other index sends H.
                    If Vox_Sens.SelectedIndex = 0 Then
                        SetItemBuff = "AL~VOXSENSL"
                    Else
                        SetItemBuff = "AL~VOXSENSH"
                    End If
                Case 9 '温度設定
                    ' Values below 10 are zero-padded so the value is two digits: 7 → "AL~TEMP07",
                    ' while 12 → "AL~TEMP12".
                    If Temp_Set.SelectedIndex < 10 Then
                        SetItemBuff = "AL~TEMP0" & Temp_Set.SelectedIndex
                    Else
                        SetItemBuff = "AL~TEMP" & Temp_Set.SelectedIndex
                    End If
                Case 10 'リミット設定
                    If Temp_UpLow.SelectedIndex = 0 Then
                        SetItemBuff = "AL~TEMPU"
                    Else
                        SetItemBuff = "AL~TEMPL"
                    End If
                Case 11 'バイブルセット
                    SetItemBuff = "AL~VIB" & Vib_Set.SelectedIndex + 1
                Case 12 '声時限（5\10\15秒）
                    ' Like Vib_Set above, this sends index+1: index 0 → "AL~VOXLOWTM1".
                    SetItemBuff = "AL~VOXLOWTM" & Vox_Low_Tm.SelectedIndex + 1

                Case 13 '温度時限
                    ' Below index 9, the number is index+1 zero-padded: index 4 →
                    ' "AL~TEMPLOWTM05". From index 9 on, the list text is used with its trailing
                    ' "分" trimmed.
                    If Temp_Low_Tm.SelectedIndex < 9 Then
                        SetItemBuff = "AL~TEMPLOWTM0" & Temp_Low_Tm.SelectedIndex + 1
                    Else
                        SetItemBuff = "AL~TEMPLOWTM" & Temp_Low_Tm.SelectedItem
                        SetItemBuff = SetItemBuff.TrimEnd("分")
                    End If
                Case 14
                    If Tone_Margin.SelectedIndex = 0 Then
                        SetItemBuff = "AL~TONEMGNOF"
                    Else
                        SetItemBuff = "AL~TONEMGNON"
                    End If
                Case 15
                    SetItemBuff = "AL~SETSAVE"
            End Select
        Else
            ' Read commands carry no value. Their item numbers match the Select Case in
            ' Uart_Read_State.
            Select Case UartItems
                    ' **********************************************************************************
                    ''通常表示
                    '1項目
                Case 0 'CH
                    SetItemBuff = "AL~SETREAD_CH"
                Case 1 'CH-A

                    SetItemBuff = "AL~SETREAD_CHA"
                Case 2 '工配制御 CTCSS
                    SetItemBuff = "AL~SETREAD_GR"
                Case 3 '工配インジケ−タコード
                    SetItemBuff = "AL~SETREAD_INDNUM"
                Case 4 '工配コンプレッサオン/オフ
                    SetItemBuff = "AL~SETREAD_COMP"
                Case 5 '工配送信カウント
                    SetItemBuff = "AL~SETREAD_TXCOUNT"
                Case 6 '工配着信音量
                    SetItemBuff = "AL~SETREAD_SOUNDVOL"

                    '2項目
                Case 7 'Mg ch
                    SetItemBuff = "AL~SETREAD_MG"
                Case 8 '声携帯
                    SetItemBuff = "AL~SETREAD_VOXSENS"
                Case 9 '温度設定
                    SetItemBuff = "AL~SETREAD_TEMP"
                Case 10 'リミット設定
                    SetItemBuff = "AL~SETREAD_TEMPUPLOW"
                Case 11 'バイブルセット
                    SetItemBuff = "AL~SETREAD_VIB"
                Case 12 '声時限（5\10\15秒）
                    SetItemBuff = "AL~SETREAD_VOXLOWTM"
                Case 13 '温度時限
                    SetItemBuff = "AL~SETREAD_TEMPLOWTM"
                Case 14
                    SetItemBuff = "AL~SETREAD_TONEMGN"

                    ' ''デバック用
                Case 100  '自動リード輪
                    SetItemBuff = "AL~ROOPR_TEMP"
                Case 101
                    SetItemBuff = "AL~VER"
            End Select

        End If

        Uart_SetItem = SetItemBuff

        ' These are recorded after the string is built, so they describe the command this call
        ' returns.
        Uart_Items = UartItems
        Uart_WriteRead = WriteRead
    End Function

    ''' <summary>
    ''' Runs whenever Simp_Rb gains or loses its check, so switching either way rebuilds the list
    ''' and clears the sub-name.
    ''' </summary>
    Private Sub Simp_Rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Simp_Rb.CheckedChanged
        init_ch_name_index(sender, e)
        CH_Sub_Name.Clear()
    End Sub

    Private Sub init_ch_name_index(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ch_num As Short
        Dim put_msg As String

        ' Removing each handler before adding it keeps exactly one subscription, however often
        ' this runs. Removing a handler that was never added does nothing.
        RemoveHandler CH_Name.SelectedIndexChanged, AddressOf TX_freq_text
        AddHandler CH_Name.SelectedIndexChanged, AddressOf TX_freq_text
        RemoveHandler CH_Name.SelectedIndexChanged, AddressOf RX_freq_text
        AddHandler CH_Name.SelectedIndexChanged, AddressOf RX_freq_text
        ' DropDownList stops free typing, so the combo text can only come from a list entry.
        CH_Name.DropDownStyle = ComboBoxStyle.DropDownList
        CH_Sub_Name.Enabled = False

        put_msg = ""

        ' These lists fix the index ranges that TX_freq_text, RX_freq_text and Uart_Read_State
        ' rely on. Simplex puts L01–L09 at 0–8 and b01–b11 at 9–19. Semi-duplex puts L10–L18 at
        ' 0–8 and b12–b29 at 9–26. Changing the order or length breaks those mappings.
        If Simp_Rb.Checked = True Then
            CH_Name.Items.Clear()

            For ch_num = 1 To 9 Step 1
                If ch_num < 10 Then
                    ' Str puts a leading space before a positive number, and Trim removes it,
                    ' giving "L01".
                    put_msg = "L" & "0" & Trim(Str(ch_num))
                Else
                    Thread.Sleep(0)
                End If

                CH_Name.Items.Add(put_msg)
            Next ch_num

            For ch_num = 1 To 11 Step 1
                If ch_num < 10 Then
                    put_msg = "b" & "0" & Trim(Str(ch_num))
                Else
                    put_msg = "b" & Trim(Str(ch_num))
                End If

                CH_Name.Items.Add(put_msg)
            Next ch_num
            ' After the refill, selecting index 0 raises SelectedIndexChanged, which refreshes
            ' both frequency boxes for the new mode. The semi-duplex branch does the same below.
            CH_Name.SelectedIndex = 0
        Else
            CH_Name.Items.Clear()

            For ch_num = 0 To 8 Step 1
                If ch_num < 9 Then
                    ' In semi-duplex, the first loop builds L10–L18 by prefixing "1" to 0–8.
                    put_msg = "L" & "1" & Trim(Str(ch_num))
                Else
                    Thread.Sleep(0)
                End If

                CH_Name.Items.Add(put_msg)
            Next ch_num

            For ch_num = 12 To 29 Step 1
                put_msg = "b" & Trim(Str(ch_num))
                CH_Name.Items.Add(put_msg)
            Next ch_num
            CH_Name.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Writes the transmit frequency as a prefix, then freq_num as the fractional digits, then
    ''' "MHz". Each index step adds 125: simplex index 3 gives 3*125+2000 = 2375 → "422.2375MHz".
    ''' </summary>
    Private Sub TX_freq_text(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim freq_unit As String
        Dim freq_num As Short
        Dim freq_str As String
        Dim freq_idx As Short

        TX_Freq.ReadOnly = True
        freq_idx = CH_Name.SelectedIndex

        If Simp_Rb.Checked = True Then
            ' The extra "0" pads values below 1000: index 9 gives 500 → "422.0500MHz", and index
            ' 12 gives 875 → "422.0875MHz". From index 13 the value is 1000, so "422." is enough.
            If freq_idx > 8 And freq_idx < 13 Then
                freq_str = "422.0"
            Else
                freq_str = "422."
            End If

            If freq_idx > 0 And freq_idx < 9 Then
                freq_num = freq_idx * 125 + 2000
            ElseIf freq_idx > 8 And freq_idx < 20 Then
                freq_num = (freq_idx - 9) * 125 + 500
            Else
                ' Index 0 and an empty selection (-1) both land here with 2000, the same value the
                ' formula gives for index 0.
                freq_num = 2000
            End If
        Else '分割後
            ' Semi-duplex b-channels start at 250: index 9 → "440.0250MHz", index 14 → 875, index
            ' 15 → 1000, where the padding stops. L-channels run from 2625 at index 0 to 3625 at
            ' index 8.
            If freq_idx > 8 And freq_idx < 15 Then
                freq_str = "440.0"
            Else
                freq_str = "440."
            End If

            If freq_idx > 0 And freq_idx < 9 Then
                freq_num = freq_idx * 125 + 2625
            ElseIf freq_idx > 8 And freq_idx < 27 Then
                freq_num = (freq_idx - 9) * 125 + 250
            Else
                freq_num = 2625
            End If
        End If
        freq_unit = "MHz"

        TX_Freq.Text = freq_str & freq_num & freq_unit
    End Sub

    ''' <summary>
    ''' In simplex, the receive frequency matches the transmit frequency channel for channel.
    ''' </summary>
    Private Sub RX_freq_text(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim freq_unit As String
        Dim freq_num As Short
        Dim freq_str As String
        Dim freq_idx As Short

        RX_Freq.ReadOnly = True
        freq_idx = CH_Name.SelectedIndex
        If Simp_Rb.Checked = True Then
            If freq_idx > 8 And freq_idx < 13 Then
                freq_str = "422.0"
            Else
                freq_str = "422."
            End If

            If freq_idx > 0 And freq_idx < 9 Then
                freq_num = freq_idx * 125 + 2000
            ElseIf freq_idx > 8 And freq_idx < 20 Then
                freq_num = (freq_idx - 9) * 125 + 500
            Else
                freq_num = 2000
            End If
        Else
            ' Semi-duplex receive uses the "421." prefix: L index 0 → "421.8125MHz", b index 9 →
            ' 5750, index 26 → 7875. Every value has four digits, so no padding is needed.
            freq_str = "421."
            If freq_idx > 0 And freq_idx < 9 Then
                freq_num = freq_idx * 125 + 8125
            ElseIf freq_idx > 8 And freq_idx < 27 Then
                freq_num = (freq_idx - 9) * 125 + 5750
            Else
                freq_num = 8125
            End If
        End If

        freq_unit = "MHz"

        RX_Freq.Text = freq_str & freq_num & freq_unit
    End Sub

    ''' <summary>
    ''' Shows the tone for the selected GR_Name entry, where GR_Name index n uses case n-1: index 1
    ''' → "67.0Hz". Index 0 clears the box.
    ''' </summary>
    Private Sub GROUP_freq_text(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim put_msg As String
        Dim group_idx As Short
        Dim group_unit As String

        GROUP_Freq.ReadOnly = True
        group_idx = GR_Name.SelectedIndex

        put_msg = ""

        Select Case group_idx - 1
            Case 0
                put_msg = "67.0"
            Case 1
                put_msg = "71.9"
            Case 2
                put_msg = "74.4"
            Case 3
                put_msg = "77.0"
            Case 4
                put_msg = "79.7"
            Case 5
                put_msg = "82.5"
            Case 6
                put_msg = "85.4"
            Case 7
                put_msg = "88.5"
            Case 8
                put_msg = "91.5"
            Case 9
                put_msg = "94.8"
            Case 10
                put_msg = "97.4"
            Case 11
                put_msg = "100.0"
            Case 12
                put_msg = "103.5"
            Case 13
                put_msg = "107.2"
            Case 14
                put_msg = "110.9"
            Case 15
                put_msg = "114.8"
            Case 16
                put_msg = "118.8"
            Case 17
                put_msg = "123.0"
            Case 18
                put_msg = "127.3"
            Case 19
                put_msg = "131.8"
            Case 20
                put_msg = "136.5"
            Case 21
                put_msg = "141.3"
            Case 22
                put_msg = "146.2"
            Case 23
                put_msg = "151.4"
            Case 24
                put_msg = "156.7"
            Case 25
                put_msg = "162.2"
            Case 26
                put_msg = "167.9"
            Case 27
                put_msg = "173.8"
            Case 28
                put_msg = "179.9"
            Case 29
                put_msg = "186.2"
            Case 30
                put_msg = "192.8"
            Case 31
                put_msg = "203.5"
            Case 32
                put_msg = "210.7"
            Case 33
                put_msg = "218.1"
            Case 34
                put_msg = "225.7"
            Case 35
                put_msg = "233.6"
            Case 36
                put_msg = "241.8"
            Case 37
                put_msg = "250.3"

            Case 38
                put_msg = "69.3"
            Case 39
                put_msg = "159.8"
            Case 40
                put_msg = "165.5"
            Case 41
                put_msg = "171.3"
            Case 42
                put_msg = "177.3"
            Case 43
                put_msg = "183.5"
            Case 44
                put_msg = "189.9"
            Case 45
                put_msg = "196.6"
            Case 46
                put_msg = "199.5"
            Case 47
                put_msg = "206.5"
            Case 48
                put_msg = "229.1"
            Case 49
                put_msg = "254.1"
        End Select

        ' An index past the table leaves put_msg empty, so the box shows only "Hz".
        If group_idx <> 0 Then
            group_unit = "Hz"
            GROUP_Freq.Text = put_msg & group_unit
        Else
            GROUP_Freq.Text = String.Empty
            Thread.Sleep(0)
        End If
    End Sub
    ''トーク時間カウントタイマー

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' The timer disables itself on its first tick, so each enable yields one tick.
        Timer1.Enabled = False
    End Sub

    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        ' Same one-shot pattern as Timer1.
        Timer2.Enabled = False
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked
        ' Menu clicks act only on tab 1, where any item calls Sound_File_Open. On tab 0 they do
        ' nothing.
        If TabControl1.SelectedIndex = 0 Then
            Thread.Sleep(0)
        ElseIf TabControl1.SelectedIndex = 1 Then
            Sound_File_Open()
        End If
    End Sub
End Class
