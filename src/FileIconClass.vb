' Fetches the small shell icon for a file extension and caches it in an ImageList under that
' extension. getFileIcon calls shell32's SHGetFileInfo, wraps the returned icon handle and adds
' it, so later calls for the same key return early.
Imports System.Runtime.InteropServices
Public Class FileIconClass
  Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, _
  ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, _
  ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr

  Private Structure SHFILEINFO
    Public hIcon As IntPtr ' : icon
    Public iIcon As Integer ' : icoIndex
    Public dwAttributes As Integer ' : SFGAO_ flags
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
  End Structure

  Private Const SHGFI_ICON As Integer = &H100
  Private Const SHGFI_SMALLICON As Integer = &H1
  Private Const SHGFI_LARGEICON As Integer = &H0

  Public Const SHGFI_USEFILEATTRIBUTES As Long = &H10
  Public Shared Sub getFileIcon(ByRef iconListView As ImageList, ByVal fileext As String)
    ' A key already in the list means the icon was fetched before, so no shell call is made.
    If Not iconListView.Images.Item(fileext) Is Nothing Then Exit Sub
    Dim retVal As IntPtr
    Dim ico As System.Drawing.Icon
    Dim shfi As New SHFILEINFO
    shfi.szDisplayName = New String(Chr(0), 260)
    shfi.szTypeName = New String(Chr(0), 80)
    ' With SHGFI_USEFILEATTRIBUTES the shell works from the name alone, so an extension with no
    ' real file behind it still gets an icon.
    retVal = SHGetFileInfo(fileext, 0, shfi,
      Marshal.SizeOf(shfi), SHGFI_ICON Or _
      SHGFI_SMALLICON Or SHGFI_USEFILEATTRIBUTES)
    'Get A Handle To The Icon Stored In hIcon Using Icon.FromHandle
    ico = System.Drawing.Icon.FromHandle(shfi.hIcon)
    iconListView.Images.Add(fileext, ico)
  End Sub

End Class
