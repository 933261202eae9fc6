Imports System.Collections.Concurrent
Imports System.IO.Compression
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Test helpers: one UI thread for every form (the program's default form instances belong to the
''' thread that makes them), answers to the program's modal boxes, and catalogues written the way
''' scanCD writes them.
''' </summary>
Public Module Ui

    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Public ReadOnly Shown As New List(Of String)

    ''' <summary>Runs action on the UI thread and waits for it.</summary>
    Public Sub Run(ByVal action As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(AddressOf Loop_)
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.IsBackground = True
                uiThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        work.Add(Sub()
                     Try
                         action()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        done.WaitOne()
        If failure IsNot Nothing Then Throw New Exception("On the UI thread: " & failure.GetBaseException().ToString(), failure)
    End Sub

    Public Function Run(Of T)(ByVal f As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = f())
        Return result
    End Function

    Private Sub Loop_()
        For Each item As Action In work.GetConsumingEnumerable()
            item()
        Next
    End Sub

    ''' <summary>
    ''' The first open form for which handle answers True is handed to it, on the UI thread, while
    ''' a modal loop runs. Call on the UI thread before the action that opens the form. Each call
    ''' has its own timer, so a handler can itself open a form that another handler answers.
    ''' </summary>
    Public Sub WhenOpen(ByVal handle As Func(Of Form, Boolean))
        Dim ticker As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim busy As Boolean = False
        AddHandler ticker.Tick,
            Sub()
                If busy Then Exit Sub
                busy = True
                ' A form whose Load handler calls DoEvents is handed on only once that handler has returned.
                Dim loading = New StackTrace().GetFrames().Select(Function(s) s.GetMethod()).
                    Where(Function(s) s.Name.EndsWith("_Load")).Select(Function(s) s.DeclaringType).ToList()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If f.Visible AndAlso Not loading.Contains(f.GetType()) AndAlso handle(f) Then
                        ticker.Stop()
                        Exit For
                    End If
                Next
                busy = False
            End Sub
        ticker.Start()
    End Sub

    ''' <summary>Hands the first open form of type T to act, as WhenOpen does.</summary>
    Public Sub WhenOpen(Of T As Form)(ByVal act As Action(Of T))
        WhenOpen(Function(f)
                     Dim form = TryCast(f, T)
                     If form Is Nothing Then Return False
                     act(form)
                     Return True
                 End Function)
    End Sub

    ''' <summary>The text a message box shows.</summary>
    Public Function MessageText(ByVal box As Form) As String
        For Each field As FieldInfo In box.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If field.FieldType Is GetType(String) AndAlso field.Name.ToLower().Contains("text") Then
                Return CStr(field.GetValue(box))
            End If
        Next
        Return box.Text
    End Function

    ''' <summary>Answers the next n message boxes with answer, noting their texts in Shown.</summary>
    Public Sub AnswerMessages(ByVal answer As DialogResult, Optional ByVal n As Integer = 1)
        WhenOpen(Function(f)
                     If Not f.GetType().FullName.Contains("MessageBox") Then Return False
                     Shown.Add(MessageText(f))
                     f.DialogResult = answer
                     If n > 1 Then AnswerMessages(answer, n - 1)
                     Return True
                 End Function)
    End Sub

    ''' <summary>The program's main window, loaded as at a start, with its data folder in a new temporary folder.</summary>
    Public Function MainForm() As CallaTia.Net.main
        Return Run(Function()
                       Dim m As CallaTia.Net.main = CallaTia.Net.My.MyProject.Forms.main
                       If Not m.Visible Then
                           SaveSetting("CallaTia.Net 2006", "Config", "AppPath", NewDataFolder())
                           SaveSetting("CallaTia.Net 2006", "Config", "MaxPage", "5")
                           SaveSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", "False")
                           m.Show()
                       End If
                       Return m
                   End Function)
    End Function

    ''' <summary>Gives the main window a new, empty data folder, as Preferences does, and goes home.</summary>
    Public Function FreshData(ByVal m As CallaTia.Net.main) As String
        Dim folder As String = NewDataFolder()
        Run(Sub()
                m.CallaTiaPath = folder
                m.gotoHome()
            End Sub)
        Return folder
    End Function

    Private Function NewDataFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "callatia-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "CDXML"))
        Return folder
    End Function

    Public Function StartupFile(ByVal name As String) As String
        Return File.ReadAllText(Path.Combine(Application.StartupPath, name))
    End Function

    ''' <summary>Searches for text in a mode of the mode list, with the Search button.</summary>
    Public Sub Search(ByVal m As CallaTia.Net.main, ByVal mode As String, ByVal text As String)
        Run(Sub()
                m.SearchCMB.SelectedItem = mode
                m.SearchBox.Text = text
                m.SearchButton.PerformClick()
            End Sub)
    End Sub

    ''' <summary>Raises the browser's Navigating event as a click on a page link would.</summary>
    Public Sub ClickLink(ByVal m As CallaTia.Net.main, ByVal link As String)
        Dim args As New WebBrowserNavigatingEventArgs(New Uri(New Uri(Application.StartupPath & "/"), link), "")
        Dim raise As MethodInfo = GetType(WebBrowser).GetMethod("OnNavigating", BindingFlags.Instance Or BindingFlags.NonPublic)
        raise.Invoke(m.browser, New Object() {args})
    End Sub

End Module

''' <summary>A catalogue file as scanCD writes it: plain XML through a DataSet, deflated.</summary>
Public Class Catalogue
    Public Title As String = "Test disc"
    Public Label As String = "TESTDISC"
    Public ReadOnly Entries As New List(Of String())

    ''' <summary>Adds a file: folder path as stored ("\" or "\PICS"), file name, size, preview flag.</summary>
    Public Function Add(ByVal folder As String, ByVal name As String, Optional ByVal size As Long = 100, Optional ByVal preview As String = "N") As Catalogue
        Entries.Add(New String() {UCase(folder), UCase(name), CStr(size), preview})
        Return Me
    End Function

    Public Function Save(ByVal dataFolder As String, ByVal fileName As String) As String
        Dim plain As String = Path.Combine(dataFolder, "CDXML", fileName & ".xml")
        Dim w As New XmlTextWriter(plain, Nothing)
        w.WriteStartDocument()
        w.WriteStartElement("CallaTia")
        w.WriteElementString("CallaTiaXML", "1.01")
        w.WriteStartElement("CDVolume")
        w.WriteAttributeString("CDID", fileName)
        w.WriteAttributeString("GivenDiscTitle", Title)
        w.WriteAttributeString("VolumeLabel", Label)
        w.WriteAttributeString("VolumeFreeSpace", "0")
        w.WriteAttributeString("VolumeSize", "700000000")
        w.WriteAttributeString("DateGenerated", "2026-12-01 10:00:00")
        w.WriteAttributeString("TotalFiles", CStr(Entries.Count))
        w.WriteAttributeString("TotalFileBytes", CStr(Entries.Sum(Function(x) CLng(x(2)))))
        w.WriteAttributeString("TotalFileMB", CStr(CLng(Entries.Sum(Function(x) CLng(x(2))) / 1000000)))
        Dim id As Integer = 0
        For Each x As String() In Entries
            id += 1
            w.WriteStartElement("FileInfo")
            w.WriteElementString("FileID", CStr(id))
            w.WriteElementString("FilePath", x(0))
            w.WriteElementString("FileName", x(1))
            w.WriteElementString("FileSize", x(2))
            w.WriteElementString("FileExt", If(x(1).Contains("."), x(1).Substring(x(1).LastIndexOf("."c)), ""))
            w.WriteElementString("FileCreationTime", "2026-11-30 09:00:00")
            w.WriteElementString("FileHits", "0")
            w.WriteElementString("FilterCd", "S")
            w.WriteElementString("FilePreviewCd", x(3))
            w.WriteEndElement()
        Next
        w.WriteEndElement()
        w.WriteEndElement()
        w.WriteEndDocument()
        w.Close()
        Dim ds As New Data.DataSet
        ds.ReadXml(plain)
        Dim target As String = Path.Combine(dataFolder, "CDXML", fileName)
        Using fs As New FileStream(target, FileMode.Create), z As New DeflateStream(fs, CompressionMode.Compress)
            ds.WriteXml(z)
        End Using
        File.Delete(plain)
        Return target
    End Function
End Class
