' Stand-in for WMI (System.Management), a Windows host service that this machine lacks.
' It answers the one query the program makes, the Plug and Play entities, with the serial
' ports it can open here: under Mono a PortName such as COM1 is opened as a path relative to
' the working folder, so each entry named COM and digits there is a port.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementClass
        Private ReadOnly path As String

        Public Sub New(ByVal path As String)
            Me.path = path
        End Sub

        Public Function GetInstances() As List(Of ManagementObject)
            Dim found As New List(Of ManagementObject)
            If path <> "Win32_PnPEntity" Then Return found
            For Each entry As String In Directory.GetFileSystemEntries(Directory.GetCurrentDirectory())
                Dim name As String = System.IO.Path.GetFileName(entry)
                If Regex.IsMatch(name, "^COM[0-9]+$") Then
                    found.Add(New ManagementObject("USB Serial Port (" & name & ")"))
                End If
            Next
            Return found
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly caption As String

        Public Sub New(ByVal caption As String)
            Me.caption = caption
        End Sub

        Public Function GetPropertyValue(ByVal propertyName As String) As Object
            If propertyName = "Caption" Then Return caption
            Return Nothing
        End Function
    End Class

End Namespace
