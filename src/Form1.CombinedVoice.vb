' Loads up to three combined-voice text files into Form1's shared buffers, packs them into one
' image with a state record per voice, and sends that image to a device over a serial port.
' Sound_File_Open drives the file dialogs and parses each file, using SetSoundSection for the
' header line and SetSoundRdData for the byte lines. SetSoundWtData then appends the bytes to
' SoundWriteData and writes a 24-byte state record after SoundFlashSize. cmdWriteSound_Click runs
' the size check, model check, erase, chunked write and checksum in that order, and stops at the
' first nonzero result. FileStoreCount, set by setSoundText, carries the next text box slot
' between runs, and SoundFileAll_Init resets all of this shared state.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows up to three open-file dialogs, one per text box slot, then reads each chosen file in
    ''' slot order and appends its data. It runs in two phases with different On Error targets. A
    ''' runtime error while choosing files only clears the frame highlight, while one during reading
    ''' also discards every loaded voice.
    ''' </summary>
    Private Sub Sound_File_Open()
        Dim intFileNo, intFileCasteTime, intTotalReadSize As Integer
        Dim ErrCode As Short
        Dim strTitle As String
        Dim strLine As String
        ' Indexed by slot 0 to 2; an empty entry marks where the reading loop stops.
        Dim FileNames(2) As String ' ファイルのフルパス名
        Dim objFileDialog As OpenFileDialog = New OpenFileDialog()

        On Error GoTo ErrorLvProc

        Dim intCntFile As Integer

        intCntFile = 0
        ' Starts at FileStoreCount when it is nonzero, so a later call resumes at the slot after
        ' the last stored file; for example FileStoreCount 1 makes the first dialog fill the
        ' second text box.
        Do
            '2デバイス検出時 ﾃｷｽﾄBOX①より読めるように
            If FileStoreCount <> 0 And intCntFile = 0 Then
                intCntFile = FileStoreCount
            End If

            ' 初期値の設定
            With objFileDialog
                .RestoreDirectory = True
                .Filter = "音声ファイル (*.txt)|*.txt|全てのファイル (*.*)|*.*"

                '処理音声部状態枠色指示
                TextBox_Frame_border(intCntFile)

                ' オープンファイルダイアログ表示
                .ShowDialog()

                ' 何も選択しなかった場合＞＞中断
                If Len(.FileName) = 0 And intCntFile = 0 Then
                    '処理音声部①状態枠色指示クリア
                    TextBox_Frame_border_init()
                    Exit Sub
                End If

                'オープンファイル格納
                If .FileName <> "" Then
                    ' A fresh choice for the first slot while one is already loaded starts a new
                    ' set, so all earlier voice data is discarded first.
                    If txtSound001.Text <> "" And intCntFile = 0 Then
                        '2デバイス検出で①がすでに選択済の時 音声処理初期化
                        SoundFileAll_Init()
                    End If
                    FileNames(intCntFile) = .FileName
                    strCmbFileName(intCntFile) = System.IO.Path.GetFileNameWithoutExtension(FileNames(intCntFile))
                    ' Cleared so that cancelling the next dialog leaves FileName empty, which ends
                    ' the selection loop through Exit Do.
                    .FileName = ""
                Else
                    Exit Do
                End If

                '1デバイス検出 2デバイス検出で処理変数①より格納している時 ﾃｷｽﾄboxの書換を中断
                If DragDropEnb = False Or FileStoreCount <> 0 Then
                    ' FileStateText True makes setSoundText only show the name without advancing
                    ' FileStoreCount; the slot counter moves only once data is actually stored.
                    FileStateText = True
                    'オープンファイル表示
                    setSoundText(intCntFile + 1, strCmbFileName(intCntFile))
                End If
            End With

            intCntFile += 1
        Loop While intCntFile <= 2


        ' ファイル読込み ＞＞ データ格納
        On Error GoTo ErrorExitProc

        Dim intCntFile2 As Integer

        intCntFile2 = 0
        ' Reads the chosen files in the same slot order; intFileCasteTime counts lines within one
        ' file and is reset to 0 after each file.
        Do
            '2デバイス検出時 ﾃｷｽﾄBOX②より読めるように
            If FileStoreCount <> 0 And intCntFile2 = 0 Then
                intCntFile2 = FileStoreCount
            End If

            'オープンファイル取得チェック
            If FileNames(intCntFile2) = "" Then
                ' When an unused slot is reached, its text box is opened to drag and drop so the
                ' next file can be added there.
                If intCntFile2 = 1 Then
                    txtSound002.AllowDrop = True
                ElseIf intCntFile2 = 2 Then
                    txtSound003.AllowDrop = True
                End If
                Exit Do
            End If

            ' FreeFile picks an unused legacy file number; every path ends at Exit_Int, which also
            ' closes numbers 1 to 3.
            intFileNo = FreeFile()
            FileOpen(intFileNo, FileNames(intCntFile2), OpenMode.Input)

            'データブロック
            Me.Cursor = Cursors.WaitCursor

            Select Case System.IO.Path.GetExtension(FileNames(intCntFile2))
                Case ".txt"
                    strTitle = ""
                    Do While Not EOF(intFileNo)
                        strLine = LineInput(intFileNo)

                        'データ１行目 音声ファイルか確認
                        If intFileCasteTime = 0 Then
                            ' The first line must start with Al_Voice_Section_ and have MN_ at
                            ' column 32; characters 18 to 30 are the hex header handed to
                            ' SetSoundSection, and characters 32 to 41 become SoundModel.
                            If VB.Left(strLine, 17) = "Al_Voice_Section_" And Mid(strLine, 32, 3) = "MN_" Then
                                '組み合せ音声
                                SoundCombFile = True
                                SoundModel = Mid(strLine, 32, 10)
                                strTitle = Mid(strLine, 18, 13)
                                'データセクションセット
                                ErrCode = SetSoundSection(strTitle)
                                If ErrCode = 0 Then GoTo SizeOverErrorProc
                            Else
                                SoundCombFile = False
                                'ファイル型式が間違っています
                                GoTo ErrorExitProc 'ファイルエラー
                            End If
                        Else
                            ''''''''''''''''''''交換データブロック
                            If VB.Left(strLine, 17) = "AlOne_Voice_Data_" And intFileCasteTime = 1 Then
                                ' Only on the second line does this marker supply a one-character
                                ' title, which replaces the header string; without it the
                                ' 13-character header remains the title.
                                strTitle = Mid(strLine, 18, 1)
                            Else
                                ''データ格納(SoundReadData)
                                ErrCode = SetSoundRdData(strLine, intTotalReadSize)
                                ' SetSoundRdData returns the number of bytes stored, or 0 on a bad
                                ' line, and the running total is the next write offset into
                                ' SoundReadData. Example: two lines of 8 bytes each leave
                                ' intTotalReadSize at 16.
                                If ErrCode = 0 Then GoTo ErrorExitProc
                                intTotalReadSize += ErrCode
                            End If
                        End If
                        ''''''''''''''''''''
                        intFileCasteTime += 1
                        ' intErrCode is shared state; SetSoundRdData sets it to 0 at each call.
                        If intErrCode <> 0 Then GoTo ErrorExitProc
                    Loop
                    '音声データ打込み中に①を選択
                    OpenFileDialogEnb = True
                    '打込み中 ドラックドロップを終了
                    DragDropEnb = False

                    ' Each file becomes one voice: its bytes are appended to the image and its
                    ' state record is built; a result of 0 means the voice count or flash capacity
                    ' would be exceeded.
                    ErrCode = SetSoundWtData(strTitle, intTotalReadSize)
                    If ErrCode = 0 Then GoTo SizeOverErrorProc
                    intTotalReadSize = 0
                    intFileCasteTime = 0
                Case Else
                    'ファイル型式が間違っています
                    GoTo ErrorExitProc 'ファイルエラー
            End Select

            FileClose(intFileNo)

            intCntFile2 += 1
        Loop While intCntFile2 <= 2

        'データSUM計算＆セット
        setSoundCode()
        'ProgMemoryBar 更新
        ProgMemoryBarState(SoundSetSize)


        FileClose(intFileNo)
        Me.Cursor = Cursors.Default
        GoTo Exit_Int

