Imports System.IO
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class main

    Inherits System.Windows.Forms.Form

    Public CallaTiaPath As String
    Public CallaTiaMaxPage As Integer
    Dim drive As DriveInfo
    Dim drives() As DriveInfo
    ''' <summary>
    ''' Both flags start as False when the form is created. shownfolder keeps its last value between
    ''' uses until reset; searchagain tells each search whether it repeats the last one.
    ''' </summary>
    Dim shownfolder As Boolean
    Dim searchagain As Boolean
    Dim ExplorerFileIndex As Int64
    Dim lastExplorerSearch As String


#Region "Search Related Variables"

    ''' <summary>
    ''' Starts at 0 like every numeric field here. Any page arithmetic that assumes the first page
    ''' is 1 must set it first.
    ''' </summary>
    Dim currentPage As Int64 'Current page user is viewing in results
    Dim resultsPerPage As Int64 'Current number of search results per page
    Dim rowsPerPage As Int64 'Current number of search results per row
    Dim maxPagesPerPage As Int64 'Current number of pages being shown in the page control
    Dim searchStr As String

#End Region

    Dim pageLinkHTML As String

    Public TotalMedia As Long 'The total amount of detected media smaller or equal to "max size"
    Public ExploreFile As String
    ''' <summary>
    ''' This field is Nothing until something assigns a document, so any reader must check it before
    ''' use.
    ''' </summary>
    Public exploreXML As Xml.XmlDocument

#Region "Search Related Variables"

    ''' <summary>
    ''' Long and Int64 are the same 64-bit type, so these counters and the page fields above can be
    ''' mixed without conversion. The Integer in CallaTiaMaxPage is 32-bit and widens when combined
    ''' with them.
    ''' </summary>
    Private maxPageFound As Long
    Private searchTime As Long
    Private totalResults As Long
    Private totalSearchResults As Long
    Private abortSearch As Boolean
    ''' <summary>
    ''' This field holds only the last thread assigned to it. Assigning a new thread drops the
    ''' reference to any earlier one without stopping it.
    ''' </summary>
    Private searchThread As System.Threading.Thread 'thread to do the search
    Private searchMode As String 'type of search

#End Region

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor. Any setup added after
    ''' InitializeComponent is therefore skipped when stepping, unless the attribute is removed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, never during finalization, so the
        ' managed components are released only then. components stays Nothing unless the designer
        ' created something that needs disposing, which is why it is checked first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must run on both paths so the form still releases its own window handle
        ' and controls. Moving it above the components block would release the form before the
        ' components it owns.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CDExplorerBar As System.Windows.Forms.ToolStrip
    Friend WithEvents CDTitle As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SoftwareAwardsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CDExplorerIcons As System.Windows.Forms.ImageList
    Friend WithEvents UpdateHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents exploreCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents CDExplore As System.Windows.Forms.SplitContainer
    Friend WithEvents Folders As System.Windows.Forms.TreeView
    Friend WithEvents Files As System.Windows.Forms.ListView
    Friend WithEvents FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateCreated As System.Windows.Forms.ColumnHeader
    Friend WithEvents DownloadLatestVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExploreFileMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenFileOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExploreFolderMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SearchFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenWithToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CDStats As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents dd2 As System.Windows.Forms.PictureBox
    Friend WithEvents dd3 As System.Windows.Forms.PictureBox
    Friend WithEvents dd1 As System.Windows.Forms.PictureBox
    Friend WithEvents dd4 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DigitPanel As System.Windows.Forms.Panel
    Friend WithEvents dd5 As System.Windows.Forms.PictureBox
    Friend WithEvents Digits As System.Windows.Forms.ImageList
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
