' Stand-in for the Microsoft Scripting Runtime (scrrun.dll, COM), which cannot be had here.
' Only the members the program calls: Dictionary (Add, Exists, Item, For Each over the keys)
' and FileSystemObject (DeleteFolder, GetFolder) with the Folder that GetFolder returns (Copy).
' Behaviour kept from COM: keys come back in insertion order and compare case-sensitively,
' reading a missing key returns Nothing and adds the key, Add of an existing key raises,
' DeleteFolder and GetFolder raise for a missing folder, Folder.Copy copies recursively.
Imports System.Collections.Specialized
Imports System.IO

Namespace Global.Scripting

    Public Class Dictionary
        Implements IEnumerable

        Private Shared ReadOnly NothingKey As New Object
        Private ReadOnly items As New OrderedDictionary

        Private Shared Function KeyOf(key As Object) As Object
            Return If(key Is Nothing, NothingKey, key)
        End Function

        Public Sub Add(key As Object, item As Object)
            If items.Contains(KeyOf(key)) Then Throw New ArgumentException("This key is already associated with an element of this collection: " & CStr(key))
            items.Add(KeyOf(key), item)
        End Sub

        Public Function Exists(key As Object) As Boolean
            Return items.Contains(KeyOf(key))
        End Function

        Default Public Property Item(key As Object) As Object
            Get
                If Not items.Contains(KeyOf(key)) Then items.Add(KeyOf(key), Nothing)
                Return items(KeyOf(key))
            End Get
            Set(value As Object)
                items(KeyOf(key)) = value
            End Set
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim keys As New List(Of Object)
            For Each k As Object In items.Keys
                keys.Add(If(k Is NothingKey, Nothing, k))
            Next
            Return keys.GetEnumerator()
        End Function
    End Class

    Public Class FileSystemObject
        Public Sub DeleteFolder(folderSpec As String)
            Dim p = LocalPath(folderSpec)
            If Not Directory.Exists(p) Then Throw New DirectoryNotFoundException("Path not found: " & folderSpec)
            Directory.Delete(p, True)
        End Sub

        Public Function GetFolder(folderPath As String) As Folder
            Dim p = LocalPath(folderPath)
            If Not Directory.Exists(p) Then Throw New DirectoryNotFoundException("Path not found: " & folderPath)
            Return New Folder(p)
        End Function

        Friend Shared Function LocalPath(p As String) As String
            Return p.Replace("\"c, Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class Folder
        Private ReadOnly folderPath As String

        Friend Sub New(p As String)
            folderPath = p
        End Sub

        Public Sub Copy(destination As String)
            FileIO.FileSystem.CopyDirectory(folderPath, FileSystemObject.LocalPath(destination), True)
        End Sub
    End Class

End Namespace
