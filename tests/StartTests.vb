Imports System.IO
Imports APT_Writer

Public Class StartTests

    <Fact>
    Public Sub WindowShowsVersionListsPortAndOpensOnCombinedVoiceTab()
        Using folder As New WorkFolder()
            File.WriteAllText(Path.Combine(folder.Path, "COM3"), "")
            Using form As Form1 = FormTesting.Shown()
                Assert.Equal("Ver. 190528", form.Ver_Text.Text)
                Assert.Equal(New Object() {"COM3"}, form.COM_Set.Items.Cast(Of Object).ToArray())
                Assert.Equal("COM3", form.COM_Set.SelectedItem)
                ' The form is expected to open on the combined voice tab.
                Assert.Same(form.CombSound, form.TabControl1.SelectedTab)
            End Using
        End Using
        ' In a fresh folder with no COM entry, the port list must stay empty.
        Using folder As New WorkFolder()
            Using form As Form1 = FormTesting.Shown()
                Assert.Empty(form.COM_Set.Items)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SoundBoxesTakeFileDropsOnly()
        Using form As Form1 = FormTesting.Shown()
            For Each box As TextBox In {form.txtSound001, form.txtSound002, form.txtSound003}
                ' A file drop is accepted with Copy, and plain text of the same name is refused
                ' with None.
                Assert.Equal(DragDropEffects.Copy, FormTesting.DragEnter(box, New DataObject(DataFormats.FileDrop, {"a.txt"})))
                Assert.Equal(DragDropEffects.None, FormTesting.DragEnter(box, New DataObject(DataFormats.Text, "a.txt")))
            Next
        End Using
    End Sub

End Class
