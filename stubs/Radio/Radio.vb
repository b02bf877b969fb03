' Stand-in for the hand-held radio, a device this machine lacks. It opens its end of the serial
' line named on the command line, answers the program's commands until stopped, and keeps the
' settings and the sound memory written to it.
Imports System.IO.Ports
Imports System.Text
Imports System.Text.RegularExpressions

Module Radio

    Const Model As String = "MN_DKPN02_"
    Const Version As String = "102003"
    Const PacketSize As Integer = 264
    Const FlashSize As Integer = &H400000
    Const RecordSize As Integer = 24

    ' Each setting as AL~SETREAD_ answers it; at the start, the program's Reset defaults.
    ReadOnly settings As New Dictionary(Of String, String) From {
        {"CH", "L01"}, {"CHA", "L10A"}, {"GR", "OFF"}, {"INDNUM", "OFF"}, {"COMP", "OFF"},
        {"TXCOUNT", "0"}, {"SOUNDVOL", "1"}, {"MG", "4"}, {"VOXSENS", "1"}, {"TEMP", "00"},
        {"TEMPUPLOW", "0"}, {"VIB", "0"}, {"VOXLOWTM", "2"}, {"TEMPLOWTM", "00"}, {"TONEMGN", "OFF"}}

    Dim memory(&H1000000 - 1) As Byte

    Sub Main(ByVal args() As String)
        Using port As New SerialPort(args(0), 115200, Parity.None, 8, StopBits.One)
            port.Open()
            Console.WriteLine("ready")
            Dim received As New List(Of Byte)
            Dim chunk(4095) As Byte
            Do
                Dim count As Integer = port.Read(chunk, 0, chunk.Length)
                received.AddRange(chunk.Take(count))
                Dim reply As Byte() = Nothing
                Do
                    reply = NextReply(received)
                    If reply IsNot Nothing Then port.Write(reply, 0, reply.Length)
                Loop While reply IsNot Nothing
            Loop
        End Using
    End Sub

    ' Takes one whole message off the front of received and returns the reply to it, or
    ' Nothing while the message is not complete. A message is a 264-byte SDW or SDE packet, or
    ' a command ending in CR.
    Function NextReply(ByVal received As List(Of Byte)) As Byte()
        Dim response As String
        Dim length As Integer
        If received.Count > 0 AndAlso received(0) = AscW("S"c) Then
            If received.Count < PacketSize Then Return Nothing
            length = PacketSize
            response = Packet(received.GetRange(0, PacketSize).ToArray())
        Else
            length = received.IndexOf(13) + 1
            If length = 0 Then Return Nothing
            Dim command As String = Encoding.ASCII.GetString(received.GetRange(0, length - 1).ToArray())
            If command.StartsWith("AL~SD") Then
                response = SoundCommand(command)
            Else
                response = vbCrLf & Answer(command)
            End If
        End If
        Dim reply As Byte() = received.GetRange(0, length).Concat(Encoding.ASCII.GetBytes(response & vbCrLf)).ToArray()
        received.RemoveRange(0, length)
        Return reply
    End Function

    Function Answer(ByVal command As String) As String
        If command = "AL~WHO" Then Return Model
        If command = "AL~VER" Then Return Version
        If command.StartsWith("AL~SETREAD_") AndAlso settings.ContainsKey(command.Substring(11)) Then
            Return settings(command.Substring(11))
        End If
        If command = "AL~SETSAVE" OrElse Store(command) Then Return "OK"
        Return "NG"
    End Function

    ' Keeps the value of a well-formed setting command in the form its read answers it.
    Function Store(ByVal command As String) As Boolean
        Return Keep(command, "CH([LB]\d\d)", "CH", Function(v) v) OrElse
            Keep(command, "CH([LB]\d\d)A", "CHA", Function(v) v & "A") OrElse
            Keep(command, "GROUP2()", "GR", Function(v) "OFF") OrElse
            Keep(command, "TONE(\d\d)", "GR", Function(v) v) OrElse
            Keep(command, "INDNUM(\d\d)", "INDNUM", Function(v) If(v = "00", "OFF", v)) OrElse
            Keep(command, "COMP(ON|OF)", "COMP", AddressOf OnOff) OrElse
            Keep(command, "TXCOUNT([1-3])", "TXCOUNT", AddressOf LessOne) OrElse
            Keep(command, "SOUNDVOL([LMH])", "SOUNDVOL", Function(v) CStr("LMH".IndexOf(v))) OrElse
            Keep(command, "MG([1-7])", "MG", Function(v) v) OrElse
            Keep(command, "VOXSENS([LH])", "VOXSENS", Function(v) If(v = "L", "1", "0")) OrElse
            Keep(command, "TEMP(\d\d)", "TEMP", Function(v) v) OrElse
            Keep(command, "TEMP([UL])", "TEMPUPLOW", Function(v) If(v = "U", "0", "1")) OrElse
            Keep(command, "VIB([1-9])", "VIB", AddressOf LessOne) OrElse
            Keep(command, "VOXLOWTM([1-5])", "VOXLOWTM", AddressOf LessOne) OrElse
            Keep(command, "TEMPLOWTM(0[1-9])", "TEMPLOWTM", Function(v) "0" & LessOne(v(1))) OrElse
            Keep(command, "TEMPLOWTM([1-6]0)", "TEMPLOWTM", Function(v) v) OrElse
            Keep(command, "TONEMGN(ON|OF)", "TONEMGN", AddressOf OnOff)
    End Function

    Function Keep(ByVal command As String, ByVal pattern As String, ByVal key As String, ByVal value As Func(Of String, String)) As Boolean
        Dim match As Match = Regex.Match(command, "^AL~" & pattern & "$")
        If match.Success Then settings(key) = value(match.Groups(1).Value)
        Return match.Success
    End Function

    Function OnOff(ByVal written As String) As String
        Return If(written = "ON", "ON", "OFF")
    End Function

    Function LessOne(ByVal digit As String) As String
        Return CStr(CInt(digit) - 1)
    End Function

    Function SoundCommand(ByVal command As String) As String
        Select Case command
            Case "AL~SDCONNECT"
                Return "CT"
            Case "AL~SDCMB_BLOCK_ERASE"
                Array.Clear(memory, 0, memory.Length)
                Return "OK"
            Case "AL~SDWRITE"
                Return "OK"
            Case "AL~SDSUM"
                Return If(SoundIntact(), "OK", "NG")
        End Select
        Return "NG"
    End Function

    ' SDW: bytes 3 to 5 the address, byte 6 the length less one, the data from byte 7, byte 263
    ' the low 8 bits of the sum of the bytes before it. SDE ends the write.
    Function Packet(ByVal data As Byte()) As String
        Dim kind As String = Encoding.ASCII.GetString(data, 0, 3)
        If kind = "SDE" Then Return "OK"
        If kind <> "SDW" OrElse (data.Take(PacketSize - 1).Sum(Function(b) CInt(b)) And &HFF) <> data(PacketSize - 1) Then Return "NG"
        Array.Copy(data, 7, memory, (CInt(data(3)) << 16) Or (CInt(data(4)) << 8) Or data(5), data(6) + 1)
        Return "PG"
    End Function

    ' Checks the index records at the flash size: each names the address, length and sum of its
    ' data and ends in FF and the 16-bit sum of its own bytes.
    Function SoundIntact() As Boolean
        Dim record As Integer = FlashSize
        Do While memory(record) <> 0
            Dim own As Integer = 0
            For i As Integer = 0 To 21
                own += memory(record + i)
            Next
            Dim start As Integer = BigEndian(record + 1, 3)
            Dim sum As Long = 0
            For i As Integer = start To start + BigEndian(record + 4, 3) - 1
                sum += memory(i)
            Next
            If memory(record + 21) <> &HFF OrElse BigEndian(record + 22, 2) <> (own And &HFFFF) OrElse
                BigEndian(record + 17, 4) <> (sum And &HFFFFFFFFL) Then Return False
            record += RecordSize
        Loop
        Return record > FlashSize
    End Function

    Function BigEndian(ByVal at As Integer, ByVal count As Integer) As Long
        Dim value As Long = 0
        For i As Integer = at To at + count - 1
            value = (value << 8) Or memory(i)
        Next
        Return value
    End Function

End Module
