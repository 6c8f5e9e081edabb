' Stand-in for Engine, the maker's utility library (not to be had here). UserAccessRights checks
' the rights for real on this machine and tells the user which one is missing; Files reads the
' UTF-8 XML settings file that APPIniSchreiben writes.

Public Class UserAccessRights

    Public Sub New(Path As String)
    End Sub

    ''' <summary>
    ''' Checks the nearest existing folder of Path: FileRead lists it, every other right (MkDir,
    ''' FileWrite, FileDelete, FileCopy, FolderDelete) writes a file into it and opens an existing
    ''' file Path for writing.
    ''' </summary>
    Public Function DirectoryPermissionsExist(SettingsFolder As String, Path As String, Right As String) As Boolean
        Try
            Dim Folder As String = Path
            Do Until Directory.Exists(Folder)
                Folder = IO.Path.GetDirectoryName(Folder)
                If Folder Is Nothing Then Throw New DirectoryNotFoundException(Path)
            Loop
            If Right = "FileRead" Then
                Directory.GetFiles(Folder)
            Else
                Dim Probe As String = IO.Path.Combine(Folder, IO.Path.GetRandomFileName())
                File.WriteAllText(Probe, "")
                File.Delete(Probe)
                If File.Exists(Path) Then File.Open(Path, FileMode.Open, FileAccess.ReadWrite).Close()
            End If
            Return True
        Catch ex As Exception
            Return Missing(Right & ": " & Path, ex)
        End Try
    End Function

    ''' <summary>Key is a key under HKEY_CLASSES_ROOT; it is opened for writing, made where it is missing.</summary>
    Public Function WritePermissionsForRegistryExist(SettingsFolder As String, Key As String) As Boolean
        Try
            Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(Key.Replace("HKEY_CLASSES_ROOT\", "").TrimEnd("\"c)).Close()
            Return True
        Catch ex As Exception
            Return Missing(Key, ex)
        End Try
    End Function

    Private Function Missing(What As String, ex As Exception) As Boolean
        MessageBox.Show(What & vbLf & ex.Message, "Access rights", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
End Class

Public Class Files

    ''' <summary>A file that is not there yet counts as UTF-8: the program writes its settings so.</summary>
    Public Function IsUTF8File(SettingsFolder As String, FileName As String) As Boolean
        If Not File.Exists(FileName) Then Return True
        Dim Bom As Byte() = Text.Encoding.UTF8.GetPreamble()
        Using Stream = File.OpenRead(FileName)
            For Each B In Bom
                If Stream.ReadByte() <> B Then Return False
            Next
        End Using
        Return True
    End Function

    ''' <summary>The text of ApplicationSettings/Section/Key, or DefaultValue where either is missing.</summary>
    Public Function Read_INI_Setting_UTF8File(SettingsFolder As String, FileName As String, Section As String, Key As String, DefaultValue As String) As String
        If Not File.Exists(FileName) Then Return DefaultValue
        Dim Node As XmlNode = Load(FileName).SelectSingleNode("/ApplicationSettings/" & Section & "/" & Key)
        If Node Is Nothing Then Return DefaultValue
        Return Node.InnerText
    End Function

    Public Function IsXMLFile(SettingsFolder As String, FileName As String) As Boolean
        Try
            Load(FileName)
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Function Load(FileName As String) As XmlDocument
        Dim Document As New XmlDocument
        Using Stream = File.OpenRead(FileName)
            Document.Load(Stream)
        End Using
        Return Document
    End Function
End Class
