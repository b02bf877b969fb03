' Sets up the settings form and exchanges commands with an RF unit over a serial port. The
' constructor fills each drop-down with fixed choices and a default, lists USB serial ports found
' through WMI, and locks the counter boxes; Load allocates the receive buffers. SetRfUnitCmd sets
' 115200 baud, may open the port chosen in COM_Set, and sends the command plus CR through
' SendAscData, which pumps messages until enough bytes are waiting or Timer1 is disabled, then
' reads them into InBuff. RfOKorNG classifies the reply that starts SndSize bytes into InBuff. For
' value replies, Uart_Read_Val fills UartVal, and Asc2Bin fills BinUartVal and StrUartVal before
' Uart_Read_State runs.
Option Strict Off
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run before the init_ calls, since each of them configures
    ''' controls that it creates; called earlier, those control fields would still be Nothing.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期設定
        init_ver_index()
        init_com_index()
        init_radio_type()
        ' init_ch_name_index has the shape of an event handler, so it is called directly with
        ' Nothing for both sender and e.
        init_ch_name_index(Nothing, Nothing)
        init_group_name_index()
        init_ind_number_index()
        init_comp_set_index()
        init_tx_count_index()
        init_sound_vol_index()

        init_mg_set()
        init_vox_sens()
        init_temp_set()
        init_temp_uplow()
        init_vib_set()
        init_vox_low_tm()
        init_temp_low_tm()

        init_tone_margin()


        TabControl1.SelectedTab = CombSound
        init_set_value()
    End Sub

    ''' <summary>
    ''' Allocates the shared buffers before any serial exchange uses them. Uart_Read_Val and Asc2Bin
    ''' write into UartVal and BinUartVal from index 0, one slot per reply byte.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '受信バッファと送信パケットの確保
        UartVal = Enumerable.Repeat(CByte(0), INBUFF_SIZE).ToArray
        BinUartVal = Enumerable.Repeat(CByte(0), INBUFF_SIZE).ToArray
        ' 264 bytes is exactly what SendBinData writes for FlashType 1: SendValLength -
        ' rcvValLength = 268 - 4 = 264 bytes taken from OutBuff1.
        OutBuff1 = Enumerable.Repeat(CByte(0), 264).ToArray
        '音声データ変数初期化
        SoundFileAll_Init()
    End Sub
    '特殊処理に使用する値の初期設定
    Private Sub init_set_value()
        '０を初期値に
        txtMemoryPer.Text = "0"
        txtMemoryNow.Text = "0"
        txtMemoryMax.Text = "0"
        txtWritePer.Text = "0"
        txtWriteNow.Text = "0"
        txtWriteMax.Text = "0"

        'タブを移動できないように
        txtSound001.TabStop = False
        txtSound002.TabStop = False
        txtSound003.TabStop = False
        txtMemoryPer.TabStop = False
        txtMemoryNow.TabStop = False
        txtMemoryMax.TabStop = False
        txtWritePer.TabStop = False
        txtWriteNow.TabStop = False
        txtWriteMax.TabStop = False
        COM_Set.TabStop = False

        '編集できないように
        txtSound001.ReadOnly = True
        txtSound002.ReadOnly = True
        txtSound003.ReadOnly = True
        txtMemoryPer.ReadOnly = True
        txtMemoryNow.ReadOnly = True
        txtMemoryMax.ReadOnly = True
        txtWritePer.ReadOnly = True
        txtWriteNow.ReadOnly = True
        txtWriteMax.ReadOnly = True

    End Sub


    'タイトルバーに出すバージョンを出す
    Private Sub init_ver_index()

        '透過設定を有効化
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        '透過させる色を設定
        Ver_Text.BackColor = Color.Transparent
        Ver_Text.Text = "Ver. " & VER_VAL

    End Sub

    'COMポート名を選択できるように
    Private Sub init_com_index()
        ' StrComNum holds the last port added. If no caption matches, it is never assigned, and
        ' the check after the loop takes the Else branch.
        Dim StrComNum As String '選択されたArrayをそのまま渡すことはできないため
        With COM_Set
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .FlatStyle = FlatStyle.Flat
            ' Enumerates every Plug and Play device through WMI and reads its Caption. Only
            ' captions in the USB Serial Port form become entries in COM_Set.
            Dim pnpEntityClass As ManagementClass = New ManagementClass("Win32_PnPEntity")
            For Each device As ManagementObject In pnpEntityClass.GetInstances()
                Dim name_str As String = CStr(device.GetPropertyValue("Caption"))
                ' In a Like pattern, each ? matches exactly one character, so this branch takes
                ' one-digit ports and the next takes two-digit ports. A port numbered 100 or
                ' higher matches neither.
                If name_str Like "USB Serial Port (COM?)" Then
                    ' "USB Serial Port (" is 17 characters long, so Substring(17, 4) on "USB
                    ' Serial Port (COM3)" gives "COM3", and Substring(17, 5) on "USB Serial Port
                    ' (COM12)" gives "COM12".
                    StrComNum = name_str.Substring(17, 4) 'COM1～9用
                    COM_Set.Items.Add(StrComNum)
                ElseIf name_str Like "USB Serial Port (COM??)" Then
                    StrComNum = name_str.Substring(17, 5) 'COM10番台用
                    COM_Set.Items.Add(StrComNum)
                End If
            Next

            '上で見つからなければUSBマルチでもう一度検索
            If StrComNum <> "" Then
                .SelectedIndex = 0
                COM_GET_RETRY = False
            Else
                COM_GET_RETRY = True
            End If

        End With
    End Sub

    Private Sub init_radio_type()
        Simp_Rb.Checked = True
    End Sub

    'グループを選択できるように
    Private Sub init_group_name_index()
        '渡った値を認識するためのAddHandler
        AddHandler GR_Name.SelectedIndexChanged, AddressOf GROUP_freq_text
        'ドロップダウンリスト型を指定
        GR_Name.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        Dim DummyVal As String
        Dim i As Short
        ' The index equals the group number: 0 is "OFF", 1 to 9 are "01" to "09", and 10 to 50 are
        ' shown as is. The handler is added above, so setting SelectedIndex below already runs
        ' GROUP_freq_text for the initial selection.
        For i = 0 To 50
            If (i > 0 And i < 10) Then
                ' Str gives a positive number a leading space, so Trim is needed: Str(5) is " 5",
                ' and the item becomes "05".
                DummyVal = "0" + Trim(Str(i))
            ElseIf (i <> 0) Then
                DummyVal = Trim(Str(i))
            Else
                DummyVal = "OFF"
            End If
            GR_Name.Items.Add(DummyVal)
        Next

        '初期値として0（OFF）を当てる
        GR_Name.SelectedIndex = 0
    End Sub
    '表面に書き込む通信番号用
    Private Sub init_ind_number_index()
        'ドロップダウンリスト型を指定
        Ind_Number.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        ' The list index equals the number: index 0 is "OFF", 1 to 9 are "01番" to "09番", and 10 to
        ' 99 are "10番" to "99番", for 100 items in all.
        Dim i As Short
        Dim DummyVal As String
        For i = 0 To 99
            If (i > 0 And i < 10) Then
                DummyVal = "0" + i.ToString
                DummyVal = DummyVal + "番"
            ElseIf (i > 9 And i < 100) Then
                DummyVal = i.ToString
                DummyVal = DummyVal + "番"
            Else
                DummyVal = "OFF"
            End If
            Ind_Number.Items.Add(DummyVal)
        Next

        '初期値として0（OFF）を当てる
        Ind_Number.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Index 0 is "OFF" and index 1 is "ON", so the selected index works as a flag.
    ''' </summary>
    Private Sub init_comp_set_index()
        'ドロップダウンリスト型を指定
        Comp_Set.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Comp_Set.Items.Add("OFF")
        Comp_Set.Items.Add("ON")
        Comp_Set.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Items are "1" to "3", so the count is the selected index + 1.
    ''' </summary>
    Private Sub init_tx_count_index()
        'ドロップダウンリスト型を指定
        Tx_Count.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        Dim DummyVal As String
        Dim i As Short
        For i = 1 To 3
            DummyVal = i.ToString
            Tx_Count.Items.Add(DummyVal)
        Next

        '初期値として1を当てる
        Tx_Count.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Index 0 is Low, 1 is Middle and 2 is High, and the default here is Middle.
    ''' </summary>
    Private Sub init_sound_vol_index()
        'ドロップダウンリスト型を指定
        Sound_Vol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Sound_Vol.Items.Add("Low")
        Sound_Vol.Items.Add("Middle")
        Sound_Vol.Items.Add("High")
        Sound_Vol.SelectedIndex = 1
    End Sub


    ''' <summary>
    ''' Items are "1" to "7", so the value is the selected index + 1.
    ''' </summary>
    Private Sub init_mg_set()
        Dim DummyVal As String
        'ドロップダウンリスト型を指定
        Mg_Set.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        Dim i As Short
        For i = 1 To 7
            DummyVal = i.ToString
            Mg_Set.Items.Add(DummyVal)
        Next

        '初期値として4を当てる
        Mg_Set.SelectedIndex = 3
    End Sub

    Private Sub init_vox_sens()
        'ドロップダウンリスト型を指定
        Vox_Sens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Vox_Sens.Items.Add("Low")
        Vox_Sens.Items.Add("High")
        Vox_Sens.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds 71 items. Index 0 to 10 run from "-10℃" down to "00℃", and index 11 to 70 run from
    ''' "01℃" to "60℃". So index k stands for k - 10 degrees; for example, index 15 is "05℃".
    ''' </summary>
    Private Sub init_temp_set()
        Dim BuffVal As String = ""

        'ドロップダウンリスト型を指定
        Temp_Set.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        Dim i As Short
        '10～0までの数字を収納
        For i = 10 To 0 Step -1
            '文字列にして
            BuffVal = i.ToString
            '一桁ならば0を付加
            If i < 10 Then
                ' Pads single digits so that every negative entry has two digits: i = 5 gives
                ' "-05℃", while i = 10 gives "-10℃" and i = 0 gives "00℃".
                BuffVal = "0" + BuffVal
            End If
            '0でなければマイナス
            If i <> 0 Then
                BuffVal = "-" + BuffVal
            End If
            BuffVal = BuffVal + "℃"
            Temp_Set.Items.Add(BuffVal)
        Next

        '1～60までの数字を入れる
        For i = 1 To 60
            If i < 61 Then
                BuffVal = i.ToString
                If i < 10 Then
                    BuffVal = "0" + BuffVal
                End If
                BuffVal = BuffVal + "℃"
            End If
            Temp_Set.Items.Add(BuffVal)
        Next

        '初期値として-10℃を当てる
        Temp_Set.SelectedIndex = 0
    End Sub

    Private Sub init_temp_uplow()
        'ドロップダウンリスト型を指定
        Temp_UpLow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Temp_UpLow.Items.Add("上昇")
        Temp_UpLow.Items.Add("下降")
        Temp_UpLow.SelectedIndex = 0
    End Sub

    Private Sub init_vib_set()
        'ドロップダウンリスト型を指定
        Vib_Set.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        Dim DummyVal As String
        Dim i As Short
        For i = 1 To 9
            DummyVal = i.ToString
            Vib_Set.Items.Add(DummyVal)
        Next

        '初期値として1を当てる
        Vib_Set.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Items are "1秒" to "5秒", so index 2 is "3秒".
    ''' </summary>
    Private Sub init_vox_low_tm()
        Dim DummyVal As String
        'ドロップダウンリスト型を指定
        Vox_Low_Tm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        Dim i As Short
        For i = 1 To 5
            DummyVal = i.ToString + "秒"
            Vox_Low_Tm.Items.Add(DummyVal)
        Next

        '初期値として3を当てる
        Vox_Low_Tm.SelectedIndex = 2
    End Sub

    Private Sub init_temp_low_tm()
        Dim i As Short
        Dim DummyVal As String
        Dim Power As Short = 0

        'ドロップダウンリスト型を指定
        Temp_Low_Tm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

        'リストアップ
        For i = 1 To 15
            ' For i from 11 to 15, Power runs from 1 to 5, so Power * 9 + i runs from 1*9+11 = 20 up
            ' to 5*9+15 = 60. The list is 01 to 10 minutes, then 20, 30, 40, 50 and 60.
            If i >= 11 Then
                Power = Power + 1
                DummyVal = CStr(Power * 9 + i) + "分"
            ElseIf i < 10 Then
                DummyVal = "0" + i.ToString + "分"
            Else
                DummyVal = i.ToString + "分"
            End If
            Temp_Low_Tm.Items.Add(DummyVal)
        Next

        '初期値として1を当てる
        Temp_Low_Tm.SelectedIndex = 0
    End Sub

    Private Sub init_tone_margin()
        'ドロップダウンリスト型を指定
        Tone_Margin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Tone_Margin.Items.Add("OFF")
        Tone_Margin.Items.Add("ON")
        Tone_Margin.SelectedIndex = 0
    End Sub


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'UART関連
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '//通信速度の設定
    '***********************************************************************/
    Private Sub SetBaudRate(ByRef Rate As Integer)
        '//通信速度を設定
        MSComm1.BaudRate = Rate
        MSComm1.DataBits = 8
        MSComm1.StopBits = System.IO.Ports.StopBits.One
        MSComm1.Parity = System.IO.Ports.Parity.None
        MSComm1.Handshake = System.IO.Ports.Handshake.None
    End Sub


    '//ポートをOpen
    Private Sub OpenPort()
        '通信ポートがOpenしているか判断
        If MSComm1.IsOpen() Then
            MSComm1.Close()
        End If

        '通信ポートのOPEN
        MSComm1.PortName = COM_Set.SelectedItem
        MSComm1.Open()
    End Sub

    '//ポートCloseとエラー処理
    Private Sub ClosePort()
        '通信ポートがOpenしているか判断
        If MSComm1.IsOpen() Then
            MSComm1.Close()
        End If
    End Sub

    '********    RFユニット設定コマンド送受信      　　　　      *************/
    Private Function SetRfUnitCmd(ByVal CmdVal As String, ByVal OpePort As Boolean) As Short
        Dim ans As Short
        Dim RcvSize As Integer
        Dim SndSize As Short '送信するSnd_Val.Lengthの一覧の文字数
        Dim RcvOkSize As Short
        Call SetBaudRate(115200)

        OutBuffStr = ""
        ' SndSize also serves as the offset where the status starts in InBuff, and RcvOkSize =
        ' SndSize + 3 is the smallest reply that gets parsed.
        SndSize = CmdVal.Length + 3
        RcvOkSize = CmdVal.Length + 6

        OutBuffStr = CmdVal & vbCr

        '///******************************************************************/
        '///OK	OK CR+LF
        '///NG	NG CR+LF
        '///ED	ED CR+LF
        '///CT	CT CR+LF
        '///PG	PG CR+LF
        '///LB0	LB0 0～9 CR+LF
        '///LB1	LB1 0～9 A CR+LF
        '///RV	RV 0～9 A 大文字アルファベット/0～9～/0～9 CR+LF
        '///******************************************************************/
        On Error GoTo ERROR1_RUN

        ' With OpePort False, this call neither opens nor closes the port, so the port must
        ' already be open.
        If OpePort = True Then
            OpenPort()
        End If
        RcvSize = SendAscData(SndSize, RcvOkSize, 2)

        ' intUartAnswerByte is the number of bytes after the offset. RfOKorNG reads it to decide
        ' how many value bytes to copy; for example, 9 received - 5 = 4.
        intUartAnswerByte = RcvSize - SndSize

        ' A reply shorter than RcvOkSize, for example after the 2-second wait runs out, is never
        ' parsed.
        If (RcvSize >= RcvOkSize) Then
            ans = RfOKorNG(SndSize)
            SetRfUnitCmd = ans
        Else
            '第1引数は１を返したとき、第2引数はエラーに飛ぶ
            SetRfUnitCmd = SOFTWARE_NG
        End If

        ' Skips the error label, so a normal result is not overwritten with SOFTWARE_NG.
        GoTo L10

ERROR1_RUN:
        SetRfUnitCmd = SOFTWARE_NG

L10:
        If OpePort = True Then
            ClosePort()
        End If


    End Function

    ''' <summary>
    ''' Only FlashType 1 writes data. For types 0 and 2, SendValLength stays 0, so BytesToRead &gt;=
    ''' 0 holds on the first pass and the wait ends at once. The return value is the number of bytes
    ''' read into InBuff, or -1.
    ''' </summary>
    Private Function SendBinData(ByRef FlashType As Short, ByRef timeout As Short) As Short
        Dim rdval As Integer = 0
        Dim SendValLength As Short '送信
        Dim rcvValLength As Short '受け取る一覧の長さ
        ' A fresh zero-filled InBuff means that positions past the bytes received read as 0, never
        ' as bytes left over from an earlier reply.
        InBuff = Enumerable.Repeat(Of Byte)(0, INBUFF_SIZE).ToArray()
        '受信バッファのクリア
        MSComm1.DiscardInBuffer()
        '送信バッファにおいては気持ちクリア
        MSComm1.DiscardOutBuffer()

        ' For type 1, the wait below compares BytesToRead against SendValLength (268), not against
        ' rcvValLength.
        Select Case FlashType
            Case 1
                SendValLength = 268
                rcvValLength = 4
                MSComm1.Write(OutBuff1, 0, SendValLength - rcvValLength)

            Case 0

            Case 2

        End Select

        'Interval時間内loop外でやるべし
        Timer1.Interval = timeout * 1000
        Timer1.Enabled = True
        ' Application.DoEvents keeps the form and its timer events running while this loop waits.
        ' The loop ends only when Timer1.Enabled becomes False.
        While Timer1.Enabled
            'OSに処理を返す。
            Application.DoEvents()
            'タイマーが有効であるとき
            If MSComm1.BytesToRead >= SendValLength Then
                Timer1.Enabled = False
            End If
        End While


        '受信したデータの数を取得 在庫数の中身を入れておく
        rdval = MSComm1.BytesToRead

        ' If more than INBUFF_SIZE bytes are waiting, nothing is read, and they stay in the port
        ' buffer until the next Discard.
        If rdval > INBUFF_SIZE Then
            SendBinData = -1
        Else
            '受信データの取得
            '第一：データの受け取り口
            '第二：データの受け取り口のoffset
            '第三：データの読み込み量
            MSComm1.Read(InBuff, 0, rdval)
            SendBinData = rdval
        End If

    End Function
    '***********************************************************************/
    '//データの送信
    '//WriteSize:書き込むデータ数(WriteSize内容を送信する)
    '//ReadSize:読み込むデータ数
    '***********************************************************************/
    Private Function SendAscData(ByRef WriteSize As Short, ByRef ReadSize As Short, ByRef timeout As Short) As Short
        Dim rdval As Integer = 0
        InBuff = Enumerable.Repeat(Of Byte)(0, INBUFF_SIZE).ToArray()
        '受信バッファのクリア
        MSComm1.DiscardInBuffer()
        '送信バッファにおいては気持ちクリア
        MSComm1.DiscardOutBuffer()

        MSComm1.Write(OutBuffStr)

        'Interval時間内loop外でやるべし
        Timer1.Interval = timeout * 1000
        Timer1.Enabled = True
        While Timer1.Enabled
            'OSに処理を返す。
            Application.DoEvents()
            'タイマーが有効であるとき
            If MSComm1.BytesToRead >= ReadSize Then
                Timer1.Enabled = False
            End If
        End While

        '受信したデータの数を取得 在庫数の中身を入れておく
        rdval = MSComm1.BytesToRead

        If rdval > INBUFF_SIZE Then
            SendAscData = -1
        Else
            '受信データの取得
            '第一：データの受け取り口
            '第二：データの受け取り口のoffset
            '第三：データの読み込み量
            MSComm1.Read(InBuff, 0, rdval)
            SendAscData = rdval
        End If

    End Function

    '//送られている値がRF送信機の中で正しく送信できている場合
    Private Function RfOKorNG(ByRef intTopSuffix As Short) As Short
        Dim ans As Short
        ' SetRfUnitCmd calls this only when RcvSize >= SndSize + 3, so intUartAnswerByte is at
        ' least 3 and CmdLen at least 0. A 5-byte reply gives CmdLen 2, and Uart_Read_Val then
        ' copies indices 0 to 2, leaving out the CR LF.
        Dim CmdLen As Byte = intUartAnswerByte - 3
        '正しく出来た場合
        If (InBuff(intTopSuffix) = 79) And (InBuff(intTopSuffix + 1) = 75) And (InBuff(intTopSuffix + 2) = 13) And (InBuff(intTopSuffix + 3) = 10) Then
            ans = RF_VAL_OK
            '正しい事が出来なかった場合(LB1-B-非設定-BテーブルD-FF): 再度,書き込みを促す
        ElseIf (InBuff(intTopSuffix) = 78) And (InBuff(intTopSuffix + 1) = 71) And (InBuff(intTopSuffix + 2) = 13) And (InBuff(intTopSuffix + 3) = 10) Then
            ans = RF_VAL_NG
            '正しい事が出来なかった場合（ユーザーゾーン消去時にCTコマンドに対してEDが返ってきた場合）
        ElseIf (InBuff(intTopSuffix) = 69) And (InBuff(intTopSuffix + 1) = 68) And (InBuff(intTopSuffix + 2) = 13) And (InBuff(intTopSuffix + 3) = 10) Then
            ans = RF_VAL_ED
            '正しい事が出来なかった場合（バッファがいっぱいになった）
        ElseIf (InBuff(intTopSuffix) = 67) And (InBuff(intTopSuffix + 1) = 84) And (InBuff(intTopSuffix + 2) = 13) And (InBuff(intTopSuffix + 3) = 10) Then
            ans = RF_VAL_CT
            '正しい事が出来なかった場合（２次元的に間違い）
        ElseIf (InBuff(intTopSuffix) = 80) And (InBuff(intTopSuffix + 1) = 71) And (InBuff(intTopSuffix + 2) = 13) And (InBuff(intTopSuffix + 3) = 10) Then
            ans = RF_VAL_PG
        ElseIf (InBuff(intTopSuffix) = 77) And (InBuff(intTopSuffix + 1) = 78) And (InBuff(intTopSuffix + 2) = 95) And (InBuff(intTopSuffix + 3) = 68) And (InBuff(intTopSuffix + 4) = 75) And (InBuff(intTopSuffix + 5) = 80) And (InBuff(intTopSuffix + 6) = 78) And (InBuff(intTopSuffix + 7) = 48) And (InBuff(intTopSuffix + 8) = 50) And (InBuff(intTopSuffix + 9) = 95) And (InBuff(intTopSuffix + 10) = 13) And (InBuff(intTopSuffix + 11) = 10) Then
            ans = RF_VAL_OK
            'シリアル番号確認後の準備期間確認
        ElseIf ((((((InBuff(intTopSuffix) = 76) Or (InBuff(intTopSuffix) = &H42)) And ((InBuff(intTopSuffix + 1) = 48) Or (InBuff(intTopSuffix + 1) = 49))) And ((InBuff(intTopSuffix + 2) = 48) Or (InBuff(intTopSuffix + 2) = 49) Or (InBuff(intTopSuffix + 2) = 50) Or (InBuff(intTopSuffix + 2) = 51) Or (InBuff(intTopSuffix + 2) = 52) Or (InBuff(intTopSuffix + 2) = 53) Or (InBuff(intTopSuffix + 2) = 54) Or (InBuff(intTopSuffix + 2) = 55) Or (InBuff(intTopSuffix + 2) = 56) Or (InBuff(intTopSuffix + 2) = 57))) And (InBuff(intTopSuffix + 3) = 13)) And (InBuff(intTopSuffix + 4) = 10)) Then
            ans = RF_VAL_OK
            Call Uart_Read_Val(intTopSuffix, CmdLen)
            'シリアル番号確認(得られた値のデータ表記)
        ElseIf (((((((InBuff(intTopSuffix) = 76) Or (InBuff(intTopSuffix) = &H42)) And ((InBuff(intTopSuffix + 1) = 49) Or (InBuff(intTopSuffix + 1) = 50))) And ((InBuff(intTopSuffix + 2) = 48) Or (InBuff(intTopSuffix + 2) = 49) Or (InBuff(intTopSuffix + 2) = 50) Or (InBuff(intTopSuffix + 2) = 51) Or (InBuff(intTopSuffix + 2) = 52) Or (InBuff(intTopSuffix + 2) = 53) Or (InBuff(intTopSuffix + 2) = 54) Or (InBuff(intTopSuffix + 2) = 55) Or (InBuff(intTopSuffix + 2) = 56) Or (InBuff(intTopSuffix + 2) = 57))) And (InBuff(intTopSuffix + 3) = 65)) And (InBuff(intTopSuffix + 4) = 13)) And (InBuff(intTopSuffix + 5) = 10)) Then
            ans = RF_VAL_OK
            Call Uart_Read_Val(intTopSuffix, CmdLen)
            'CA時間の読み込み
        ElseIf ((((InBuff(intTopSuffix) = 79) Or (InBuff(intTopSuffix) = &H30) Or (InBuff(intTopSuffix) = &H31) Or (InBuff(intTopSuffix) = &H32) Or (InBuff(intTopSuffix) = &H33) Or (InBuff(intTopSuffix) = &H34) Or (InBuff(intTopSuffix) = &H35)) And ((InBuff(intTopSuffix + 1) = 70) Or (InBuff(intTopSuffix + 1) = 48) Or (InBuff(intTopSuffix + 1) = 49) Or (InBuff(intTopSuffix + 1) = 50) Or (InBuff(intTopSuffix + 1) = 51) Or (InBuff(intTopSuffix + 1) = 52) Or (InBuff(intTopSuffix + 1) = 53) Or (InBuff(intTopSuffix + 1) = 54) Or (InBuff(intTopSuffix + 1) = 55) Or (InBuff(intTopSuffix + 1) = 56) Or (InBuff(intTopSuffix + 1) = 57))) And ((InBuff(intTopSuffix + 2) = 70) And ((InBuff(intTopSuffix + 3) = 13) And (InBuff(intTopSuffix + 4) = 10) Or (InBuff(intTopSuffix + 2) = 13) And (InBuff(intTopSuffix + 3) = 10)))) Then
            ans = RF_VAL_OK
            Call Uart_Read_Val(intTopSuffix, CmdLen)
            'コントロール禁止により送られてくる値
        ElseIf ((((InBuff(intTopSuffix) = 79) Or (InBuff(intTopSuffix) = &H30) Or (InBuff(intTopSuffix) = &H31) Or (InBuff(intTopSuffix) = &H32) Or (InBuff(intTopSuffix) = &H33) Or (InBuff(intTopSuffix) = &H34) Or (InBuff(intTopSuffix) = &H35) Or (InBuff(intTopSuffix) = &H36) Or (InBuff(intTopSuffix) = &H37) Or (InBuff(intTopSuffix) = &H38) Or (InBuff(intTopSuffix) = &H39)) And ((InBuff(intTopSuffix + 1) = 70) Or (InBuff(intTopSuffix + 1) = 48) Or (InBuff(intTopSuffix + 1) = 49) Or (InBuff(intTopSuffix + 1) = 50) Or (InBuff(intTopSuffix + 1) = 51) Or (InBuff(intTopSuffix + 1) = 52) Or (InBuff(intTopSuffix + 1) = 53) Or (InBuff(intTopSuffix + 1) = 54) Or (InBuff(intTopSuffix + 1) = 55) Or (InBuff(intTopSuffix + 1) = 56) Or (InBuff(intTopSuffix + 1) = 57))) And ((InBuff(intTopSuffix + 2) = 70) And (InBuff(intTopSuffix + 3) = 13) And (InBuff(intTopSuffix + 4) = 10) Or (InBuff(intTopSuffix + 2) = 13) And (InBuff(intTopSuffix + 3) = 10))) Then
            ans = RF_VAL_OK
            Call Uart_Read_Val(intTopSuffix, CmdLen)
        ElseIf (((InBuff(intTopSuffix) = 79) And (InBuff(intTopSuffix + 1) = 78) And (InBuff(intTopSuffix + 2) = 13) And (InBuff(intTopSuffix + 3) = 10)) Or ((InBuff(intTopSuffix) = 79) And (InBuff(intTopSuffix + 1) = 70) And (InBuff(intTopSuffix + 2) = 70) And (InBuff(intTopSuffix + 3) = 13) And (InBuff(intTopSuffix + 4) = 10))) Then
            ans = RF_VAL_OK
            Call Uart_Read_Val(intTopSuffix, CmdLen)
        ElseIf ((((InBuff(intTopSuffix) = 48) Or (InBuff(intTopSuffix) = 49) Or (InBuff(intTopSuffix) = 50) Or (InBuff(intTopSuffix) = 51) Or (InBuff(intTopSuffix) = 52) Or (InBuff(intTopSuffix) = 53) Or (InBuff(intTopSuffix) = 54) Or (InBuff(intTopSuffix) = 55) Or (InBuff(intTopSuffix) = 56) Or (InBuff(intTopSuffix) = 57)) And (InBuff(intTopSuffix + 1) = 13)) And (InBuff(intTopSuffix + 2) = 10)) Then
            ans = RF_VAL_OK
            Call Uart_Read_Val(intTopSuffix, CmdLen)
        ElseIf ((((InBuff(intTopSuffix) = 48) Or (InBuff(intTopSuffix) = 49) Or (InBuff(intTopSuffix) = 50) Or (InBuff(intTopSuffix) = 51) Or (InBuff(intTopSuffix) = 52) Or (InBuff(intTopSuffix) = 53) Or (InBuff(intTopSuffix) = 54) Or (InBuff(intTopSuffix) = 55) Or (InBuff(intTopSuffix) = 56) Or (InBuff(intTopSuffix) = 57)) And ((InBuff(intTopSuffix + 1) = 48) Or (InBuff(intTopSuffix + 1) = 49) Or (InBuff(intTopSuffix + 1) = 50) Or (InBuff(intTopSuffix + 1) = 51) Or (InBuff(intTopSuffix + 1) = 52) Or (InBuff(intTopSuffix + 1) = 53) Or (InBuff(intTopSuffix + 1) = 54) Or (InBuff(intTopSuffix + 1) = 55) Or (InBuff(intTopSuffix + 1) = 56) Or (InBuff(intTopSuffix + 1) = 57)) And ((InBuff(intTopSuffix + 2) = 48) Or (InBuff(intTopSuffix + 2) = 49) Or (InBuff(intTopSuffix + 2) = 50) Or (InBuff(intTopSuffix + 2) = 51) Or (InBuff(intTopSuffix + 2) = 52) Or (InBuff(intTopSuffix + 2) = 53) Or (InBuff(intTopSuffix + 2) = 54) Or (InBuff(intTopSuffix + 2) = 55) Or (InBuff(intTopSuffix + 2) = 56) Or (InBuff(intTopSuffix + 2) = 57)) And (InBuff(intTopSuffix + 3) = 13)) And (InBuff(intTopSuffix + 4) = 10)) Then
            ans = RF_VAL_OK
            Call Uart_Read_Val(intTopSuffix, CmdLen)
        ElseIf ((((InBuff(intTopSuffix) = 48) Or (InBuff(intTopSuffix) = 49) Or (InBuff(intTopSuffix) = 50) Or (InBuff(intTopSuffix) = 51) Or (InBuff(intTopSuffix) = 52) Or (InBuff(intTopSuffix) = 53) Or (InBuff(intTopSuffix) = 54) Or (InBuff(intTopSuffix) = 55) Or (InBuff(intTopSuffix) = 56) Or (InBuff(intTopSuffix) = 57)) And ((InBuff(intTopSuffix + 1) = 48) Or (InBuff(intTopSuffix + 1) = 49) Or (InBuff(intTopSuffix + 1) = 50) Or (InBuff(intTopSuffix + 1) = 51) Or (InBuff(intTopSuffix + 1) = 52) Or (InBuff(intTopSuffix + 1) = 53) Or (InBuff(intTopSuffix + 1) = 54) Or (InBuff(intTopSuffix + 1) = 55) Or (InBuff(intTopSuffix + 1) = 56) Or (InBuff(intTopSuffix + 1) = 57)) And ((InBuff(intTopSuffix + 2) = 48) Or (InBuff(intTopSuffix + 2) = 49) Or (InBuff(intTopSuffix + 2) = 50) Or (InBuff(intTopSuffix + 2) = 51) Or (InBuff(intTopSuffix + 2) = 52) Or (InBuff(intTopSuffix + 2) = 53) Or (InBuff(intTopSuffix + 2) = 54) Or (InBuff(intTopSuffix + 2) = 55) Or (InBuff(intTopSuffix + 2) = 56) Or (InBuff(intTopSuffix + 2) = 57)) And ((InBuff(intTopSuffix + 3) = 48) Or (InBuff(intTopSuffix + 3) = 49) Or (InBuff(intTopSuffix + 3) = 50) Or (InBuff(intTopSuffix + 3) = 51) Or (InBuff(intTopSuffix + 3) = 52) Or (InBuff(intTopSuffix + 3) = 53) Or (InBuff(intTopSuffix + 3) = 54) Or (InBuff(intTopSuffix + 3) = 55) Or (InBuff(intTopSuffix + 3) = 56) Or (InBuff(intTopSuffix + 3) = 57)) And ((InBuff(intTopSuffix + 4) = 48) Or (InBuff(intTopSuffix + 4) = 49) Or (InBuff(intTopSuffix + 4) = 50) Or (InBuff(intTopSuffix + 4) = 51) Or (InBuff(intTopSuffix + 4) = 52) Or (InBuff(intTopSuffix + 4) = 53) Or (InBuff(intTopSuffix + 4) = 54) Or (InBuff(intTopSuffix + 4) = 55) Or (InBuff(intTopSuffix + 4) = 56) Or (InBuff(intTopSuffix + 4) = 57)) And ((InBuff(intTopSuffix + 5) = 48) Or (InBuff(intTopSuffix + 5) = 49) Or (InBuff(intTopSuffix + 5) = 50) Or (InBuff(intTopSuffix + 5) = 51) Or (InBuff(intTopSuffix + 5) = 52) Or (InBuff(intTopSuffix + 5) = 53) Or (InBuff(intTopSuffix + 5) = 54) Or (InBuff(intTopSuffix + 5) = 55) Or (InBuff(intTopSuffix + 5) = 56) Or (InBuff(intTopSuffix + 5) = 57)) And (InBuff(intTopSuffix + 6) = 13)) And (InBuff(intTopSuffix + 7) = 10)) Then
            ans = RF_VAL_OK
            Call Uart_Read_Val(intTopSuffix, CmdLen)
        Else
            '第1引数は１を返したとき、第2引数はエラーに飛ぶ
            ans = RF_VAL_NG
        End If

        RfOKorNG = ans
    End Function

    ''' <summary>
    ''' Copies Uart_Val_Pos + 1 bytes from the reply offset into UartVal, then converts them with
    ''' Asc2Bin. Uart_Read_State runs only after both buffers are filled.
    ''' </summary>
    Private Sub Uart_Read_Val(ByRef intTopSuffix As Short, ByRef Uart_Val_Pos As Byte)
        Dim i As Short
        For i = 0 To Uart_Val_Pos
            UartVal(i) = InBuff(intTopSuffix + i)
        Next
        Asc2Bin(Uart_Val_Pos)
        'ボタン使用可能や数字置換を行う
        Call Uart_Read_State()

    End Sub
    Private Sub Asc2Bin(ByRef Uart_Val_Pos As Byte)
        Dim Ascval As Byte
        Dim BinVal As Byte
        Dim i As Byte
        For i = 0 To Uart_Val_Pos
            Ascval = UartVal(i)
            ' ASCII digits 48 to 57 become 0 to 9 in BinUartVal. Any other byte is appended to
            ' StrUartVal as a character; Uart_Read_State clears StrUartVal once it has used it.
            If (Ascval >= 48) And (Ascval < 48 + 10) Then
                BinVal = Ascval - 48
            Else
                StrUartVal = StrUartVal + Chr(Ascval)
            End If
            ' BinVal is set only for digit bytes, so at a non-digit position BinUartVal repeats
            ' the previous digit's value, or 0 if no digit came before. For example, "5A" gives 5
            ' and 5.
            BinUartVal(i) = BinVal
        Next
        ' Sleep(0) only gives up the rest of the time slice to other ready threads; it does not
        ' change any buffer.
        Threading.Thread.Sleep(0)

    End Sub


End Class
