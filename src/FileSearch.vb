Imports System.IO
Imports System.IO.Compression
Imports System.Xml

''' <summary>
''' Walks a folder tree for the disc scan, and reads catalogue files (raw Deflate-compressed XML).
''' </summary>
Public Class FileSearch

    Private m_folder As DirectoryInfo
    Private m_filePattern As String
    Private m_folderPattern As String

    Public totalFolders As Long
    Public ReadOnly Files As New List(Of FileInfo)
    Public ReadOnly Directories As New List(Of DirectoryInfo)

    Public Sub New()
    End Sub

    Public Sub New(ByVal folder As DirectoryInfo, ByVal filePattern As String, ByVal folderPattern As String)
        m_folder = folder
        m_filePattern = filePattern
        m_folderPattern = folderPattern
    End Sub

    ''' <summary>
    ''' Adds every file of the folder and of every folder below it to Files, and every folder below
    ''' it to Directories. Arguments left as Nothing take the constructor's values.
    ''' </summary>
    Public Sub Search(ByVal folder As DirectoryInfo, ByVal filePattern As String, ByVal folderPattern As String)
        If folder Is Nothing Then folder = m_folder
        If filePattern Is Nothing Then filePattern = m_filePattern
        If folderPattern Is Nothing Then folderPattern = m_folderPattern

        Dim found() As FileInfo = folder.GetFiles(filePattern)
        Array.Sort(found, Function(a, b) String.CompareOrdinal(a.Name, b.Name))
        Files.AddRange(found)

        Dim subFolders() As DirectoryInfo = folder.GetDirectories(folderPattern)
        Array.Sort(subFolders, Function(a, b) String.CompareOrdinal(a.Name, b.Name))
        For Each subFolder As DirectoryInfo In subFolders
            Directories.Add(subFolder)
            totalFolders = totalFolders + 1
            Search(subFolder, filePattern, folderPattern)
        Next
    End Sub

    ''' <summary>
    ''' Loads one catalogue file into doc. A file that can't be read as a catalogue leaves doc
    ''' Nothing.
    ''' </summary>
    Public Sub loadCDXML(ByVal path As String, ByRef doc As XmlDocument)
        Try
            Using file As New FileStream(path, FileMode.Open, FileAccess.Read)
                Using inflate As New DeflateStream(file, CompressionMode.Decompress)
                    doc.Load(inflate)
                End Using
            End Using
        Catch ex As Exception
            doc = Nothing
        End Try
    End Sub

End Class
