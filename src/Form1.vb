' Windows Forms designer half of the main form: it declares the controls, a serial port, a
' background worker and two timers, plus constants and module-level buffers for a serial
' read/write protocol and for loading and writing sound data. Every control field is declared
' WithEvents, so handlers elsewhere in the partial class attach through Handles clauses. Dispose
' releases the designer's component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False (the finalizer path), managed components are skipped and
            ' only the base class cleans up.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, the base Form is disposed even if disposing the component container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' DoWork runs on a thread-pool thread, while ProgressChanged and RunWorkerCompleted are raised
    ''' back on the thread that called RunWorkerAsync, normally the UI thread.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ver_Text As System.Windows.Forms.Label
    ''' <summary>
    ''' SerialPort raises DataReceived on a secondary thread, so any control update from that
    ''' handler must be marshalled to the UI thread.
    ''' </summary>
    Friend WithEvents MSComm1 As System.IO.Ports.SerialPort
    Friend WithEvents CH_Name As System.Windows.Forms.ComboBox
    Friend WithEvents RX_Freq As System.Windows.Forms.TextBox
    Friend WithEvents TX_Freq As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Simp_Rb As System.Windows.Forms.RadioButton
    Friend WithEvents Semi_Rb As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents SetValue As System.Windows.Forms.TabPage
    Friend WithEvents WRITE_SW As System.Windows.Forms.Button
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so Tick handlers can touch controls
    ''' directly but block the form while they run.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GR_Name As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GROUP_Freq As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents READ_SW As System.Windows.Forms.Button
    Friend WithEvents CH_Sub_Name As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Ind_Number As System.Windows.Forms.ComboBox
    Friend WithEvents Comp_Set As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Tx_Count As System.Windows.Forms.ComboBox
    Friend WithEvents Sound_Vol As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Vox_Sens As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Mg_Set As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Vib_Set As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Temp_Set As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Temp_Low_Tm As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Vox_Low_Tm As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Tone_Margin As System.Windows.Forms.ComboBox
    Friend WithEvents RESET_SW As System.Windows.Forms.Button
    ''' <summary>
    ''' Timer2 also ticks on the UI thread, independently of Timer1.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Temp_UpLow As System.Windows.Forms.ComboBox
    Friend WithEvents CombSound As System.Windows.Forms.TabPage
    Friend WithEvents SOUND_OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COM_Set As System.Windows.Forms.ComboBox
    Friend WithEvents ProgMemoryBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtMemoryPer As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtMemoryMax As System.Windows.Forms.TextBox
    Friend WithEvents txtMemoryNow As System.Windows.Forms.TextBox
    Friend WithEvents txtSound001 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSound003 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSound002 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdWriteSound As System.Windows.Forms.Button
    Friend WithEvents Label177 As System.Windows.Forms.Label
    Friend WithEvents ProgWriteBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label176 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txtWriteMax As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtWritePer As System.Windows.Forms.TextBox
    Friend WithEvents txtWriteNow As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

#Region "番号切り替え部"
    '番号切り替え
    Const VER_VAL As Integer = 190528
#End Region


#Region "スタティック変数"
    ''' <summary>
    ''' Direction flags for a UART transfer; the two values differ only in the lowest bit.
    ''' </summary>
    Const UART_WRITE As Byte = &H0  ''書き込み
    Const UART_READ As Byte = &H1   ''読み出し
    ''' <summary>
    ''' Declared as Short, unlike the Integer address constants below.
    ''' </summary>
    Const INBUFF_SIZE As Short = 300
    ''' <summary>
    ''' If START_ADDRESS and END_ADDRESS are inclusive bounds, the span is &amp;H23FF - &amp;H400 +
    ''' 1 = &amp;H2000 = 8192 addresses.
    ''' </summary>
    Const START_ADDRESS As Integer = &H400
    Const END_ADDRESS As Integer = &H23FF
    ''' <summary>
    ''' Equal to END_ADDRESS, so reading and writing share the same upper bound.
    ''' </summary>
    Const WRITE_END_ADDRESS As Integer = &H23FF

    ''' <summary>
    ''' The result codes are not contiguous (0, 1, 2, 3, 5, 8, 256), so they should be compared by
    ''' name rather than treated as a range.
    ''' </summary>
    Const RF_VAL_OK As Short = 0  ''正常書き込み
    Const RF_VAL_NG As Short = 1  ''設定異常
    Const RF_VAL_ED As Short = 2  ''データ異常
    Const RF_VAL_CT As Short = 3  ''キャンセル
    Const RF_VAL_PG As Short = 5  ''プログラムミス
    Const RF_VAL_XX As Short = 8  ''未定義
    ''' <summary>
    ''' 256 is larger than any value a Byte can hold, so this code cannot collide with a one-byte
    ''' value.
    ''' </summary>
    Const RF_ANS_NG As Short = 256  ''返事なし
    ''' <summary>
    ''' Alias of RF_ANS_NG, so a communication failure and no reply yield the same code.
    ''' </summary>
    Const SOFTWARE_NG As Short = RF_ANS_NG  ''通信異常

    ''' <summary>
    ''' Sentinels returned in place of a real string or integer result; -1 works only where valid
    ''' integers are non-negative.
    ''' </summary>
    Const PrmStrError As String = "ERROR"
    Const PrmIntError As Integer = -1

