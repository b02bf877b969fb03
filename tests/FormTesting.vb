Imports System.IO
Imports System.Reflection
Imports APT_Writer

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Creates Form1 as the program does and reaches its private members for the tests.
Friend Module FormTesting

    Function Shown() As Form1
        Dim form As New Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    Function GetPrivate(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ' Raises the box's DragEnter as a drag over it would, and returns the effect the handler chose.
    Function DragEnter(ByVal box As Control, ByVal data As IDataObject) As DragDropEffects
        Dim e As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        GetType(Control).GetMethod("OnDragEnter", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {e})
        Return e.Effect
    End Function

End Module

' A fresh working folder for the program, where it looks for its serial ports.
Friend Class WorkFolder
    Implements IDisposable

    ReadOnly previous As String = Directory.GetCurrentDirectory()
    Public ReadOnly Path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())

    Sub New()
        Directory.CreateDirectory(Path)
        Directory.SetCurrentDirectory(Path)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(previous)
        Directory.Delete(Path, True)
    End Sub

End Class
