Partial Public Class main
    Inherits System.Windows.Forms.Form

    Private Sub main_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close raised by Application.Exit itself must not call it again (Mono recurses without end).
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    Private Sub main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CDExploreHolder.Visible = False
        CDExplore.Visible = False

        SearchCMB.Items.Add(" All Files")
        SearchCMB.Items.Add(" Image Files")
        SearchCMB.Items.Add(" Sound Files")
        SearchCMB.Items.Add(" Document Files")
        SearchCMB.SelectedIndex = 0

        ' An empty AppPath marks a first run, so the startup folder is used and saved. MkDir
        ' throws when the folder already exists, and the empty Catch ignores that.
        If GetSetting("CallaTia.Net 2006", "Config", "AppPath", "") = "" Then
            CallaTiaPath = Application.StartupPath
            Try
                MkDir(CallaTiaPath)
            Catch ex As Exception
            End Try

            SaveSetting("CallaTia.Net 2006", "Config", "AppPath", CallaTiaPath)
        Else
            CallaTiaPath = GetSetting("CallaTia.Net 2006", "Config", "AppPath", "")
        End If

        If GetSetting("CallaTia.Net 2006", "Config", "MaxPage", "") = "" Then
            CallaTiaMaxPage = 5
            SaveSetting("CallaTia.Net 2006", "Config", "MaxPage", CStr(CallaTiaMaxPage))
        Else
            CallaTiaMaxPage = GetSetting("CallaTia.Net 2006", "Config", "MaxPage", "")
        End If

        Control.CheckForIllegalCrossThreadCalls = False
        searchMode = "All"

        maxPageFound = 1
        searchPanel.Hide()
        pb1.Visible = True
        pb1.ToolTipText = "Previous Page"
        pb5.Visible = True
        pb5.ToolTipText = "Next Page"


        ' The CDXML subfolder is created on every start. The error raised when it already exists
        ' is ignored.
        Try
            MkDir(CallaTiaPath & "\CDXML")
        Catch
        End Try


        currentPage = 0
        resultsPerPage = 20
        rowsPerPage = 16
        maxPagesPerPage = 3
        gotoHome()

        If Command() <> "" And InStr(UCase(Command()), "CALLATIA://") > 0 Then
            Dim ss As String
            ss = UCase(Command())

            ss = Replace(ss, "CALLATIA", "")
            ss = Replace(ss, "://", "")
            ss = Replace(ss, "/", "")
            ss = Trim(ss)

            SearchBox.Text = ss
            initSearch()


        Else
            ' Any other non-empty argument shows the usage hint. End then stops the process at
            ' once, so no closing events run.
            If Command() <> "" Then
                MsgBox("Invalid CallaTia Address, use CallaTia://searchText", MsgBoxStyle.Information, "CallaTia.Net")
                End
            End If
        End If

        ' The form is shown and pending messages are pumped before the modal prompt below, so the
        ' window is visible behind it.
        Me.Visible = True
        Application.DoEvents()

        Preferences.GetTrackNames.Checked = False
        Preferences.TheAudioServer.Text = ""

        ' An empty GetAudioTracks means the user was never asked. Either answer is saved, so the
        ' question appears only once.
        If GetSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", "") = "" Then

            If MsgBox("CallaTia.Net can automatically download audio CD track descriptions directly from the Internet. Do you wish to enable this feature?", MsgBoxStyle.YesNo, "CallaTia.Net 2006") = MsgBoxResult.Yes Then
                Preferences.GetTrackNames.Checked = True
                SaveSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", CStr(Preferences.GetTrackNames.Checked))
                Preferences.AudioServers.Text = "us.freedb.org"
                Preferences.TheAudioServer.Text = "us.freedb.org"
                ' Stored as Preferences stores it, so the next start has a server to look titles up on.
                SaveSetting("CallaTia.Net 2006", "Config", "AudioTrackURL", Preferences.TheAudioServer.Text)
            Else
                Preferences.GetTrackNames.Checked = False
                SaveSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", CStr(Preferences.GetTrackNames.Checked))
                Preferences.AudioServers.Text = "us.freedb.org"
                Preferences.TheAudioServer.Text = "us.freedb.org"
            End If
        Else
            ' The value was stored with CStr, so it comes back as the string "True" or "False" and
            ' is converted to Boolean on assignment.
            Preferences.GetTrackNames.Checked = GetSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", 0)
            Preferences.TheAudioServer.Text = GetSetting("CallaTia.Net 2006", "Config", "AudioTrackURL", "")

        End If

        SearchBox.Focus()

    End Sub


    Private Sub main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        SearchBox.Width = 400

        browser.Left = 1
        browser.Top = ToolStrip4.Top + ToolStrip4.Height
        border.Top = ToolStrip3.Top - 1

        border.Width = ToolStrip3.Width - 2
        browser.Width = Me.Width - 10
        browser.Height = Me.Height - 208
        ToolStrip2.Refresh()

        Application.DoEvents()

        ' The search panel is centred on the form. For example, a form 800 high with a 200-high
        ' panel gives Top = 400 - 100 = 300.
        searchPanel.Top = (Me.Height / 2) - (searchPanel.Height / 2)
        searchPanel.Left = (Me.Width / 2) - (searchPanel.Width / 2)
        CDExploreHolder.Left = browser.Left
        CDExploreHolder.Top = browser.Top
        CDExploreHolder.Width = browser.Width
        CDExploreHolder.Height = browser.Height + 1


        ' The explorer is placed below CDExplorerBar: its Top equals the bar's height, and its
        ' height shrinks by that same amount.
        CDExplore.Left = browser.Left
        CDExplore.Top = CDExplorerBar.Height
        CDExplore.Width = browser.Width
        CDExplore.Height = browser.Height - CDExplorerBar.Height


        Folders.Top = 1

        DigitPanel.Top = ToolStrip3.Top + 9


        ' The digit panel's right edge is kept 15 pixels inside the form's width.
        DigitPanel.Left = Me.Width - (DigitPanel.Width + 15)



    End Sub

    Private Sub ExitProgramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitProgramToolStripMenuItem.Click
        ' Application.Exit raises FormClosing with ApplicationExitCall, which the closing handler
        ' skips so that Exit is not called twice.
        Application.Exit()
    End Sub

End Class