#End Region


#Region "メインモジュール変数"
    Dim COM_GET_RETRY As Boolean
    Dim intErrCode As Short

    Dim OutBuffStr As String
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until a ReDim sizes it.
    ''' </summary>
    Dim InBuff() As Byte

    Dim COM_name As String
    Dim UartVal() As Byte
    Dim BinUartVal() As Byte
    Dim Uart_Items As Byte
    Dim Uart_WriteRead As Byte
    Dim intUartAnswerByte As Short
    Dim StrUartVal As String
    Dim sample As Integer
    Dim ReadVerTelop As String
#End Region


#Region "音声メッセージ用変数"
    '音声メッセージ変数
    Dim SoundSectionFlg As Boolean
    Dim SoundModel As String
    Dim SoundSetModel As String
    Dim SoundNumber As Integer
    Dim SoundAllSize As Integer
    Dim SoundStateSize As Integer
    Dim SoundFlashSize As Integer

    Dim SoundReadData() As Byte
    Dim SoundReadState() As Byte
    Dim SoundWriteData() As Byte
    ''' <summary>
    ''' Two-dimensional arrays, unlike the one-dimensional read and write buffers above.
    ''' </summary>
    Dim SoundFileState(,) As Byte
    Dim SoundUnitState(,) As Byte

    ''' <summary>
    ''' Long is required for a byte sum at full capacity: 16,777,216 × 255 = 4,278,190,080, which
    ''' exceeds Integer's maximum of 2,147,483,647.
    ''' </summary>
    Dim SoundSetSum As Long
    Dim SoundSetSize As Integer
    Dim SoundSetNumber As Short
    Dim SoundSetCode As Long

    Dim SoundStateSum As Long
    Dim SoundVerCheck As Byte

    ''' <summary>
    ''' &amp;H1000000 = 16,777,216 = 2^24, which matches SOUND_STATE_BIT below.
    ''' </summary>
    Const SOUND_MAX_SIZE As Integer = &H1000000
    ''' <summary>
    ''' &amp;H360000 = 3,538,944, a smaller limit than SOUND_MAX_SIZE.
    ''' </summary>
    Const SOUND_MAX_SIZE_DE As Integer = &H360000  ''デバック用
    ''' <summary>
    ''' SOUND_MAX_NUMBER (200) is below SOUND_NUMBER (256), so the two limits are separate and
    ''' should not be swapped.
    ''' </summary>
    Const SOUND_MAX_NUMBER As Integer = 200
    Const SOUND_CMB_LIMIT_NUMBER As Integer = 3
    Const SOUND_NUMBER As Integer = 256

    Const SOUND_STATE_BIT As Integer = 24

    ''' <summary>
    ''' 3 × 1024 × 1024 = 3,145,728 bytes.
    ''' </summary>
    Const SOUND_CMB_SIZE As Integer = 3 * 1024 * 1024

#End Region


#Region "音声書き込み用タイトル"

    Const SOUND_SEL As Byte = &H1

#End Region


#Region "音声書き込み用変数"

    Dim SoundCombFile As Boolean
    Dim strCmbFileName() As String
    ''' <summary>
    ''' Like InBuff, this stays Nothing until it is sized with ReDim.
    ''' </summary>
    Dim OutBuff1() As Byte

#End Region

#Region "2015-06-18　追加変数"
    Dim DragDropEnb As Boolean
    Dim OpenFileDialogEnb As Boolean
    ''' <summary>
    ''' As a Byte, this counter holds only 0 to 255, one fewer than SOUND_NUMBER.
    ''' </summary>
    Dim FileStoreCount As Byte
    Dim FileStateText As Boolean
#End Region


End Class
