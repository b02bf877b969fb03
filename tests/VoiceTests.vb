Imports System.IO
Imports APT_Writer

Public Class VoiceTests

    ''' <summary>
    ''' Characters 18 to 30 of this header, the part that LoadAsOpened cuts out with Mid, are
    ''' 4001003400000, the title that SetSoundSection accepts.
    ''' </summary>
    Const RadioHeader As String = "Al_Voice_Section_4001003400000_MN_DKPN02_"

    ' Writes a voice file of the given header and data lines into the working folder.
    Shared Function VoiceFile(ByVal name As String, ByVal ParamArray lines() As String) As String
        File.WriteAllLines(name & ".txt", lines)
        Return Path.GetFullPath(name & ".txt")
    End Function

    ' Loads voice files the way Sound_File_Open does once its dialog has named them.
    Shared Sub LoadAsOpened(ByVal form As Form1, ByVal ParamArray files() As String)
        For n As Integer = 0 To files.Length - 1
            ' The name without extension is what setSoundCode later shows in txtSound00n for file
            ' n+1.
            CType(FormTesting.GetPrivate(form, "strCmbFileName"), String())(n) = Path.GetFileNameWithoutExtension(files(n))
            Dim lines As String() = File.ReadAllLines(files(n))
            Dim title As String = Mid(lines(0), 18, 13)
            FormTesting.SetPrivate(form, "SoundCombFile", True)
            Assert.Equal(1S, FormTesting.CallPrivate(form, "SetSoundSection", title))
            Dim size As Integer = 0
            For Each line As String In lines.Skip(1)
                ' SetSoundRdData parses one line at offset size and returns how many bytes it
                ' took, 0 on failure, so size ends as the file's total byte count.
                Dim count As Short = FormTesting.CallPrivate(form, "SetSoundRdData", line, size)
                Assert.NotEqual(0S, count)
                size += count
            Next
            Assert.Equal(1S, FormTesting.CallPrivate(form, "SetSoundWtData", title, size))
        Next
        ' setSoundCode runs once, after every file is loaded.
        FormTesting.CallPrivate(form, "setSoundCode")
    End Sub

    ' Runs the steps that cmdWriteSound_Click takes after its size check, in its order, and returns
    ' the result of each.
    Shared Function WriteAsTheButtonDoes(ByVal form As Form1) As Short()
        ' SoundWrite is given zeros for both arguments. A 1 from SoundCheckSum means the radio
        ' answered NG to AL~SDSUM.
        Return {FormTesting.CallPrivate(form, "SoundModelCheck"), FormTesting.CallPrivate(form, "SoundErase"),
                FormTesting.CallPrivate(form, "SoundWrite", 0, 0), FormTesting.CallPrivate(form, "SoundCheckSum")}
    End Function

    <Fact>
    Public Sub GoodFileStoresItsBytesAndIndexRecord()
        Using folder As New WorkFolder(), form As Form1 = FormTesting.Shown()
            LoadAsOpened(form, VoiceFile("chime", RadioHeader, "0x01,0x02,", "0xFF,"))
            Dim written As Byte() = FormTesting.GetPrivate(form, "SoundWriteData")
            ' The three data bytes start at address 0 and are followed by an unwritten zero.
            Assert.Equal(New Byte() {1, 2, 255, 0}, written.Take(4))
            Dim record As Byte() = written.Skip(&H400000).Take(24).ToArray()
            ' Bytes 4 to 6 of the record give the data length as 3.
            Assert.Equal(New Byte() {203, &H30, 0, 0, 0, 0, 3}, record.Take(7))
            Assert.Equal(New Byte() {0, 0, 1, 2, &HFF}, record.Skip(17).Take(5))
            Dim own As Integer = record.Take(22).Sum(Function(b) CInt(b))
            ' The last two bytes are the 16-bit sum of bytes 0 to 21, high byte first.
            Assert.Equal(New Byte() {own >> 8, own And &HFF}, record.Skip(22))
            Assert.Equal("chime", form.txtSound001.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LoadRulesRejectBadHeadersGroupsAndSizes()
        Using form As Form1 = FormTesting.Shown()
            FormTesting.SetPrivate(form, "SoundCombFile", True)
            ' The text cut from a non-voice line, and titles that differ in any digit, must be
            ' refused.
            Assert.Equal(0S, FormTesting.CallPrivate(form, "SetSoundSection", Mid("This is no voice file at all", 18, 13)))
            Assert.Equal(0S, FormTesting.CallPrivate(form, "SetSoundSection", "4001004400000"))
            Assert.Equal(0S, FormTesting.CallPrivate(form, "SetSoundSection", "4000803400000"))
            Assert.Equal(1S, FormTesting.CallPrivate(form, "SetSoundSection", "4001003400000"))

            Assert.Equal(2S, FormTesting.CallPrivate(form, "SetSoundRdData", "0x12,0xab,", 0))
            ' A space in place of the comma, or a value without 0x, yields 0 bytes.
            Assert.Equal(0S, FormTesting.CallPrivate(form, "SetSoundRdData", "0x12 0xab,", 0))
            Assert.Equal(0S, FormTesting.CallPrivate(form, "SetSoundRdData", "12,0x0xab,", 0))
            ' Two bytes that would start two below 0x400000 are refused.
            Assert.Equal(0S, FormTesting.CallPrivate(form, "SetSoundRdData", "0x12,0xab,", &H400000 - 2))

            ' SetSoundWtData refuses a total of 0x100001 bytes and accepts 2.
            Assert.Equal(0S, FormTesting.CallPrivate(form, "SetSoundWtData", "", &H100001))
            Assert.Equal(1S, FormTesting.CallPrivate(form, "SetSoundWtData", "", 2))
        End Using
    End Sub

    <Fact>
    Public Sub TwoFilesWriteIntoTheRadio()
        Using line As New RadioLine(), form As Form1 = FormTesting.Shown()
            ' With no file loaded, the size check fails with 1.
            Assert.Equal(1S, FormTesting.CallPrivate(form, "SoundSizeCheck"))
            ' Each line holds 300 bytes, so the first file's 600 bytes need more than one SDW
            ' packet, since a packet carries at most 256 data bytes.
            Dim data As String = String.Concat(Enumerable.Range(0, 300).Select(Function(i) "0x" & (i Mod 256).ToString("X2") & ","))
            LoadAsOpened(form, VoiceFile("first", RadioHeader, data, data), VoiceFile("second", RadioHeader, "0x7E,0x00,"))
            Assert.Equal("second", form.txtSound002.Text)
            Assert.Equal(0S, FormTesting.CallPrivate(form, "SoundSizeCheck"))
            Assert.Equal(New Short() {0, 0, 0, 0}, WriteAsTheButtonDoes(form))
        End Using
    End Sub

    <Fact>
    Public Sub ChecksumFailsForAnotherFlashSize()
        Using line As New RadioLine(), form As Form1 = FormTesting.Shown()
            LoadAsOpened(form, VoiceFile("other", "Al_Voice_Section_3801001380000_MN_DKPN02_", "0x01,0x02,"))
            Assert.Equal(New Short() {0, 0, 0, 1}, WriteAsTheButtonDoes(form))
        End Using
    End Sub

End Class