' Failure while choosing files: nothing already read is discarded, only the frame highlight is
' cleared.
ErrorLvProc:
        FileClose(intFileNo)
        '処理音声部①状態枠色指示クリア
        TextBox_Frame_border_init()
        GoTo Exit_Int

SizeOverErrorProc:
        '音声データ変数初期化
        SoundFileAll_Init()
        '容量状態（ProgMemoryBarState）初期化
        ProgMemoryBarState_Init()
        '処理音声部①状態枠色指示クリア
        TextBox_Frame_border_init()
        MessageBox.Show("ファイルサイズがオーバーしています。", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        GoTo Exit_Int

' Error while reading: all loaded voices and the memory display are reset. SoundCombFile stays
' False when the header line did not match, so a wrong format gets the format message and other
' read errors get the size message.
ErrorExitProc:
        FileClose(intFileNo)
        '音声データ変数初期化
        SoundFileAll_Init()
        '容量状態（ProgMemoryBarState）初期化
        ProgMemoryBarState_Init()
        '処理音声部①状態枠色指示クリア
        TextBox_Frame_border_init()
        If SoundCombFile = False Then
            MessageBox.Show("ファイル型式が間違っています。", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("ファイルサイズがオーバーしています。", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

Exit_Int:
        ' Closes the three lowest file numbers unconditionally, whichever label was reached.
        FileClose(1)
        FileClose(2)
        FileClose(3)
        TextBox_Frame_border_init()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns every shared voice variable to its empty state and reallocates the byte arrays at
    ''' their constant sizes. Drops are allowed only on the first text box, so a new set starts from
    ''' slot one.
    ''' </summary>
    Private Sub SoundFileAll_Init()
        txtSound001.Text = "" ' TextBox
        txtSound002.Text = "" ' TextBox
        txtSound003.Text = "" ' TextBox
        SoundModel = "" ' Cmb No
        SoundNumber = 0 ' Cmb No
        SoundAllSize = 0 ' Cmb No
        SoundStateSize = 0 ' Cmb No
        SoundFlashSize = 0 ' Cmb No
        SoundSetNumber = 0 ' Cmb No
        SoundSetSize = 0 ' Cmb No
        SoundSetSum = 0 ' Cmb Checksum 全データGetinデータSUM
        SoundStateSum = 0 ' Cmb Checksum  Number情報SUM
        FileStoreCount = 0
        SoundSectionFlg = False ' SoudDataSection
        OpenFileDialogEnb = False
        DragDropEnb = False
        txtSound001.AllowDrop = True
        txtSound002.AllowDrop = False
        txtSound003.AllowDrop = False
        strCmbFileName = Enumerable.Repeat("", SOUND_CMB_LIMIT_NUMBER).ToArray
        SoundReadState = Enumerable.Repeat(CByte(0), SOUND_STATE_BIT).ToArray 'Arrayデータを初期化
        ReDim SoundFileState(SOUND_NUMBER - 1, SOUND_STATE_BIT - 1)
        SoundWriteData = Enumerable.Repeat(CByte(0), SOUND_MAX_SIZE).ToArray 'Arrayデータを初期化
        SoundReadData = Enumerable.Repeat(CByte(0), SOUND_MAX_SIZE).ToArray 'Arrayデータを初期化
    End Sub
    Private Sub ProgMemoryBarState_Init()
        '初期化
        ProgMemoryBar.Maximum = 0
        ProgMemoryBar.Value = 0
        txtMemoryPer.Text = "0"
        txtMemoryNow.Text = "0"
        txtMemoryMax.Text = "0"
        txtWritePer.Text = "0"
        txtWriteNow.Text = "0"
        txtWriteMax.Text = "0"
    End Sub

    ''' <summary>
    ''' Marks the slot being chosen with a flat single border and returns the previous slot to the
    ''' 3D style; values other than 0 to 2 change nothing.
    ''' </summary>
    Private Sub TextBox_Frame_border(ByVal FrameSel As Byte)
        'テキストボックスの枠
        Select Case FrameSel
            Case 0
                txtSound001.BorderStyle = BorderStyle.FixedSingle
            Case 1
                txtSound002.BorderStyle = BorderStyle.FixedSingle
                txtSound001.BorderStyle = BorderStyle.Fixed3D
            Case 2
                txtSound003.BorderStyle = BorderStyle.FixedSingle
                txtSound002.BorderStyle = BorderStyle.Fixed3D
        End Select
    End Sub

    Private Sub TextBox_Frame_border_init()
        'テキストボックスの枠
        txtSound001.BorderStyle = BorderStyle.Fixed3D
        txtSound002.BorderStyle = BorderStyle.Fixed3D
        txtSound003.BorderStyle = BorderStyle.Fixed3D
    End Sub

    ''' <summary>
    ''' Parses the 13-character hex header: characters 1 to 6 give the total image size, 7 the voice
    ''' count and 8 to 13 the flash data size. The state area, total minus flash size, must hold
    ''' SOUND_STATE_BIT bytes per voice and be a multiple of SOUND_NUMBER. Example: "010000200F000"
    ''' gives total 0x10000 = 65536, 2 voices, flash size 0xF000 = 61440 and a 4096-byte state area.
    ''' These values are stored only if every range check passes. Returns 1 when stored and 0
    ''' otherwise.
    ''' </summary>
    Private Function SetSoundSection(ByVal strLine As String) As Short
        Dim TempTotalSize, SoundMode, SectionSize, SectionSize2 As Integer

        ' Val with an &H prefix reads the characters as hexadecimal.
        TempTotalSize = Val("&H" & Mid(strLine, 1, 6))

        If SoundCombFile = False Then
            SoundMode = Val("&H" & Mid(strLine, 7, 2))
            SectionSize = Val("&H" & Mid(strLine, 9, 6))
            If SoundMode > SOUND_MAX_NUMBER Or SoundMode <= 0 Then GoTo SizeOverErrorProc
        Else
            SoundMode = Val("&H" & Mid(strLine, 7, 1))
            SectionSize = Val("&H" & Mid(strLine, 8, 6))
            If SoundMode > SOUND_CMB_LIMIT_NUMBER Or SoundMode <= 0 Then GoTo SizeOverErrorProc
        End If

        SectionSize2 = TempTotalSize - SectionSize
        If SectionSize2 < (SoundMode * SOUND_STATE_BIT) Or (SectionSize2 Mod SOUND_NUMBER) <> 0 Then GoTo SizeOverErrorProc

        If TempTotalSize > SOUND_MAX_SIZE Or TempTotalSize <= 0 Then GoTo SizeOverErrorProc
        If SectionSize > SOUND_MAX_SIZE Or SectionSize <= 0 Then GoTo SizeOverErrorProc

        SoundNumber = SoundMode
        SoundAllSize = TempTotalSize
        SoundStateSize = SectionSize2
        SoundFlashSize = SectionSize
        SoundSectionFlg = True
        Return 1
SizeOverErrorProc:
        Return 0
    End Function


    ''' <summary>
    ''' Parses one line of five-character "0xNN," tokens into SoundReadData starting at intCnt, and
    ''' returns the byte count, or 0 on error. A trailing part shorter than a full token is dropped
    ''' by the integer division. Example: "0x12,0xAB," gives Count 2, writes 18 and 171 at intCnt
    ''' and intCnt + 1, and returns 2.
    ''' </summary>
    Private Function SetSoundRdData(ByVal strLine As String, ByVal intCnt As Integer) As Short
        Dim i As Short
        Dim Count As Short
        Dim TempCnt As Short
        Dim TempStr As String
        Dim TempData As Short

        intErrCode = 0

        Count = strLine.Length
        Count = Count \ 5

        If Count <= 0 And Count < 9 Then GoTo SelDataErrorProc

        ' Rejects the line if its bytes would reach SoundFlashSize, keeping every stored byte
        ' below the flash data limit.
        If (intCnt + Count) >= SoundFlashSize Then GoTo SelDataErrorProc

        For i = 0 To Count - 1
            TempCnt = i * 5 + 1

            ' Each token must start with 0x and end with a comma; a mismatch rejects the whole
            ' line, though bytes from earlier tokens are already written.
            If Mid(strLine, TempCnt, 2) <> "0x" Or Mid(strLine, TempCnt + 4, 1) <> "," Then GoTo SelDataErrorProc

            TempStr = Mid(strLine, TempCnt + 2, 2)

            TempData = Val("&H" & TempStr)
            If TempData < 0 Or TempData > 255 Then GoTo SelDataErrorProc

            SoundReadData(intCnt + i) = TempData
        Next i
        Return (Count)

SelDataErrorProc:
        Return (0)
    End Function


    ''' <summary>
    ''' Appends one voice: copies RdSize bytes from SoundReadData to the end of SoundWriteData, then
    ''' builds its 24-byte record in SoundReadState. The record is placed after SoundFlashSize in
    ''' this voice's slot and copied into SoundFileState. Returns 0 when the voice count is already
    ''' at SoundNumber or the data would pass SoundFlashSize minus SOUND_CMB_SIZE, and 1 otherwise.
    ''' </summary>
    Private Function SetSoundWtData(ByVal RdTitle As String, ByVal RdSize As Integer) As Short
        Dim i As Integer
        Dim StateSum As Integer
        Dim TitleLen As Short
        Dim ReadSum As Long

        If SoundSetNumber < SoundNumber Then
            SoundSetNumber += 1
        Else
            GoTo SoundDataOverProc
        End If

        If (SoundSetSize + RdSize) > (SoundFlashSize - SOUND_CMB_SIZE) Then GoTo SoundDataOverProc

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '"BB"の計算
        ReadSum = 0
        For i = 0 To RdSize - 1
            SoundWriteData(SoundSetSize + i) = SoundReadData(i)
            ' ReadSum is the plain byte sum of this voice, later stored in bytes 17 to 20 and
            ' added to SoundSetSum. Example: bytes 0x10, 0x20 and 0x30 sum to 0x60, so byte 20 is
            ' 0x60 and bytes 18 and 19 are 0.
            ReadSum += SoundReadData(i)
        Next i
        SoundSetSize += RdSize

        'State SetWTDataFile
        If SoundCombFile = False Then
            ' Byte 0 is the 1-based voice number, offset by 202 for combined files.
            SoundReadState(0) = SoundSetNumber
        Else
            SoundReadState(0) = SoundSetNumber + 202
        End If

        ' Only the Else branch runs, so bytes 1 to 3 hold the voice start as a big-endian 24-bit
        ' value that includes SOUND_CMB_SIZE, matching the addresses SoundWrite sends. Example:
        ' with 0x1000 bytes stored before this voice, the value is SOUND_CMB_SIZE + 0x1000.
        If False Then 'ファイルFDR仕様フラグ
            SoundReadState(1) = ((SoundSetSize - RdSize) >> 16) And &HFF&
            SoundReadState(2) = ((SoundSetSize - RdSize) >> 8) And &HFF&
            SoundReadState(3) = (SoundSetSize - RdSize) And &HFF&
        Else '本機種FDR仕様フラグ
            SoundReadState(1) = ((SOUND_CMB_SIZE + (SoundSetSize - RdSize)) >> 16) And &HFF&
            SoundReadState(2) = ((SOUND_CMB_SIZE + (SoundSetSize - RdSize)) >> 8) And &HFF&
            SoundReadState(3) = ((SOUND_CMB_SIZE + (SoundSetSize - RdSize))) And &HFF&
        End If

        ' Bytes 4 to 6 hold the voice length as a big-endian 24-bit value.
        SoundReadState(4) = (RdSize >> 16) And &HFF&
        SoundReadState(5) = (RdSize >> 8) And &HFF&
        SoundReadState(6) = RdSize And &HFF&

        'タイトル名の文字数をデータの最大値を超える場合は
        TitleLen = RdTitle.Length
        ' Bytes 7 to 16 are zeroed and then filled with the title's character codes; bytes 17
        ' onward are rewritten afterwards, so they override any title character past the tenth.
        For i = 7 To 16
            SoundReadState(i) = 0
        Next i
        If TitleLen > 0 Then
            For i = 1 To TitleLen
                SoundReadState(6 + i) = Asc(Mid(RdTitle, i, 1)) And &HFF&
            Next i
        End If

        SoundReadState(17) = (ReadSum >> SOUND_STATE_BIT) And &HFF&
        SoundReadState(18) = (ReadSum >> 16) And &HFF&
        SoundReadState(19) = (ReadSum >> 8) And &HFF&
        SoundReadState(20) = ReadSum And &HFF&
        ' Byte 21 is fixed at 0xFF; bytes 22 and 23 then hold the 16-bit sum of bytes 0 to 21,
        ' high byte first.
        SoundReadState(21) = &HFF&

        StateSum = 0
        For i = 0 To 21
            StateSum += SoundReadState(i)
        Next i

        SoundReadState(22) = (StateSum >> 8) And &HFF&
        SoundReadState(23) = StateSum And &HFF&
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '交換用ファイル書込み用データセット 70(&H46)～93(&H5D)まで
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        For i = 0 To 23
            ' Records sit one per voice at stride SOUND_STATE_BIT from SoundFlashSize, so voice 2
            ' starts at SoundFlashSize + SOUND_STATE_BIT.
            SoundWriteData(SoundFlashSize + ((SoundSetNumber - 1) * SOUND_STATE_BIT) + i) = SoundReadState(i)
        Next i

        '''''''''''''''''''''checksum-buf計算用
        Dim TempSoundBufData As Integer
        ' Running totals over all voices; SoundStateSum later supplies the low 18 bits of
        ' SoundSetCode.
        SoundSetSum += ReadSum
        TempSoundBufData = 0
        TempSoundBufData += SoundReadState(22)
        TempSoundBufData = (TempSoundBufData * SOUND_NUMBER) + SoundReadState(23)
        SoundStateSum += TempSoundBufData
        '''''''''''''''''''''
        If DragDropEnb = False Or (FileStoreCount <> 0 And OpenFileDialogEnb = True) Then
            'オープンファイル表示 ＞＞格納中のファイル表記
            FileStateText = False
            ' FileStateText False lets setSoundText advance FileStoreCount to the next slot.
            setSoundText(SoundSetNumber, strCmbFileName(SoundSetNumber - 1))
        End If

        For i = 0 To 23
            SoundFileState(SoundSetNumber - 1, i) = SoundReadState(i)
        Next i

        Return (1)
SoundDataOverProc:
        Return (0)
    End Function

    ''' <summary>
    ''' Shows a file name in text box 1 to 3. When FileStateText is False it also sets
    ''' FileStoreCount to the next slot to fill: 1 after the first box, 2 after the second, and back
    ''' to 0 after the third.
    ''' </summary>
    Private Sub setSoundText(ByVal txtNumber As Short, ByVal txtName As String)
        Select Case txtNumber
            Case 1
                txtSound001.Text = txtName
                If FileStateText = False Then
                    FileStoreCount = 1
                End If
            Case 2
                txtSound002.Text = txtName
                If FileStateText = False Then
                    FileStoreCount = 2
                End If
            Case 3
                txtSound003.Text = txtName
                If FileStateText = False Then
                    FileStoreCount = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shows used bytes against the data capacity, SoundFlashSize minus SOUND_CMB_SIZE, as a
    ''' floored percentage and as hex counts. Example: 0x800 used of 0x2000 shows 25 percent, 800
    ''' and 2000.
    ''' </summary>
    Private Sub ProgMemoryBarState(ByVal NowValue As Integer)

        ProgMemoryBar.Maximum = SoundFlashSize - SOUND_CMB_SIZE
        ProgMemoryBar.Value = NowValue

        If NowValue = 0 Then
            txtMemoryPer.Text = "0"
        Else
            txtMemoryPer.Text = Math.Floor((NowValue / (SoundFlashSize - SOUND_CMB_SIZE)) * 100)
        End If

        txtMemoryNow.Text = Hex(NowValue)
        txtMemoryMax.Text = Hex(SoundFlashSize - SOUND_CMB_SIZE)

    End Sub

    ''' <summary>
    ''' Packs a summary code: the flash size in 0x10000 units times 256 plus the voice count,
    ''' multiplied by 2^18, plus SoundStateSum modulo 2^18. Example: SoundFlashSize 0x20000 and 3
    ''' voices give (2 * 256 + 3) * 262144 = 135004160, plus the low 18 bits of the state sum.
    ''' </summary>
    Private Sub setSoundCode()

        SoundSetCode = 0
        SoundSetCode += SoundFlashSize
        SoundSetCode = ((SoundSetCode \ &H10000) * &H100&) + SoundNumber
        SoundSetCode = SoundSetCode * (1 << 18)
        SoundSetCode += (SoundStateSum Mod (1 << 18))

    End Sub

    ''' <summary>
    ''' Returns 0 when at least one byte and one voice are stored within the header limits, and 1
    ''' otherwise.
    ''' </summary>
    Private Function SoundSizeCheck() As Short
        If SoundSetSize < 1 Or SoundSetSize > SoundFlashSize Or _
           SoundSetNumber < 1 Or SoundSetNumber > SoundNumber Then

        Else
            Return 0
        End If
        Return (1)
    End Function

    ''' <summary>
    ''' Sets SoundVerCheck to 1 only while WriteRoutine runs and clears it on both paths; returns 0
    ''' only when WriteRoutine answers "0".
    ''' </summary>
    Private Function SoundModelCheck() As Short
        Dim RdData As String

        SoundVerCheck = 1
        RdData = WriteRoutine()
        If RdData = "0" Then
            SoundModelCheck = 0
        Else
            GoTo SoundModelCheck_ng
        End If
        GoTo Exit_Int
SoundModelCheck_ng:
        SoundModelCheck = 1
Exit_Int:
        SoundVerCheck = 0
    End Function


    ''' <summary>
    ''' Opens the port at 115200 baud and sends the connect command, then the block erase command;
    ''' each is accepted only with a full reply and the expected RfOKorNG code. The progress bar
    ''' uses a 0 to 100 scale when no header is loaded and SoundFlashSize otherwise. Returns 0 on
    ''' success and 1 on any failure, and the port is closed on every path.
    ''' </summary>
    Private Function SoundErase() As Short
        Dim ErrCode As Short
        Dim RetSize As Integer
        Dim Command, RcvSize As Short
        Dim BarVal, MaxVal As Integer


        SetBaudRate(115200)
        OutBuffStr = ""

        On Error GoTo ErrorLvProc

        OpenPort()

        ''
        ''BD消去 25sec - 60(msec) = 1500msec
        ''
        ''アニメーション処理
        If SoundSectionFlg <> True Then
            MaxVal = 100
            BarVal = 50
            '全体消去
        Else
            MaxVal = SoundFlashSize
            BarVal = SoundFlashSize \ 2
        End If

        ProgWriteBarState(0, MaxVal)

        ' Command equals the length of the text sent, including the carriage return, and the
        ' expected reply is four bytes longer.
        Command = 13
        RcvSize = 17
        OutBuffStr = "AL~SDCONNECT" & vbCr
        RetSize = SendAscData(Command, RcvSize, 1)
        If RetSize < RcvSize Then GoTo SoundErase_ng '(Ret_NG)

        'OK: 1 NG:C, SDWRITEOK 0 NG 1
        ErrCode = RfOKorNG(Command)
        If ErrCode <> RF_VAL_CT Then GoTo SoundErase_ng '(Ret_NG)

        ProgWriteBarState(BarVal, MaxVal)

        Command = 21
        RcvSize = 25
        OutBuffStr = "AL~SDCMB_BLOCK_ERASE" & vbCr
        ' The erase call passes 60 as the third argument where the other commands pass 1.
        RetSize = SendAscData(Command, RcvSize, 60)
        If RetSize < RcvSize Then GoTo SoundErase_ng '(Ret_NG)

        'OK: 1 NG:C, SDWRITEOK 0 NG 1
        ErrCode = RfOKorNG(Command)
        If ErrCode <> 0 Then GoTo SoundErase_ng '(Ret_NG)

        ProgWriteBarState(MaxVal, MaxVal)

        SoundErase = ErrCode
        GoTo Exit_Int
ErrorLvProc:
        SoundErase = 1
        GoTo Exit_Int
SoundErase_ng:
        SoundErase = 1
Exit_Int:
        ClosePort()

    End Function

    ''' <summary>
    ''' Works like ProgMemoryBarState but takes an explicit maximum; a zero value or maximum shows 0
    ''' percent, which avoids dividing by zero.
    ''' </summary>
    Private Sub ProgWriteBarState(ByVal NowValue As Integer, ByVal MaxValue As Integer)

        ProgWriteBar.Maximum = MaxValue
        ProgWriteBar.Value = NowValue

        If (NowValue = 0) Or (MaxValue = 0) Then
            txtWritePer.Text = "0"
        Else
            txtWritePer.Text = Math.Floor((NowValue / MaxValue) * 100)
        End If

        txtWriteNow.Text = Hex(NowValue)
        txtWriteMax.Text = Hex(MaxValue)

    End Sub

    ''' <summary>
    ''' Sends the image as 264-byte binary frames. It first sends the voice data from StartAddress
    ''' up to SoundSetSize at device address SOUND_CMB_SIZE plus offset. It then sends the state
    ''' area from SoundFlashSize to SoundAllSize at its own offset, followed by a closing SDE frame.
    ''' Returns 0 on success, 1 when a frame fails or no header is loaded, and 8 on a runtime error;
    ''' the port is always closed.
    ''' </summary>
    Private Function SoundWrite(ByVal StartAddress As Integer, ByVal FractionSize As Integer) As Short
        Dim RetSize As Integer
        Dim Command, RcvSize, Count, ResCount As Short
        Dim SumReadCode As Integer
        Dim MaxVal, FullVal As Integer
        Dim ReadVal As Integer
        Dim i As Short
        Dim ErrCode As Short

        SetBaudRate(115200)
        OutBuffStr = ""

        On Error GoTo ErrorLvProc

        OpenPort()

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'SD書込み
        ''
        If SoundSectionFlg <> True Then
            GoTo SoundWrite_ng
        End If

        Command = 11
        RcvSize = 15
        OutBuffStr = "AL~SDWRITE" & vbCr
        RetSize = SendAscData(Command, RcvSize, 1)
        If RetSize < RcvSize Then GoTo SoundWrite_ng

        'OK: 1 NG:C, SDWRITEOK 0 NG 1
        ErrCode = RfOKorNG(Command)
        If ErrCode <> 0 Then GoTo SoundWrite_ng

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'ｻｳﾝﾄﾞ用SDwrite
        ''
        Command = 264
        RcvSize = 268


        ReadVal = StartAddress


        FullVal = SoundSetSize
        ' With a nonzero FractionSize the first frame carries exactly FractionSize bytes; Count is
        ' cleared after that frame, so later frames return to full-size chunks.
        If FractionSize <> 0 Then Count = 1 Else Count = 0 'SD破損回復用フラグ

        ''
        ''プログレスバー
        ProgWriteBarState(ReadVal, FullVal)
        Do While ReadVal < FullVal
            ResCount = 0
            Do
                OutBuff1(0) = Asc("S")
                OutBuff1(1) = Asc("D")
                OutBuff1(2) = Asc("W")

                If Count = 1 Then  'SD破損回復用
                    MaxVal = FractionSize
                Else
                    ' Chunks are SOUND_NUMBER bytes long, except the last, which carries only what
                    ' remains.
                    If ((FullVal - ReadVal) < SOUND_NUMBER) Then  '残容量
                        MaxVal = FullVal - ReadVal
                    Else
                        MaxVal = SOUND_NUMBER
                    End If
                End If

                ' Frame layout: "SDW", a big-endian 24-bit device address, the byte count minus
                ' one, then the data; byte 263 is the low byte of the sum of bytes 0 to 262.
                OutBuff1(3) = ((SOUND_CMB_SIZE + ReadVal) >> 16) And &HFF&
                OutBuff1(4) = ((SOUND_CMB_SIZE + ReadVal) >> 8) And &HFF&
                OutBuff1(5) = (SOUND_CMB_SIZE + ReadVal) And &HFF&
                OutBuff1(6) = (MaxVal - 1) And &HFF&

                For i = 0 To (MaxVal - 1)
                    OutBuff1(7 + i) = SoundWriteData(ReadVal + i)
                    ' 126 is the code of the tilde character.
                    If OutBuff1(7) = 126 Then '~対応
                        System.Threading.Thread.Sleep(0)
                    End If
                Next i

                SumReadCode = 0

                For i = 0 To 262
                    SumReadCode = SumReadCode + OutBuff1(i)
                Next i
                OutBuff1(263) = SumReadCode And &HFF&

                ' A negative result aborts at once; a short reply or a code other than RF_VAL_PG
                ' counts as a failed attempt, and ten failed attempts on one frame abort the
                ' write.
                RetSize = SendBinData(1, 2)
                If RetSize < 0 Then
                    GoTo SoundWrite_ng
                ElseIf RetSize < RcvSize Then
                    '受信データあるが適用バイト数ではない
                Else
                    '受信データあり
                    '0XC:ACK
                    ErrCode = RfOKorNG(Command)
                    If ErrCode = RF_VAL_PG Then Exit Do
                End If

                ResCount += 1
                If ResCount >= 10 Then
                    GoTo SoundWrite_ng
                End If
            Loop

            Count = 0

            ' The offset advances only after the frame is accepted, so a retried frame resends the
            ' same bytes.
            ReadVal = ReadVal + MaxVal

            ProgWriteBarState(ReadVal, FullVal)
        Loop

        ''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Command = 264
        RcvSize = 268


        ' The state area is addressed by its plain offset, without the SOUND_CMB_SIZE shift used
        ' for voice data.
        ReadVal = SoundFlashSize
        FullVal = SoundAllSize

        Do While ReadVal < FullVal
            ResCount = 0
            Do
                OutBuff1(0) = Asc("S")
                OutBuff1(1) = Asc("D")
                OutBuff1(2) = Asc("W")

                If ((FullVal - ReadVal) < SOUND_NUMBER) Then  '残容量
                    MaxVal = FullVal - ReadVal
                Else
                    MaxVal = SOUND_NUMBER
                End If

                OutBuff1(3) = (ReadVal >> 16) And &HFF&
                OutBuff1(4) = (ReadVal >> 8) And &HFF&
                OutBuff1(5) = ReadVal And &HFF&
                OutBuff1(6) = (MaxVal - 1) And &HFF&

                For i = 0 To (MaxVal - 1)
                    OutBuff1(7 + i) = SoundWriteData(ReadVal + i)
                Next i

                SumReadCode = 0

                For i = 0 To 262
                    SumReadCode = SumReadCode + OutBuff1(i)
                Next i
                OutBuff1(263) = SumReadCode And &HFF&

                RetSize = SendBinData(1, 2)
                If RetSize < 0 Then
                    GoTo SoundWrite_ng
                ElseIf RetSize < RcvSize Then
                Else
                    ErrCode = RfOKorNG(Command)
                    If ErrCode = RF_VAL_PG Then Exit Do

                End If

                ResCount += 1
                If ResCount >= 10 Then
                    GoTo SoundWrite_ng
                End If
            Loop
            ReadVal = ReadVal + MaxVal
        Loop

        Command = 264
        RcvSize = 268
        ResCount = 0
        Do
            OutBuff1(0) = Asc("S")
            OutBuff1(1) = Asc("D")
            ' The closing frame reuses the buffer with only its tag changed and is accepted when
            ' RfOKorNG returns 0.
            OutBuff1(2) = Asc("E")
            SumReadCode = 0

            For i = 0 To 262
                SumReadCode = SumReadCode + OutBuff1(i)
            Next i
            OutBuff1(263) = SumReadCode And &HFF&

            RetSize = SendBinData(1, 2)
            If RetSize < 0 Then
                GoTo SoundWrite_ng
            ElseIf RetSize < RcvSize Then
            Else
                ErrCode = RfOKorNG(Command)
                If ErrCode = 0 Then Exit Do
            End If
            ResCount += 1
            If ResCount >= 10 Then
                GoTo SoundWrite_ng
            End If
        Loop

        SoundWrite = 0
        GoTo Exit_Int
ErrorLvProc:
        SoundWrite = 8
        GoTo Exit_Int
SoundWrite_ng:
        SoundWrite = 1
Exit_Int:
        ClosePort()
    End Function

    ''' <summary>
    ''' Asks the device to check its sum with AL~SDSUM and returns 0 only for a full reply with code
    ''' 0; it returns 1 otherwise, including when no header is loaded.
    ''' </summary>
    Private Function SoundCheckSum() As Short
        Dim ErrCode As Short
        Dim RetSize As Integer
        Dim Command, RcvSize As Short

        SetBaudRate(115200)
        OutBuffStr = ""
        On Error GoTo ErrorLvProc
        OpenPort()

        If SoundSectionFlg <> True Then
            GoTo SoundCheckSum_ng
        End If


        ProgWriteBarState(0, SoundFlashSize)

        Command = 9
        RcvSize = 13
        OutBuffStr = "AL~SDSUM" & vbCr
        RetSize = SendAscData(Command, RcvSize, 1)
        If RetSize < RcvSize Then GoTo SoundCheckSum_ng

        'OK: 1 NG:C, SDWRITEOK 0 NG 1
        ErrCode = RfOKorNG(Command)
        If ErrCode <> 0 Then GoTo SoundCheckSum_ng

        ProgWriteBarState(SoundFlashSize, SoundFlashSize)

        SoundCheckSum = ErrCode
        GoTo Exit_Int
ErrorLvProc:
        SoundCheckSum = 1
        GoTo Exit_Int
SoundCheckSum_ng:
        SoundCheckSum = 1
Exit_Int:
        ClosePort()
    End Function

    ''' <summary>
    ''' Runs the write sequence with the tabs, menu and port settings disabled: size check, model
    ''' check, erase, write from offset 0, then device checksum. Each step runs only after the
    ''' previous one returned 0. Exit_Int resets the write bar and re-enables the controls on every
    ''' path.
    ''' </summary>
    Private Sub cmdWriteSound_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdWriteSound.Click
        Dim RetCode As Short

        If COM_GET_RETRY Then
            Call init_com_index()
        End If

        TabControl1.Enabled = False
        MenuStrip1.Enabled = False
        COM_Set.Enabled = False

        'サイズ格納チェック
        RetCode = SoundSizeCheck()
        If RetCode <> 0 Then
            MessageBox.Show("組み合せ音声がありません", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GoTo Exit_Int
        End If

        ''機種確認
        RetCode = SoundModelCheck()
        If RetCode = 3 Then 'Cmd_Vol3追加
            If Not RetCode = 0 Then
                MessageBox.Show("Add NG", "NG", MessageBoxButtons.OK, _
                MessageBoxIcon.Warning)
                GoTo Exit_Int
            End If
        Else
            If Not RetCode = 0 Then
                MessageBox.Show("機種確認エラー", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GoTo Exit_Int
            End If
        End If

        'BD消去
        RetCode = SoundErase()
        If Not RetCode = 0 Then
            MessageBox.Show("消去エラー", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GoTo Exit_Int
        End If


        'BD書き込み
        RetCode = SoundWrite(0, 0)
        If Not RetCode = 0 Then
            MessageBox.Show("書き込み失敗", "NG", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GoTo Exit_Int
        End If


        'checksum
        RetCode = SoundCheckSum()
        If Not RetCode = 0 Then
            MessageBox.Show("整合エラー", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GoTo Exit_Int
        End If

        MessageBox.Show("書き込み成功", "OK", MessageBoxButtons.OK)

Exit_Int:
        ProgWriteBarState(0, 0)


        TabControl1.Enabled = True
        MenuStrip1.Enabled = True
        COM_Set.Enabled = True
    End Sub

    ''' <summary>
    ''' Accepts only file drops, as copies; any other data shows the no-drop cursor.
    ''' </summary>
    Private Sub txtSound001_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSound001.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy

        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The same rule for the second and third text boxes, which share this handler.
    ''' </summary>
    Private Sub txtSound002_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSound002.DragEnter, txtSound003.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy

        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
End Class
