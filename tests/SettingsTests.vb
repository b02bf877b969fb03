Imports APT_Writer

Public Class SettingsTests

    ''' <summary>
    ''' The order here is the order of defaults and of every values array passed to RoundTrip, so a
    ''' box added or moved must be moved in all of them.
    ''' </summary>
    Shared Function Boxes(ByVal form As Form1) As ComboBox()
        Return {form.CH_Name, form.GR_Name, form.Ind_Number, form.Comp_Set, form.Tx_Count, form.Sound_Vol, form.Mg_Set,
                form.Vox_Sens, form.Temp_Set, form.Temp_UpLow, form.Vib_Set, form.Vox_Low_Tm, form.Temp_Low_Tm, form.Tone_Margin}
    End Function

    ''' <summary>
    ''' These are the indexes the boxes are expected to hold after ResetRoutine; only sound volume
    ''' (1), MG (3) and VOX low time (2) are not 0.
    ''' </summary>
    ReadOnly defaults As Integer() = {0, 0, 0, 0, 0, 1, 3, 0, 0, 0, 0, 2, 0, 0}

    ' Writes the values, resets the controls, reads the values back from the radio.
    Sub RoundTrip(ByVal form As Form1, ByVal values As Integer())
        Dim boxes As ComboBox() = SettingsTests.Boxes(form)
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).SelectedIndex = values(i)
        Next
        ' The routines return a Short, so the expected value is 0S: a boxed Integer 0 would not
        ' equal a boxed Short 0.
        Assert.Equal(0S, FormTesting.CallPrivate(form, "WriteRoutine"))
        Assert.Equal(0S, FormTesting.CallPrivate(form, "ResetRoutine"))
        ' Reset is expected to put the form back in simplex mode, whichever mode it was written
        ' in.
        Assert.True(form.Simp_Rb.Checked)
        Assert.Equal(defaults, boxes.Select(Function(box) box.SelectedIndex))
    End Sub

    <Fact>
    Public Sub WrittenSettingsReadBackInSimplexAndSemiDuplex()
        Using line As New RadioLine(), form As Form1 = FormTesting.Shown()
            ' Index 15 of the 20-entry simplex list is b07, because b01 sits at index 9 (see the
            ' channel test below).
            Dim simplex As Integer() = {15, 7, 5, 1, 2, 2, 6, 1, 37, 1, 8, 4, 12, 1}
            RoundTrip(form, simplex)
            Assert.Equal(0S, FormTesting.CallPrivate(form, "ReadRoutine"))
            Assert.Equal(simplex, Boxes(form).Select(Function(box) box.SelectedIndex))
            Assert.Equal("b07", form.CH_Name.Text)
            Assert.Equal("L10", form.CH_Sub_Name.Text)

            form.Semi_Rb.Checked = True
            Dim semiDuplex As Integer() = {17, 50, 99, 1, 1, 0, 0, 1, 70, 1, 1, 0, 3, 1}
            RoundTrip(form, semiDuplex)
            ' RoundTrip's reset left the form in simplex, so semi-duplex is chosen again before
            ' reading; otherwise index 17 would be looked up in the 20-entry simplex list.
            form.Semi_Rb.Checked = True
            Assert.Equal(0S, FormTesting.CallPrivate(form, "ReadRoutine"))
            Assert.Equal(semiDuplex, Boxes(form).Select(Function(box) box.SelectedIndex))
            Assert.Equal("b20", form.CH_Name.Text)
            Assert.Equal("b07", form.CH_Sub_Name.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReadsTheRadioVersion()
        Using line As New RadioLine(), form As Form1 = FormTesting.Shown()
            Assert.Equal(0S, FormTesting.CallPrivate(form, "ReadVerRoutine"))
            Assert.Equal("102003", FormTesting.GetPrivate(form, "ReadVerTelop"))
        End Using
    End Sub

    <Fact>
    Public Sub ReadFailsSoonWhenNothingAnswers()
        ' The line exists but nothing answers on it, so the read must fail with 1 and give up
        ' within six seconds rather than wait.
        Using line As New RadioLine(withRadio:=False), form As Form1 = FormTesting.Shown()
            Dim took As Stopwatch = Stopwatch.StartNew()
            Assert.Equal(1S, FormTesting.CallPrivate(form, "ReadRoutine"))
            Assert.InRange(took.Elapsed.TotalSeconds, 0, 6)
        End Using
    End Sub

    <Fact>
    Public Sub ChannelListsAndTheirFrequencies()
        Using form As Form1 = FormTesting.Shown()
            Dim shown = Function(index As Integer)
                            form.CH_Name.SelectedIndex = index
                            Return String.Join(" ", form.CH_Name.Text, form.TX_Freq.Text, form.RX_Freq.Text)
                        End Function
            Assert.Equal(20, form.CH_Name.Items.Count)
            ' In simplex the list is L01 to L09 at indexes 0 to 8 and b01 to b11 at 9 to 19, and
            ' the send and receive frequencies are equal.
            Assert.Equal("L04 422.2375MHz 422.2375MHz", shown(3))
            Assert.Equal("b01 422.0500MHz 422.0500MHz", shown(9))
            Assert.Equal("b11 422.1750MHz 422.1750MHz", shown(19))
            Assert.Equal("L01 422.2000MHz 422.2000MHz", shown(0))
            form.Semi_Rb.Checked = True
            Assert.Equal(27, form.CH_Name.Items.Count)
            ' In semi-duplex the send frequency is 18.45 MHz above the receive one: 440.3625 −
            ' 421.9125 = 18.45.
            Assert.Equal("L18 440.3625MHz 421.9125MHz", shown(8))
            Assert.Equal("b17 440.0875MHz 421.6375MHz", shown(14))
            Assert.Equal("b29 440.2375MHz 421.7875MHz", shown(26))

            form.GR_Name.SelectedIndex = 1
            Assert.Equal("67.0Hz", form.GROUP_Freq.Text)
            form.GR_Name.SelectedIndex = 39
            Assert.Equal("69.3Hz", form.GROUP_Freq.Text)
            form.GR_Name.SelectedIndex = 0
            ' Index 0 is the no-group entry, which shows no tone frequency.
            Assert.Equal("", form.GROUP_Freq.Text)

            ' Every toggle rebuilds the channel list once, however often it was toggled before.
            Dim changes As Integer = 0
            AddHandler form.CH_Name.SelectedIndexChanged, Sub() changes += 1
            form.Simp_Rb.Checked = True
            Dim oneRebuild As Integer = changes
            form.Semi_Rb.Checked = True
            form.Simp_Rb.Checked = True
            ' If each toggle added another handler, the second and third toggles would raise more
            ' changes than the first one did.
            Assert.Equal(3 * oneRebuild, changes)
            Assert.Equal("L01 422.2000MHz 422.2000MHz", shown(0))
        End Using
    End Sub

End Class
