''' <summary>
''' A preferences dialog that keeps its settings in the registry through SaveSetting and GetSetting,
''' all under one application name and the "Config" section. On load it selects the page limit that
''' matches main.CallaTiaMaxPage, shows main.CallaTiaPath, and, if track names are wanted, fetches
''' freedb sites into m_sites and copies them into AudioServers, storing each URL in the item's Tag.
''' Clicking a server or re-checking GetTrackNames changes the URL in TheAudioServer. OK saves the
''' checkbox, the selected index and the server host. The page limit and the folder are saved as
''' soon as they change, so Cancel does not undo them.
''' </summary>
Public Class Preferences
    ''' <summary>
    ''' Cleared and refilled on every loadAudioServers call, and the AudioServers items follow its
    ''' order.
    ''' </summary>
    Private m_sites As New Freedb.SiteCollection

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        SaveSetting("CallaTia.Net 2006", "Config", "GetAudioTracks", GetTrackNames.Checked)
        If GetTrackNames.Checked = True And AudioServers.SelectedItems.Count > 0 Then
            ' This index matches the position in m_sites, and loadAudioServers uses it to reselect
            ' the server on the next load.
            SaveSetting("CallaTia.Net 2006", "Config", "AudioTrackServer", AudioServers.SelectedItems(0).Index)
            TheAudioServer.Text = Replace(UCase(TheAudioServer.Text), "HTTP://", "")
            If InStr(TheAudioServer.Text, "/") > 0 Then
                TheAudioServer.Text = Strings.Left(TheAudioServer.Text, InStr(TheAudioServer.Text, "/") - 1)
            End If
            SaveSetting("CallaTia.Net 2006", "Config", "AudioTrackURL", TheAudioServer.Text)
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Preferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MaxResults.Items.Clear()
        MaxResults.Items.Add(" Unlimited")
        MaxResults.Items.Add(" 1 Page Maximum")
        MaxResults.Items.Add(" 5 Pages Maximum")
        MaxResults.Items.Add(" 10 Pages Maximum")
        MaxResults.Items.Add(" 15 Pages Maximum")
        ' Setting SelectedItem raises MaxResults_SelectedIndexChanged, which saves MaxPage again.
        ' A value other than 0, 1, 5, 10 or 15 leaves nothing selected.
        Select Case main.CallaTiaMaxPage
            Case 0
                MaxResults.SelectedItem = " Unlimited"
            Case 1
                MaxResults.SelectedItem = " 1 Page Maximum"
            Case 5
                MaxResults.SelectedItem = " 5 Pages Maximum"
            Case 10
                MaxResults.SelectedItem = " 10 Pages Maximum"
            Case 15
                MaxResults.SelectedItem = " 15 Pages Maximum"
        End Select
        folder.Text = main.CallaTiaPath
        ' Changing GetTrackNames.Checked later raises GetTrackNames_CheckedChanged, which uses the
        ' same branch.
        If GetTrackNames.Checked = True Then
            loadAudioServers()
        Else
            AudioServers.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enables the list and sets up a FreedbHelper that defaults to us.freedb.org. It then rebuilds
    ''' m_sites and the list, and selects the saved server, or the first one if the saved index
    ''' cannot be used.
    ''' </summary>
    Private Sub loadAudioServers()
        AudioServers.Enabled = True
        Dim cd As New Ripper.CDDrive
        Dim freedb As New Freedb.FreedbHelper
        freedb.UserName = "CallaTia2006"
        freedb.Hostname = "CallaTia2006"
        freedb.ClientName = "CallaTia2006"
        freedb.Version = "1.0"
        freedb.SetDefaultSiteAddress("us.freedb.org")
        m_sites.Clear()
        Dim i As Short
        Try
            ' If the site lookup fails, m_sites stays empty, the list stays empty, and OK skips
            ' saving a server.
            freedb.GetSites("http", m_sites)
        Catch ex As Exception

        End Try

        AudioServers.Items.Clear()
        ' i counts from 1, so each item is read at i - 1. When m_sites is empty the loop does not
        ' run.
        For i = 1 To m_sites.Count
            AudioServers.Items.Add(m_sites(i - 1).Description, 0)
            AudioServers.Items(AudioServers.Items.Count - 1).Tag = m_sites(i - 1).GetUrl
            ' The first site's URL is shown until the saved selection below replaces it.
            If i = 1 Then TheAudioServer.Text = m_sites(i - 1).GetUrl()
        Next
        Try
            ' A saved index beyond the list, such as 7 with 5 sites, throws, and the text is
            ' cleared. The check below then selects item 0. With an empty list, index 0 also
            ' throws and the text stays empty.
            AudioServers.Items(CInt(GetSetting("CallaTia.Net 2006", "Config", "AudioTrackServer", "0"))).Selected = True
            TheAudioServer.Text = AudioServers.SelectedItems(0).Tag
        Catch ex As Exception
            TheAudioServer.Text = ""
        End Try
        If m_sites.Count > 0 And AudioServers.SelectedItems.Count = 0 Then
            AudioServers.Items(0).Selected = True
            TheAudioServer.Text = AudioServers.Items(0).Tag
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The path comes from main, not from the registry.
        folder.Text = main.CallaTiaPath
        ' The current path is saved before the dialog opens, so it stays stored if the user
        ' cancels.
        SaveSetting("CallaTia.Net 2006", "Config", "AppPath", main.CallaTiaPath)
        Dim Dlg As New FolderBrowserDialog
        Dlg.ShowNewFolderButton = True
        Dlg.RootFolder = Environment.SpecialFolder.MyComputer

        ' Only a confirmed choice changes main.CallaTiaPath, saves it and creates the two
        ' subfolders under it.
        If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            main.CallaTiaPath = Dlg.SelectedPath
            SaveSetting("CallaTia.Net 2006", "Config", "AppPath", main.CallaTiaPath)
            folder.Text = main.CallaTiaPath

            ' MkDir throws when the folder already exists, so an error here is ignored.
            Try
                MkDir(main.CallaTiaPath & "\CDXML")
            Catch
            End Try
            Try
                MkDir(main.CallaTiaPath & "\CD files")
            Catch
            End Try
        End If
        Dlg = Nothing
    End Sub

    ''' <summary>
    ''' The stored value is read back, so main.CallaTiaMaxPage ends up equal to what the registry
    ''' holds.
    ''' </summary>
    Private Sub MaxResults_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxResults.SelectedIndexChanged
        ' These strings, leading space included, must match the ones added in Preferences_Load.
        Select Case MaxResults.SelectedItem
            Case " Unlimited"
                SaveSetting("CallaTia.Net 2006", "Config", "MaxPage", "0")
            Case " 1 Page Maximum"
                SaveSetting("CallaTia.Net 2006", "Config", "MaxPage", "1")
            Case " 5 Pages Maximum"
                SaveSetting("CallaTia.Net 2006", "Config", "MaxPage", "5")
            Case " 10 Pages Maximum"
                SaveSetting("CallaTia.Net 2006", "Config", "MaxPage", "10")
            Case " 15 Pages Maximum"
                SaveSetting("CallaTia.Net 2006", "Config", "MaxPage", "15")
        End Select
        main.CallaTiaMaxPage = CInt(GetSetting("CallaTia.Net 2006", "Config", "MaxPage", ""))
    End Sub

    ''' <summary>
    ''' Each time the box is checked, the server list is fetched again from the network.
    ''' </summary>
    Private Sub GetTrackNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetTrackNames.CheckedChanged
        If GetTrackNames.Checked = True Then
            loadAudioServers()
        Else
            AudioServers.Enabled = False
        End If
    End Sub

    Private Sub AudioServers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AudioServers.Click
        ' The list items were added in m_sites order, so the list index is also the m_sites index.
        TheAudioServer.Text = m_sites.Item(AudioServers.SelectedItems(0).Index).GetUrl()
    End Sub

End Class
