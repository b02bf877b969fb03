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

    Sub SetPrivate(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(target, value)
    End Sub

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

    Overridable Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(previous)
        Directory.Delete(Path, True)
    End Sub

End Class

' A serial line in the working folder, COM1 at the program's end, as socat makes it, with the
' radio stand-in on its other end when asked for.
Friend Class RadioLine
    Inherits WorkFolder

    ReadOnly processes As New List(Of Process)

    Sub New(Optional ByVal withRadio As Boolean = True)
        Start("socat", "pty,raw,echo=0,link=COM1 pty,raw,echo=0,link=RADIO")
        Dim waited As Stopwatch = Stopwatch.StartNew()
        Do Until File.Exists(System.IO.Path.Combine(Path, "COM1")) AndAlso File.Exists(System.IO.Path.Combine(Path, "RADIO"))
            If waited.Elapsed.TotalSeconds > 10 Then Throw New TimeoutException("socat made no line")
            Threading.Thread.Sleep(50)
        Loop
        If withRadio Then
            Dim radio As Process = Start("mono", """" & Environment.GetEnvironmentVariable("RADIO") & """ RADIO")
            If radio.StandardOutput.ReadLine() <> "ready" Then Throw New InvalidOperationException("the radio did not start")
        End If
    End Sub

    Function Start(ByVal program As String, ByVal arguments As String) As Process
        Dim info As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Path}
        Dim started As Process = Process.Start(info)
        processes.Add(started)
        Return started
    End Function

    Overrides Sub Dispose()
        For Each started As Process In processes
            If Not started.HasExited Then started.Kill()
            started.WaitForExit()
        Next
        MyBase.Dispose()
    End Sub

End Class
