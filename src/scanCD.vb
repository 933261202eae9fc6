' Catalogues the disc in a chosen CD drive. When the dialog is first shown, initdrives lists the
' CD drives and keeps the drives array for later use. A scan first checks the saved catalogues for
' the same disc, then picks a new GUID file name or reuses the matching one, and asks freedb for
' track names when the disc is audio. It then writes an XML catalogue with a CDVolume element and
' one FileInfo element per file, saving GIF thumbnails of images along the way. Finally it builds
' and saves the folder tree and replaces the plain XML with a Deflate-compressed copy under the
' same .CDX name.
Imports System.Xml
Public Class scanCD
    ''' <summary>
    ''' Shared loop variable for the For Each loops in initdrives, StartScan_Click and
    ''' checkIfDuplicateCd. After an Exit For it still holds the matched drive, which the code after
    ''' each loop reads.
    ''' </summary>
    Dim drive As System.IO.DriveInfo
    ''' <summary>
    ''' Filled only by initdrives, so StartScan_Click and checkIfDuplicateCd rely on it having run
    ''' first, which scanCD_Shown makes sure of.
    ''' </summary>
    Dim drives() As System.IO.DriveInfo
    ''' <summary>
    ''' Holds the catalogue name: either a new "&lt;guid&gt;.CDX" or, when an earlier scan is
    ''' updated, that scan's existing name. It is public so the caller can read it after an OK
    ''' result.
    ''' </summary>
    Public CallaTiaFilename As String
    Private Sub StartScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartScan.Click
        ' Both buttons are turned off because the DoEvents calls below let clicks through while
        ' the scan runs.
        StartScan.Enabled = False
        Cancel.Enabled = False
        status1.Text = "Working"

        Dim bIsAudio As Boolean
        Dim myDrive As Ripper.CDDrive
        Dim myCd As Freedb.CDEntry
        Dim cdId As String
        Dim drivenum As Short
        Dim zipStream As System.IO.Compression.DeflateStream

        Dim dupeFilename As String = ""
        ' Returns "" when no saved catalogue matches this disc, "ERROR_X" when the drive can't be
        ' read, or else the file name of the matching catalogue.
        dupeFilename = checkIfDuplicateCd()


        ' checkIfDuplicateCd returns "ERROR_X" when the selected drive's volume label cannot be
        ' read or no drive position matches, so nothing is scanned or written, and the dialog can
        ' be used again.
        If dupeFilename = "ERROR_X" Then
            MsgBox("Unable to read the CD in the selected drive. Please check the drive and try again.")
            StartScan.Enabled = True
            Cancel.Enabled = True
            Exit Sub
        End If
        System.Windows.Forms.Application.DoEvents()

        Dim xmlExists As Boolean

        Dim thisFileInfo As System.IO.FileInfo
        Dim result As Freedb.QueryResult
        Dim xmlWriter As XmlTextWriter
        Dim totalfilesize As Long
        ' The search is rooted at the first two characters of the list entry, so "E: MYDISC" gives
        ' "E:\".
        Dim CDScanner As New FileSearch(New System.IO.DirectoryInfo(Strings.Left(Me.Drivelist.SelectedItem, 2) + "\"), "*.*", "*")

        '------------------------------------------------------------------CD Volume Information  
        status.Text = "Initializing Scan...Please wait"
        System.Windows.Forms.Application.DoEvents()


        CDScanner.totalFolders = 0

        CDScanner.Search(Nothing, Nothing, Nothing)
        System.Windows.Forms.Application.DoEvents()

        Dim fileCount As Long


        Dim cdGuid As Guid = Guid.NewGuid()
        cdId = cdGuid.ToString
        xmlExists = False
        ' Keeps drawing GUIDs until no file with that name exists. FileOpen for input throws on a
        ' missing file, the Catch sets the flag to False and the loop ends, and Finally releases
        ' file number 1 on either path.
        Do
            cdGuid = Guid.NewGuid()
            cdId = cdGuid.ToString
            CallaTiaFilename = cdId & ".CDX"
            Try
                FileOpen(1, main.CallaTiaPath & "\CDXML\" + CallaTiaFilename, OpenMode.Input)

                xmlExists = True
            Catch
                xmlExists = False

            Finally
                FileClose(1)
            End Try

        Loop While xmlExists = True


        ' On No the dialog still closes with OK but writes nothing. On Yes the old name is reused
        ' and cdId is the part before the first dot ("abc.CDX" gives "abc"), so the thumbnail
        ' folder and the .CDT file overwrite the earlier scan's.
        If dupeFilename <> "" Then


            If MsgBox("This CD has already been scanned, do you want to update the existing scan?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                System.Windows.Forms.Application.DoEvents()
                StartScan.Enabled = True
                Cancel.Enabled = True
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            Else
                CallaTiaFilename = dupeFilename
                cdId = Strings.Left(CallaTiaFilename, InStr(CallaTiaFilename, ".") - 1)

            End If
        End If

        bIsAudio = False
        '--> Get Audio Track Name
        myCd = Nothing
        result = Nothing

        myDrive = New Ripper.CDDrive()
        ' Track names are looked up only when the preference is on and the DriveTypes entry at the
        ' selected index says "Audio CD"; DriveTypes runs parallel to Drivelist by index.
        If Preferences.GetTrackNames.Checked Then

            If DriveTypes.Items(Drivelist.SelectedIndex).ToString = "Audio CD" Then
                Dim freedbClient As New Freedb.FreedbHelper
                freedbClient.UserName = "CallaTia2006"
                freedbClient.Hostname = "CallaTia2006"
                freedbClient.ClientName = "CallaTia2006"
                freedbClient.Version = "1.0"
                freedbClient.SetDefaultSiteAddress(Preferences.TheAudioServer.Text)
                ' The drive is opened by its letter alone. If that fails, or if any later step
                ' fails, the jump leaves bIsAudio False, so files are named from the disc instead
                ' of from track titles.
                If myDrive.Open(Strings.Left(Drivelist.SelectedItem, 1)) = False Then
                    bIsAudio = False
                    GoTo GetAudioCDNameError
                End If
                ' This is the same lock, refresh and unlock sequence that getAudioVolume and
                ' checkIfDuplicateCd run before reading the CDDB query.
                myDrive.LockCD()
                myDrive.Refresh()
                myDrive.UnLockCD()
                Dim cddbQuery As String
                cddbQuery = ""
                Try
                    cddbQuery = myDrive.GetCDDBQuery
                Catch ex As Exception
                    bIsAudio = False
                    GoTo GetAudioCDNameError
                End Try


                Dim collection As New Freedb.QueryResultCollection()
                Dim response As String = String.Empty
                Try
                    ' Query fills result and collection through its ByRef arguments, and its
                    ' return value is the freedb response code.
                    response = freedbClient.Query(cddbQuery, result, collection)
                Catch ex As Exception
                    MessageBox.Show("Unable to retrieve Audio CD track descriptions. Please check your internet connection.")
                    GoTo GetAudioCDNameError
                End Try


                ' Only code "200" leads to a Read. The disc counts as audio only when Read has
                ' actually filled myCd.
                If response = "200" Then
                    response = freedbClient.Read(result, myCd)
                    If myCd IsNot Nothing Then bIsAudio = True

                Else
                    bIsAudio = False

                End If
GetAudioCDNameError:
                freedbClient = Nothing
            End If

        End If

        status.Text = ""
        status1.Text = "Done"
        status2.Text = "Working"

        '------------------------------------------------------------------------------------

        status.Text = "Saving CallaTia Base Data..."

        System.Windows.Forms.Application.DoEvents()

        xmlWriter = New XmlTextWriter(main.CallaTiaPath & "\CDXML\" + CallaTiaFilename, Nothing)
        ' A failed write closes the file and deletes it, so no half-written plain catalogue stays
        ' under the .CDX name.
        Try
        xmlWriter.WriteStartDocument()

        xmlWriter.WriteComment("Data Generated using CallaTia.Net Express")
        xmlWriter.WriteComment("Software available from http://www.catalog-software.example")
        xmlWriter.WriteComment("Designed and Programmed by John Doe")

        ' The layout is a CallaTia root holding CallaTiaXML (the format version) and CDVolume.
        ' CDVolume stays open until the end, so every FileInfo becomes its child, and all of its
        ' attributes have to be written before the first FileInfo starts.
        xmlWriter.WriteStartElement("CallaTia")

        xmlWriter.WriteStartElement("CallaTiaXML")
        xmlWriter.WriteString("1.01")
        xmlWriter.WriteEndElement()

        xmlWriter.WriteStartElement("CDVolume")
        Randomize()
        xmlWriter.WriteAttributeString("CDID", cdId)

        xmlWriter.WriteAttributeString("GivenDiscTitle", DiscTitle.Text)

        ' Counts only CD drives whose root ChDir accepts, starting at -1 so the first one is 0.
        ' This matches Drivelist.SelectedIndex. Example: with C: fixed and CDs D: and E:, index 1
        ' stops on E:, and the drive field is left there.
        drivenum = -1
        For Each drive In drives
            If drive.DriveType = IO.DriveType.CDRom Then
                Try

                    ChDir(drive.RootDirectory.Name)

                    drivenum = drivenum + 1

                Catch ex As Exception

                End Try



                If drivenum = Drivelist.SelectedIndex Then
                    Exit For
                End If
            End If
        Next


        xmlWriter.WriteAttributeString("VolumeLabel", drive.VolumeLabel)
        ' The Long values become plain strings. checkIfDuplicateCd later compares these exact
        ' strings with the same values read again into String variables.
        xmlWriter.WriteAttributeString("VolumeFreeSpace", drive.AvailableFreeSpace())
        xmlWriter.WriteAttributeString("VolumeSize", drive.TotalSize)

        xmlWriter.WriteAttributeString("DateGenerated", Now().ToString)
        ' The CDDB query is stored so that a later scan can recognise the same audio disc by
        ' comparing queries.
        If bIsAudio Then xmlWriter.WriteAttributeString("AudioCD", myDrive.GetCDDBQuery)
        myDrive = Nothing

        xmlWriter.WriteAttributeString("TotalFiles", CDScanner.Files.Count)
        totalfilesize = 0
        ' Used bytes are total minus free. Example: 700,000,000 total and 0 free gives 700000000,
        ' and TotalFileMB is 700. CLng rounds, so 1,600,000 gives 2, while anything up to
        ' 1,000,000 writes "0".
        Try
            totalfilesize = drive.TotalSize - drive.TotalFreeSpace
        Catch
            totalfilesize = 0
        End Try

        xmlWriter.WriteAttributeString("TotalFileBytes", totalfilesize)
        If totalfilesize > 1000000 Then
            xmlWriter.WriteAttributeString("TotalFileMB", CLng(totalfilesize / 1000000))
        Else
            xmlWriter.WriteAttributeString("TotalFileMB", "0")
        End If
        '------------------------------------------------------------------CallaTia XML Save

        '-- Make Dir
        Try
            ' The error is swallowed so that a folder which already exists, as when a scan is
            ' updated, does not stop the scan.
            MkDir(main.CallaTiaPath & "\CDXML\" & cdId)
        Catch ex As Exception

        End Try

        '--

        fileCount = 0
        ' The bar runs from 1 to the number of files found, one step per file.
        bar.Maximum = CDScanner.Files.Count


        For Each thisFileInfo In CDScanner.Files
            fileCount = fileCount + 1

            status.Text = "Saving file data... (" & fileCount & " of " & CDScanner.Files.Count & ")"
            bar.Value = fileCount
            System.Windows.Forms.Application.DoEvents()
            ' If reading DirectoryName throws, the file is skipped before its FileInfo element
            ' starts, so no element is left open.
            Try
                If thisFileInfo.DirectoryName.Length > 255 Then

                End If


            Catch ex As Exception
                GoTo contfileloop
            End Try


            xmlWriter.WriteStartElement("FileInfo")

            ' ----------Chkin
            xmlWriter.WriteStartElement("FileID")
            ' fileCount also goes up for skipped files, so FileID values start at 1 and may have
            ' gaps.
            xmlWriter.WriteString(fileCount)


            xmlWriter.WriteEndElement()
            ' ----------Path-------------

            xmlWriter.WriteStartElement("FilePath")

            ' Mid from 3 drops the drive letter and colon: "E:\PICS" gives "\PICS" and the root
            ' gives "\".
            xmlWriter.WriteString(UCase(Mid(thisFileInfo.DirectoryName, 3)))

            xmlWriter.WriteEndElement()

            '------------Name---------------

            If bIsAudio Then
                xmlWriter.WriteStartElement("FileName")
                ' On an audio disc the Nth file found gets the title of the Nth track.
                xmlWriter.WriteString(UCase(myCd.Tracks(fileCount - 1).Title))
                xmlWriter.WriteEndElement()
            Else
                xmlWriter.WriteStartElement("FileName")

                xmlWriter.WriteString(UCase(thisFileInfo.Name))

                xmlWriter.WriteEndElement()

            End If
            '-------------Size---------------
            xmlWriter.WriteStartElement("FileSize")
            Try
                ' If the length can't be read, FileSize is left as an empty element.
                xmlWriter.WriteString(thisFileInfo.Length)
            Catch ex As Exception

            End Try

            xmlWriter.WriteEndElement()
            '-------------Ext-----------------
            xmlWriter.WriteStartElement("FileExt")
            xmlWriter.WriteString(UCase(thisFileInfo.Extension))


            xmlWriter.WriteEndElement()
            '------------------Creation Time -----------
            xmlWriter.WriteStartElement("FileCreationTime")

            ' The creation time is converted to a string and any "#" is removed.
            xmlWriter.WriteString(Replace(thisFileInfo.CreationTime, "#", ""))

            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FileHits")

            xmlWriter.WriteString("0")

            xmlWriter.WriteEndElement()
            '--------------- Filter By CD (cF)---------
            xmlWriter.WriteStartElement("FilterCd")
            xmlWriter.WriteString("S")
            xmlWriter.WriteEndElement()


            '--------------------Thumbnails/Previews ---------------------
            '**********************************************************************************************
            '*** Create a Dir by the given ID- conv _ and \ psb $
            '*** Then save a resized Gif
            If isImage(thisFileInfo.Name) Then
                ' Example: E:\PICS\A.JPG gives "-PICS_callaTia_JPG-callaTia_A.gif" in the cdId folder.
                ' The drive prefix is dropped, "\" becomes "-", and the extension loses its dot.
                Dim thumbname As String = main.CallaTiaPath & "\" & "CDXML" & "\" & cdId & "\" & Replace(Mid(thisFileInfo.DirectoryName, 3), "\", "-") & "_callaTia_" & Mid(thisFileInfo.Extension, 2) & "-callaTia_" & Strings.Left(thisFileInfo.Name, InStrRev(thisFileInfo.Name, ".") - 1) & ".gif"

                ' FilePreviewCd "Y" is written only when MakeThumbnail reports success. An image
                ' whose thumbnail fails gets no FilePreviewCd element, while a non-image gets "N".
                If Thumbnails.MakeThumbnail(PictureBox1, thisFileInfo.DirectoryName & "\" & thisFileInfo.Name, thumbname) Then
                    xmlWriter.WriteStartElement("FilePreviewCd")
                    xmlWriter.WriteString("Y")
                    xmlWriter.WriteEndElement()
                End If


            Else
                xmlWriter.WriteStartElement("FilePreviewCd")
                xmlWriter.WriteString("N")
                xmlWriter.WriteEndElement()
            End If


            ' Every path that opened FileInfo reaches this close; the only skip jumps past the
            ' whole element.
            xmlWriter.WriteEndElement()   '------------end FileInfo Tag


contfileloop:
        Next

        '--------------------------------CloseMain Nodes -------------------------------

        xmlWriter.WriteEndElement()

        xmlWriter.WriteEndElement()

        '--------------End File--------------------------------------------

        xmlWriter.WriteEndDocument()

        ' The writer must be closed before the same file is read back below.
        xmlWriter.Close()
        Catch
            xmlWriter.Close()
            ' The file is closed before it is deleted, and Throw passes the error on, so none of
            ' the tree or compression steps run.
            Kill(main.CallaTiaPath & "\CDXML\" + CallaTiaFilename)
            Throw
        End Try

        status2.Text = "Done"
        status.Text = ""
        status3.Text = "Working"


        Dim xmldoc As New System.Xml.XmlDocument
        ' The plain XML is loaded again only to build the folder tree.
        xmldoc.Load(main.CallaTiaPath & "\CDXML\" + CallaTiaFilename)

        ' A cancel left over from an explore build must not cut this tree short.
        ExploreClass.cancelTree = False
        ' The flag is cleared just before BuildTree, and BuildTree gets the directory count from
        ' the file search.
        ExploreClass.BuildTree(main.Folders, xmldoc, CDScanner.Directories.Count)
        status3.Text = "Done"
        status5.Text = "Working"
        ' The tree file shares the catalogue's id: "abc.CDX" becomes "abc.CDT".
        TreeMaster.SaveTreeViewData(main.Folders, main.CallaTiaPath & "\CDXML\" & Strings.Left(CallaTiaFilename, InStr(CallaTiaFilename, ".") - 1) & ".CDT")
        status5.Text = "Done"
        status6.Text = "Working"
        System.Windows.Forms.Application.DoEvents()
        Dim dsCatalogue As New DataSet
        ' Going through the DataSet, the .CDX on disk ends up as Deflate-compressed DataSet XML,
        ' which is the form checkIfDuplicateCd decompresses.
        dsCatalogue.ReadXml(main.CallaTiaPath & "\CDXML\" + CallaTiaFilename)
        ' The extra copy is not needed for the catalogue, so a drive root that can't be written
        ' doesn't stop the scan.
        Try
            FileCopy(main.CallaTiaPath & "\CDXML\" + CallaTiaFilename, "C:\dev.xml")
        Catch
        End Try

        ' The compressed copy is written under an "ENC" name first. The plain file is deleted only
        ' after the compressed data is complete, and then the copy takes the .CDX name. With
        ' leaveOpen False, closing zipStream flushes the last compressed block and also closes the
        ' file stream.
        Dim compressedFileStream As New System.IO.FileStream(main.CallaTiaPath & "\CDXML\ENC" + CallaTiaFilename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        zipStream = New System.IO.Compression.DeflateStream(compressedFileStream, System.IO.Compression.CompressionMode.Compress, False)
        dsCatalogue.WriteXml(zipStream)
        zipStream.Close()
        compressedFileStream.Close()

        Kill(main.CallaTiaPath & "\CDXML\" & CallaTiaFilename)

        FileCopy(main.CallaTiaPath & "\CDXML\ENC" + CallaTiaFilename, main.CallaTiaPath & "\CDXML\" + CallaTiaFilename)
        Kill(main.CallaTiaPath & "\CDXML\ENC" + CallaTiaFilename)
        status6.Text = "Done"
        System.Windows.Forms.Application.DoEvents()
        StartScan.Enabled = True
        Cancel.Enabled = True
        ' OK tells the caller that CallaTiaFilename now names a finished catalogue.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' The extension is matched anywhere in the name, in any letter case, so "A.JPG.TXT" also
    ''' counts as an image.
    ''' </summary>
    Private Function isImage(ByVal filename As String)
        filename = UCase(filename)
        If InStr(filename, ".JPG") > 0 Then
            Return True
        ElseIf InStr(filename, ".GIF") > 0 Then
            Return True
        ElseIf InStr(filename, ".BMP") > 0 Then
            Return True
        ElseIf InStr(filename, ".PNG") > 0 Then
            Return True
        End If
        Return False
    End Function
    Private Sub scanCD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initialize Progress Bar
        bar.Maximum = 10
        ' Value equal to Maximum shows a full bar while idle.
        bar.Value = 10
        ' Initialize Status 
        status1.Text = "idle"
        status2.Text = "idle"
        status3.Text = "idle"
        status5.Text = "idle"
        status6.Text = "idle"
        status.Text = "idle"
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Rebuilds three lists that stay parallel by index: Drivelist shows "E: label", driveIds holds
    ''' the drive's 1-based position among all drives (not only CD drives), and DriveTypes holds
    ''' "Audio CD" or "Data CD". Example: with C: fixed and D: a CD, driveIds holds 2 for D:.
    ''' </summary>
    Sub initdrives()

        drives = System.IO.DriveInfo.GetDrives

        Me.PictureBox1.Image = Nothing

        Dim drivenum As Short
        drivenum = 0


        DiscTitle.Text = ""
        Drivelist.Items.Clear()
        driveIds.Items.Clear()
        DriveTypes.Items.Clear()
        StartScan.Enabled = True

        For Each drive In drives
            drivenum = drivenum + 1
            If drive.DriveType = IO.DriveType.CDRom Then
                ' A drive with no disc throws on VolumeLabel before Add runs, so it is not listed.
                Try

                    Drivelist.Items.Add(Strings.Left(drive.RootDirectory.Name, 1) & ": " & drive.VolumeLabel)
                    driveIds.Items.Add(drivenum)

                    ' Mid from 4 skips "E: ". A disc whose label is exactly "Audio CD" is treated
                    ' as audio, and its label is replaced by the freedb title while the "E: "
                    ' prefix is kept.
                    If Mid(Drivelist.Items(Drivelist.Items.Count - 1).ToString, 4) = "Audio CD" Then
                        DriveTypes.Items.Add("Audio CD")
                        Drivelist.Items(Drivelist.Items.Count - 1) = Strings.Left(Drivelist.Items(Drivelist.Items.Count - 1).ToString, 3) + getAudioVolume(Strings.Left(drive.RootDirectory.Name, 1))
                    Else
                        DriveTypes.Items.Add("Data CD")
                    End If


                    If Drivelist.Items.Count = 1 Then
                        DiscTitle.Text = drive.VolumeLabel
                    End If


                Catch ex As Exception

                End Try


                ' Selecting the first entry raises SelectedIndexChanged, which fills DiscTitle.
                If Drivelist.Items.Count = 1 Then
                    Drivelist.SelectedIndex = 0

                End If
            End If
        Next


        ' With no disc, StartScan is off, and that also stops Enter in DiscTitle from starting a
        ' scan.
        If Drivelist.Items.Count = 0 Then
            Me.Button5.Enabled = True
            StartScan.Enabled = False

        Else
            ' "E: MYDISC" gives "MYDISC" once the first two characters are dropped and the result
            ' is trimmed.
            DiscTitle.Text = Trim(Mid(Drivelist.SelectedItem, 3))

            DiscTitle.SelectAll()
            DiscTitle.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Returns the freedb disc title only for response "200"; otherwise it returns "Audio CD". When
    ''' the preference is off it returns "Audio CD" at once, without touching the drive or the
    ''' network. The two warning boxes only inform the user, and the lookup still goes on after
    ''' them.
    ''' </summary>
    Private Function getAudioVolume(ByVal drive As String) As String

        If Not Preferences.GetTrackNames.Checked Then
            Return "Audio CD"
        End If

        Dim myDrive As New Ripper.CDDrive
        Dim freedbClient As New Freedb.FreedbHelper
        freedbClient.UserName = "CallaTia2006"
        freedbClient.Hostname = "CallaTia2006"
        freedbClient.ClientName = "CallaTia2006"
        freedbClient.Version = "1.0"
        freedbClient.SetDefaultSiteAddress(Preferences.TheAudioServer.Text)

        If myDrive.Open(drive) = False Then
            MessageBox.Show("Unable to access CD Drive: " & drive)
        End If
        If myDrive.IsCDReady() = False Then
            MessageBox.Show("CD Drive is not ready. Please check drive:  " & drive)
        End If
        myDrive.LockCD()
        myDrive.Refresh()
        myDrive.UnLockCD()
        Dim cddbQuery As String = ""
        Try
            cddbQuery = myDrive.GetCDDBQuery
        Catch ex As Exception
            MessageBox.Show("CD Drive is not ready or cannot read cd. Details: " & ex.Message)

        End Try


        Dim result As Freedb.QueryResult = Nothing
        Dim collection As New Freedb.QueryResultCollection()
        Dim response As String = String.Empty
        Try
            response = freedbClient.Query(cddbQuery, result, collection)
        Catch ex As Exception
            'Unable to retrieve Audio CD track descriptions. Check your internet connect or freedb servers may be down.  
            Return "Audio CD"
        End Try


        ' In the CDDB protocol, 210 and 211 mean several matches or inexact ones, so no single
        ' title is picked.
        If response = "210" Or response = "211" Then
            freedbClient = Nothing
            myDrive = Nothing
            Return ("Audio CD")
        ElseIf response = "200" Then
            freedbClient = Nothing
            myDrive = Nothing
            Return (result.Title)
        Else
            freedbClient = Nothing
            myDrive = Nothing
            Return "Audio CD"

        End If

    End Function
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'Explore
        If Drivelist.SelectedItem Is Nothing Then Exit Sub
        ' Opens Explorer at the drive root, for example "E:".
        Shell("explorer " + Strings.Left(Drivelist.SelectedItem.ToString, 2), vbNormalFocus)

    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        ' Cancel leaves CallaTiaFilename as it was.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Call initdrives()
    End Sub
    ''' <summary>
    ''' Finds the selected drive again through driveIds, then decompresses and loads each saved
    ''' .CDX. For a data disc it counts matches of label, free space and size as strings, and needs
    ''' all 3. For an audio disc with track names on, an equal CDDB query alone sets the count to 3.
    ''' The first match in Dir order is returned.
    ''' </summary>
    Private Function checkIfDuplicateCd() As String
        '---This function Checks if we have a CD with the label
        Dim dupeVolumeLabel As String = ""
        Dim dupeFreeSpace As String = ""
        Dim dupeTotalSize As String = ""


        ' It starts as True so that a loop which finds no drive still ends in "ERROR_X".
        Dim errorX As Boolean = True

        Dim drivenum As Short
        drivenum = 0



        For Each drive In drives
            drivenum = drivenum + 1
            ' Both positions are 1-based over every drive, so the string in driveIds converts to
            ' this same count.
            If drivenum = driveIds.Items(Drivelist.SelectedIndex).ToString Then
                Try
                    dupeVolumeLabel = drive.VolumeLabel
                Catch
                    errorX = True
                    Exit For
                End Try
                dupeFreeSpace = drive.AvailableFreeSpace
                dupeTotalSize = drive.TotalSize
                errorX = False

                Exit For

            End If
        Next

        If errorX = False Then

            Dim xmldoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
            Dim folderFile As String
            Dim deCompStream As System.IO.Compression.DeflateStream
            Dim CallaTiaDataStream As System.IO.FileStream
            ' Dir with a pattern starts the listing and Dir() continues it, so no other Dir call
            ' may happen inside the loop.
            folderFile = Dir(main.CallaTiaPath & "\CDXML\" & "*.CDX")

            If folderFile = "" Then
                GoTo exitfunction
            Else
                Do

                    CallaTiaDataStream = New System.IO.FileStream(main.CallaTiaPath & "\CDXML\" & folderFile, IO.FileMode.Open, IO.FileAccess.Read)
                    deCompStream = New System.IO.Compression.DeflateStream(CallaTiaDataStream, System.IO.Compression.CompressionMode.Decompress, False)
                    ' A .CDX that is not a catalogue, such as one left by an aborted scan, is skipped.
                    Try
                        xmldoc.Load(deCompStream)
                    Catch
                        GoTo nextCatalogue
                    Finally
                        ' Finally closes both streams even when the Catch jumps to the next
                        ' catalogue.
                        deCompStream.Close()
                        CallaTiaDataStream.Close()
                    End Try

                    Dim xNode As System.Xml.XmlNode
                    Dim xText As String

                    xText = ""
                    Dim numberOfValues As Short = 0
                    If dupeVolumeLabel = "Audio CD" And Preferences.GetTrackNames.Checked Then

                        Dim myDrive As New Ripper.CDDrive
                        ' The drive field still holds the drive matched above, because that loop
                        ' ended with Exit For.
                        If myDrive.Open(Strings.Left(drive.RootDirectory.Name, 1)) = False Then
                            GoTo CheckDupeError
                        End If
                        myDrive.LockCD()
                        myDrive.Refresh()
                        myDrive.UnLockCD()
                        Dim cddbQuery As String
                        cddbQuery = ""
                        Try
                            Dim cdDriveAudioCdCddb As String
                            cdDriveAudioCdCddb = ""

                            ' A catalogue without an AudioCD attribute leaves xNode as Nothing,
                            ' and the exception that follows is caught as no match.
                            xNode = xmldoc.SelectSingleNode("/CallaTia/CDVolume/@AudioCD")
                            cdDriveAudioCdCddb = xNode.InnerXml

                            If myDrive.GetCDDBQuery = cdDriveAudioCdCddb Then
                                numberOfValues = 3
                            End If
                        Catch ex As Exception
                            GoTo CheckDupeError
                        End Try
CheckDupeError:
                        myDrive = Nothing
                    Else   '--<If Preferences.GetTrackNames.Checked Then
                        'Volume Label Should Match
                        xNode = xmldoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeLabel")
                        xText = xNode.InnerXml
                        If xText = dupeVolumeLabel Then
                            numberOfValues = numberOfValues + 1
                        End If
                        'FreeSpaceNode should be unique -- pointless but to make sure there is no confusion when comparing
                        xNode = xmldoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeFreeSpace")
                        xText = xNode.InnerXml
                        If xText = dupeFreeSpace Then
                            numberOfValues = numberOfValues + 1
                        End If
                        'TotalSizeShould be unique
                        xNode = xmldoc.SelectSingleNode("/CallaTia/CDVolume/@VolumeSize")
                        xText = xNode.InnerXml
                        If xText = dupeTotalSize Then
                            numberOfValues = numberOfValues + 1
                        End If
                    End If  '--> If Preferences.GetTrackNames.Checked Then
                    ' 3 means all three volume values matched, or the audio query matched.
                    If numberOfValues = 3 Then
                        Return folderFile
                    End If


nextCatalogue:
                    ' Dir() returns "" after the last file, which ends the loop.
                    folderFile = Dir()
                    deCompStream = Nothing
                    CallaTiaDataStream = Nothing

                Loop While folderFile <> ""

            End If
        Else
            Return "ERROR_X"
        End If
exitfunction:
        Return ""
    End Function

    Private Sub scanCD_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Example: with main 800 high and the dialog 300 high, Top becomes 250. The offsets come
        ' from main's size alone.
        Me.Top = main.Height / 2 - Me.Height / 2
        Me.Left = main.Width / 2 - Me.Width / 2
    End Sub
    Private Sub Drivelist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Drivelist.SelectedIndexChanged
        DiscTitle.Text = Trim(Mid(Drivelist.SelectedItem, 3))

        DiscTitle.SelectAll()
        DiscTitle.Focus()

    End Sub
    Private Sub scanCD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ' Clicking the form resets any title the user typed back to the one taken from the list
        ' entry.
        DiscTitle.Text = Trim(Mid(Drivelist.SelectedItem, 3))

        DiscTitle.SelectAll()
        DiscTitle.Focus()

    End Sub
    Private Sub scanCD_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Filling the drive lists here makes sure the drives array exists before any scan.
        initdrives()
    End Sub
    Private Sub DiscTitle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DiscTitle.KeyUp
        If e.KeyCode = Keys.Enter AndAlso StartScan.Enabled Then
            ' Enter in the title box starts the scan just like the button, and only when the
            ' button could be pressed: not while a scan runs or when no drive is listed.
            StartScan_Click(sender, e)
        End If
    End Sub
End Class
