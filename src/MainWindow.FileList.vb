Imports System.Windows.Controls.Primitives
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Windows
Imports System.Runtime.InteropServices
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media.Animation
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class MainWindow
    Inherits System.Windows.Window
    Implements IOneCancer, INotifyPropertyChanged

    Private u As Double

#Region "注册软硬件框体"
    ''' <summary>
    ''' Checks the registration code the user typed against the current hardware serial number and
    ''' public key, and shows only the True or False result. It does not store the result or change
    ''' any other state.
    ''' </summary>
    Private Sub btn4RegisterSoftware_Click(sender As Object, e As RoutedEventArgs) Handles btn4RegisterSoftware.Click
        Dim jieguo As Boolean
        jieguo = CryptoMachine.VerifyRegistrationCode(Me.VPublicKey, Me.VHardwareSerialNumber, Me.VTheInputRegistrationCode)
        MsgBox("注册码正确=" & jieguo.ToString)
    End Sub

    Private Sub btn4SystemSetting_Click(sender As Object, e As RoutedEventArgs) Handles btn4SystemSetting.Click
        ' Flipping IsChecked raises the toggle's Checked or Unchecked event. For the config board,
        ' Checked refreshes the hardware serial number through tglBtn4SysConfigBoard_Checked. If
        ' IsChecked is Nothing, Not leaves it Nothing and no event is raised.
        tglBtn4SysConfigBoard.IsChecked = Not tglBtn4SysConfigBoard.IsChecked
    End Sub

    Private Sub btn4FileInfoShowBoard_Click(sender As Object, e As RoutedEventArgs) Handles btn4FileInfoShowBoard.Click
        tglBtn4FileInfo.IsChecked = Not tglBtn4FileInfo.IsChecked
    End Sub

    Private Sub tglBtn4SysConfigBoard_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4SysConfigBoard.Checked
        ' The button handler is called directly with Nothing arguments, which it never reads, so
        ' opening the config board always shows a fresh serial number.
        Btn4HardwareSerialNumber_Click(Nothing, Nothing)

    End Sub

    Private Sub Btn4HardwareSerialNumber_Click(sender As Object, e As RoutedEventArgs) Handles Btn4HardwareSerialNumber.Click
        ' The registration code and its verification both use VHardwareSerialNumber, so it must be
        ' filled before either button is used.
        Me.VHardwareSerialNumber = CryptoMachine.GetHardwareSerialNumber

    End Sub

    Private Sub Btn4LoadDeEnMachine_Click(sender As Object, e As RoutedEventArgs) Handles Btn4LoadDeEnMachine.Click
        ' The key pair is loaded from the XML text in VPrivateKey into the shared rsa provider.
        ' That provider is also used by the registration-code and key-export buttons.
        ' FromXmlString throws if the text is not valid key XML.
        rsa.FromXmlString(VPrivateKey)

    End Sub

    Private Sub Btn4NewDeEnMachine_Click(sender As Object, e As RoutedEventArgs) Handles Btn4NewDeEnMachine.Click
        ' A new provider holds a new random key pair. Codes made with the previous key no longer
        ' verify against the public key exported from this one.
        rsa = New RSACryptoServiceProvider

    End Sub

    Private Sub Btn4RegistrationCode_Click(sender As Object, e As RoutedEventArgs) Handles Btn4RegistrationCode.Click
        ' rsa must already be created or loaded, because the code is generated from its private
        ' key and the current hardware serial number.
        Me.VRegistrationCode = CryptoMachine.GenerateRegistrationCode(rsa, Me.VHardwareSerialNumber)

    End Sub

    Private Sub Btn4PublicKey_Click(sender As Object, e As RoutedEventArgs) Handles Btn4PublicKey.Click
        Me.VPublicKey = CryptoMachine.ExportPublicKey(rsa)

    End Sub

    Private Sub Btn4PrivateKey_Click(sender As Object, e As RoutedEventArgs) Handles Btn4PrivateKey.Click
        Me.VPrivateKey = CryptoMachine.ExportPrivateKey(rsa)

    End Sub

    Private Sub Btn4VerifyKeyCode_Click(sender As Object, e As RoutedEventArgs) Handles Btn4VerifyKeyCode.Click
        ' This verifies the code generated just now, not the one the user typed. That makes it a
        ' round-trip check of the current key pair and serial number.
        TxtBox4VerifyKeyCode.Text = CryptoMachine.VerifyRegistrationCode(Me.VPublicKey, Me.VHardwareSerialNumber, Me.VRegistrationCode).ToString

    End Sub

    Private Sub Button1_Click(sender As Object, e As RoutedEventArgs) Handles Button1.Click
        EnCryptoString_test()
    End Sub

    Private Sub Button2_Click(sender As Object, e As RoutedEventArgs) Handles Button2.Click
        DeCryptoString_test()
    End Sub

    Private Sub Btn4CryptoDS2File_Click(sender As Object, e As RoutedEventArgs) Handles Btn4CryptoDS2File.Click
        EnCryptoFile_test()
    End Sub

    Private Sub Btn4DeCryptoFile2DS_Click(sender As Object, e As RoutedEventArgs) Handles Btn4DeCryptoFile2DS.Click
        DeCryptoFile_test()
    End Sub

    Private Sub EnCryptoString_test()
        ' Trim(" ") strips only space characters. Tabs or line breaks in the password stay part of
        ' it.
        Dim vJiaMiMiMa As String = TxtBox4Password.Text.Trim(" ")
        ' The salt is assigned before encrypting. It stays set after this call returns, so the
        ' salt box affects this call and any later call that reads DefaultSalt.
        CryptoMachine.DefaultSalt = TxtBox4Salt.Text.Trim(" ")
        TxtBox4Encryptoed.Text = CryptoMachine.EnCryptoString2string(TxtBox4Origin.Text.Trim(" "), CryptoMachine.enumCryptoType.AES, vJiaMiMiMa)

    End Sub

    Private Sub DeCryptoString_test()
        Dim vJiMiMiMa = TxtBox4Password.Text.Trim(" ")
        CryptoMachine.DefaultSalt = TxtBox4Salt.Text.Trim(" ")
        Dim jieguo As String
        jieguo = CryptoMachine.DeCryptoString2string(TxtBox4Encryptoed.Text.Trim(" "), CryptoMachine.enumCryptoType.AES, vJiMiMiMa)
        ' An empty result is treated as a wrong password. The empty string is still written to the
        ' output box, which clears any earlier result.
        If "" = jieguo Then
            MsgBox("密码错误。")
        End If
        TxtBox4Decryptoed.Text = jieguo
    End Sub

    Private Sub EnCryptoFile_test()
        Dim vVMiMa As String
        Dim vjiamen As String
        vVMiMa = TxtBox4Password.Text.Trim(" ")
        vjiamen = TxtBox4Salt.Text.Trim(" ")
        Try
            ' Both paths are fixed names in the system folder. Encryption reads the XML
            ' configuration and writes the .dat file beside it, replacing any earlier one.
            Dim srcFile As String = 系统所在文件夹 & "\ImprinterConfig.xml"
            Dim destFile As String = 系统所在文件夹 & "\ImprinterConfig.dat"
            CryptoMachine.SubEnCryptoFile2File(srcFile, destFile, CryptoMachine.enumCryptoType.DES, vVMiMa)
        Catch ex As Exception
            ' A missing source file or any other failure is only written to the debug box; nothing
            ' is shown in a message.
            showDebug(ex.ToString)
        End Try

    End Sub

    Private Sub DeCryptoFile_test()
        Dim vVMiMa As String
        Dim vjiamen As String
        vVMiMa = TxtBox4Password.Text.Trim(" ")
        vjiamen = TxtBox4Salt.Text.Trim(" ")
        Try
            Dim baomi As String = 系统所在文件夹 & "\ImprinterConfig.dat"
            ' The decrypted output goes to a different file name, so decrypting never overwrites
            ' the original ImprinterConfig.xml.
            Dim jiemi As String = 系统所在文件夹 & "\ImprinterConfigxxx.xml"
            CryptoMachine.SubDeCryptoFile2File(baomi, jiemi, CryptoMachine.enumCryptoType.DES, vVMiMa)
        Catch ex As Exception
            showDebug(ex.ToString)
        End Try

    End Sub

#End Region


#Region "用户登陆管理|权限管理"

#End Region

#Region "业务事件"

#End Region


#Region "简单切片机|迷你打印机器部分"

    Private Sub Btn4PacketImport_Click(sender As Object, e As RoutedEventArgs) Handles Btn4PacketImport.Click
        Dim fileDlg As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        fileDlg.Title = "导入设备包"
        fileDlg.DefaultExt = "pak"
        fileDlg.FilterIndex = 1
        fileDlg.RestoreDirectory = True
        ' The dialog is configured first, but this check comes before it is shown. With no device
        ' selected, no dialog opens.
        If DataGrid4DeviceTable.SelectedItem Is Nothing Then Exit Sub
        ' SelectedItem is read late-bound by its "名称" column. That value is the key of the device
        ' in globAllCancers.
        Dim DeviceName As String = DataGrid4DeviceTable.SelectedItem("名称")
        Dim dlgResult As System.Windows.Forms.DialogResult = fileDlg.ShowDialog
        If dlgResult = System.Windows.Forms.DialogResult.OK Then
            Dim ImPortPak As String = fileDlg.FileName
            ' If the dialog is cancelled, nothing is imported and no message appears.
            ImportLanguagePacket(DeviceName, ImPortPak)
            MsgBox("import done!")

        End If
    End Sub

    Private Sub Btn4PacketOutport_Click(sender As Object, e As RoutedEventArgs) Handles Btn4PacketOutport.Click
        If DataGrid4DeviceTable.SelectedItem Is Nothing Then Exit Sub
        Dim DeviceName As String = DataGrid4DeviceTable.SelectedItem("名称")
        ' The packet is named after the device and written into the system folder. FileMode.Create
        ' replaces any packet already there.
        Dim OutPortDir = 系统所在文件夹 & "\" & DeviceName & ".pak"
        ' The Dictionary indexer throws KeyNotFoundException when the selected row's name has no
        ' device entry.
        Dim CollectedCancer As IOneCancer = globAllCancers(DeviceName)
        OutportLanguagePacket(CollectedCancer, OutPortDir)
        MsgBox("outport done!")

    End Sub

    Public Sub OutportLanguagePacket(TOneCancer As Ixroza.IOneCancer, OutPortDir As String)
        Using DSLanguagePacket As New DataSet
            ' The tables are copied because a DataTable can belong to only one DataSet at a time.
            ' Adding the device's own tables here would throw.
            Dim CmdsTBL As DataTable = TOneCancer.指令表.Copy
            Dim WordsTBL As DataTable = TOneCancer.词汇表.Copy
            DSLanguagePacket.Tables.Add(CmdsTBL)
            DSLanguagePacket.Tables.Add(WordsTBL)
            ' The table names are stored under fixed keys, so the import can locate both tables
            ' whatever they are called.
            DSLanguagePacket.ExtendedProperties.Add("指令表", CmdsTBL.TableName)
            DSLanguagePacket.ExtendedProperties.Add("词汇表", WordsTBL.TableName)
            ' With Binary remoting format, BinaryFormatter writes the DataSet in its binary form
            ' instead of as embedded XML.
            DSLanguagePacket.RemotingFormat = SerializationFormat.Binary
            '写入文件系统
            Using Out4Pak As New IO.FileStream(OutPortDir, IO.FileMode.Create)
                Dim myFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                myFormatter.Serialize(Out4Pak, DSLanguagePacket)
                Out4Pak.Close()
            End Using
            CmdsTBL.Dispose()
            WordsTBL.Dispose()

        End Using
    End Sub

    Public Sub ImportLanguagePacket(OneCancerID As String, ImPortPakDir As String)
        ' The device is looked up before the file is opened. An unknown ID therefore throws before
        ' any table is touched.
        Dim tCancer As IOneCancer = globAllCancers(OneCancerID)
        Using Import4Pak As New IO.FileStream(ImPortPakDir, IO.FileMode.Open)
            Dim myFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' The deserialized object is used as a DataSet. A file holding anything else fails at
            ' this conversion.
            Using DSLanguagePacket As DataSet = myFormatter.Deserialize(Import4Pak)
                Dim TableName4Com As String = DSLanguagePacket.ExtendedProperties("指令表")
                Dim TableName4Word As String = DSLanguagePacket.ExtendedProperties("词汇表")
                ' Both tables are cleared first, so the import replaces their contents. Merge then
                ' brings in the packet rows, and by default adds any columns the target lacks.
                tCancer.指令表.Clear()
                tCancer.词汇表.Clear()
                tCancer.指令表.Merge(DSLanguagePacket.Tables(TableName4Com))
                tCancer.词汇表.Merge(DSLanguagePacket.Tables(TableName4Word))
                ' This commits pending changes in every table of DSSystem, not only the two merged
                ' ones. Rows edited elsewhere also lose their Added or Modified state.
                DSSystem.AcceptChanges()

            End Using
        End Using
    End Sub

    Private Sub DataGrid4DeviceTable_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles DataGrid4DeviceTable.SelectionChanged
        ' During startup the handler does nothing, so filling the grid does not pick a device.
        If Not (bnlFlag4StillNotBegin) Then
            If Me.DataGrid4DeviceTable.SelectedItem Is Nothing Then
                Exit Sub
            End If
            If globAllCancers Is Nothing Then
                Exit Sub
            End If
            If 0 = globAllCancers.Count Then
                Exit Sub

            End If
            Dim strDeviceName As String
            strDeviceName = Me.DataGrid4DeviceTable.SelectedItem("名称")
            ' The row with this name is never made the picked device.
            If strDeviceName = "CondensedTimeSpaceTX" Then
                Exit Sub
            End If
            Try
                ' A name missing from globAllCancers shows the exception text and leaves
                ' GlobBlackBoxPickedNow unchanged.
                Me.GlobBlackBoxPickedNow = globAllCancers(strDeviceName)
            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try
            showDebug("")

        End If

    End Sub

    Private Sub btn4Sort_Checked(sender As Object, e As RoutedEventArgs) Handles btn4Sort.Checked, btn4Sort.Unchecked
        ' The list is cleared first, so the view always holds exactly one sort on the original
        ' file path.
        Me.FilesListView4OP.SortDescriptions.Clear()
        If btn4Sort.IsChecked Then
            Me.FilesListView4OP.SortDescriptions.Add(New System.ComponentModel.SortDescription("strOriginFilePath", System.ComponentModel.ListSortDirection.Descending))
        Else
            Me.FilesListView4OP.SortDescriptions.Add(New System.ComponentModel.SortDescription("strOriginFilePath", System.ComponentModel.ListSortDirection.Ascending))
        End If
    End Sub

    Private Sub btn4Group_Checked(sender As Object, e As RoutedEventArgs) Handles btn4Group.Checked, btn4Group.Unchecked
        Me.FilesListView4OP.GroupDescriptions.Clear()
        If btn4Group.IsChecked Then
            ' Grouping by FEnumFileType puts each file type under its own header. Unchecking
            ' clears the groups again.
            Me.FilesListView4OP.GroupDescriptions.Add(New PropertyGroupDescription("FEnumFileType"))
        Else
            Me.FilesListView4OP.GroupDescriptions.Clear()

        End If
    End Sub

    Private Sub Tbtn_gif_Checked(sender As Object, e As RoutedEventArgs) Handles Tbtn_gif.Checked, Tbtn_gif.Unchecked, Tbtn_SinglePic.Checked, Tbtn_SinglePic.Unchecked, Tbtn_Video.Checked, Tbtn_Video.Unchecked, Tbtn_Audio.Checked, Tbtn_Audio.Unchecked, Tbtn_Document.Checked, Tbtn_Document.Unchecked, Tbtn_Others.Checked, Tbtn_Others.Unchecked
        '被过滤掉了的类型刷新后不再显示。
        Me.FilesListView4OP.Refresh()
    End Sub

    ''' <summary>
    ''' The visibility of each item follows the toggle of its file type. Any type other than the
    ''' five named ones uses the Others toggle. The item must be a clsFileThumbnailInfo, or the
    ''' CType throws.
    ''' </summary>
    Private Function IsShowingFile4Filter(TFileItem) As Boolean
        Dim bnlIsShowing As Boolean = False
        Select Case CType(TFileItem, clsFileThumbnailInfo).FEnumFileType
            Case EnumTFileType.TGif
                bnlIsShowing = Me.VCGifIsChecked

            Case EnumTFileType.TPic
                bnlIsShowing = Me.VCPicIsChecked
            Case EnumTFileType.TVideo
                bnlIsShowing = Me.VCVideoIsChecked
            Case EnumTFileType.TAudio
                bnlIsShowing = Me.VCAudioIsChecked
            Case EnumTFileType.TDoc
                bnlIsShowing = Me.VCDocIsChecked
            Case Else
                bnlIsShowing = Me.VCOthersIsChecked
        End Select

        Return bnlIsShowing
    End Function

    Private Sub chk4Output2Screen_Checked(sender As Object, e As RoutedEventArgs)
        Dim PortNmae As String
        ' The checkbox content is an XmlAttribute from the configuration. Its Value chooses which
        ' screen the current file is sent to.
        PortNmae = CType(CType(sender, CheckBox).Content, XmlAttribute).Value
        Select Case PortNmae
            Case "联合显示屏"
            Case "副显示屏"
                ' Checking a sub-screen makes it visible if it is hidden, then hands it the full
                ' path of the current file. "联合显示屏" does nothing here.
                If Not (Me.V副屏IsVisibility) Then
                    Me.V副屏IsVisibility = True
                End If
                Me.InputPort_SubScr = Me.V当前文件全路径


            Case "副显示屏II"
                If Not (Me.V副屏IIIsVisibility) Then
                    Me.V副屏IIIsVisibility = True
                End If
                Me.InputPort_SubScrII = Me.V当前文件全路径
            Case Else
        End Select
    End Sub

    Private Sub chk4Output2Screen_UnChecked(sender As Object, e As RoutedEventArgs)
        Dim PortNmae As String
        PortNmae = CType(CType(sender, CheckBox).Content, XmlAttribute).Value
        ' Unchecking has no effect for any port name, so an opened sub-screen stays open and keeps
        ' its file.
        Select Case PortNmae
            Case "联合显示屏"
            Case "副显示屏"

            Case "副显示屏II"
            Case Else
        End Select

    End Sub

    Private Sub BBtn4HalfNumberOfFileList_Click(sender As Object, e As RoutedEventArgs) Handles Btn4HalfNumberOfFileList.Click
        Dim intNewHalfNumber = Me.VCHalfNumberOfFilesInView + 1
        ' The value cycles upward by one and wraps after 16. For example, 15 becomes 16, and 16
        ' becomes 17, which is more than 16, so it becomes 6.
        If intNewHalfNumber > 16 Then
            Me.VCHalfNumberOfFilesInView = 6
        Else
            Me.VCHalfNumberOfFilesInView = intNewHalfNumber
        End If
        Me.Btn4HalfNumberOfFileList.Content = "列表可见文件的半数：" & Me.VCHalfNumberOfFilesInView

    End Sub

    Private Sub Action4NextFileInFileList()
        '如果是帧浏览模式，选择文件在GIF帧间切换，否则聚焦到下一个文件[并滚动列表]
        If Me.VCFrameViewIsChecked And Me.V当前文件是GIF And 0 = Me.VCFileViewModeIsChecked Then
            ' Frames are stepped one at a time and wrap to frame 0. With 5 frames, index 4 becomes
            ' 5, which is more than 4, so the selection goes to 0.
            Dim intNewIndex = Me.ListBox4GifFlames.SelectedIndex + 1
            Me.ListBox4GifFlames.SelectedIndex = IIf(intNewIndex > Me.ListBox4GifFlames.Items.Count - 1, 0, intNewIndex)
            Me.ListBox4GifFlames.ScrollIntoView(Me.ListBox4GifFlames.SelectedItem)
        Else
            ' Moving past the last item sets IsCurrentAfterLast. The next step wraps to the first
            ' item so navigation never stops.
            Me.FilesListView4OP.MoveCurrentToNext()
            If Me.FilesListView4OP.IsCurrentAfterLast Then
                Me.FilesListView4OP.MoveCurrentToFirst()
            End If
            Me.ListBox4FoldFiles.ScrollIntoView(Me.FilesListView4OP.CurrentItem)

        End If

    End Sub

    Private Sub Action4PreFileInFileList()
        If Me.VCFrameViewIsChecked And Me.V当前文件是GIF And 0 = Me.VCFileViewModeIsChecked Then
            Dim intNewIndex = Me.ListBox4GifFlames.SelectedIndex - 1
            ' Stepping back before frame 0 wraps to the last frame.
            Me.ListBox4GifFlames.SelectedIndex = IIf(intNewIndex < 0, Me.ListBox4GifFlames.Items.Count - 1, intNewIndex)
            Me.ListBox4GifFlames.ScrollIntoView(Me.ListBox4GifFlames.SelectedItem)
        Else
            ' Moving before the first item wraps to the last one, the mirror of the forward step.
            Me.FilesListView4OP.MoveCurrentToPrevious()
            If Me.FilesListView4OP.IsCurrentBeforeFirst Then
                Me.FilesListView4OP.MoveCurrentToLast()
            End If
            Me.ListBox4FoldFiles.ScrollIntoView(Me.FilesListView4OP.CurrentItem)

        End If
    End Sub

    Private Sub Action4Next3thFileInFileList()
        '如果是帧浏览模式，选择文件在GIF帧间起止切换，否则聚焦到正向第三个文件[并滚动列表]
        Dim tTemp As Integer
        If Me.VCFrameViewIsChecked And Me.V当前文件是GIF Then
            ' Unlike the single step, this branch does not check the file view mode. It jumps by
            ' VCFileNumber4View frames and returns to frame 0 when fewer than that many remain.
            tTemp = Me.ListBox4GifFlames.SelectedIndex + Me.VCFileNumber4View
            Me.ListBox4GifFlames.SelectedIndex = IIf(tTemp > Me.ListBox4GifFlames.Items.Count - Me.VCFileNumber4View, 0, tTemp)

            Me.ListBox4GifFlames.ScrollIntoView(Me.ListBox4GifFlames.SelectedItem)
        Else
            ' The jump is VCFileNumber4View items. For example, with 20 items, a step of 6 and
            ' position 8, tTemp is 14, which is not more than 20 - 6, so the view moves to item
            ' 14. From position 10, tTemp would be 16, so it goes back to item 0.
            tTemp = Me.FilesListView4OP.CurrentPosition + Me.VCFileNumber4View
            Me.FilesListView4OP.MoveCurrentToPosition(IIf(tTemp > Me.FilesListView4OP.Count - Me.VCFileNumber4View, 0, tTemp))
            ' The list scrolls half a page past the new item, so that item appears roughly
            ' centred. For example, 14 + 3 = 17 is at most 19, so item 17 is scrolled into view.
            ' Past the end, the current item is used instead.
            Dim intScrollToIndex As Integer = tTemp + Me.VCHalfNumberOfFilesInView
            If intScrollToIndex > Me.FilesListView4OP.Count - 1 Then
                intScrollToIndex = Me.FilesListView4OP.CurrentPosition

            End If
            Dim itemToShow = Me.FilesListView4OP.GetItemAt(intScrollToIndex)
            Me.ListBox4FoldFiles.ScrollIntoView(itemToShow)

        End If
    End Sub

    Private Sub Action4Pre3thFileInFileList()
        Dim tTemp As Integer
        If Me.VCFrameViewIsChecked And Me.V当前文件是GIF Then
            tTemp = Me.ListBox4GifFlames.SelectedIndex - Me.VCFileNumber4View
            Me.ListBox4GifFlames.SelectedIndex = IIf(tTemp < 0, Me.ListBox4GifFlames.Items.Count - 1, tTemp)

            Me.ListBox4GifFlames.ScrollIntoView(Me.ListBox4GifFlames.SelectedItem)
        Else
            ' Going back by VCFileNumber4View wraps to the last item when the result is negative.
            ' For example, position 2 minus 6 gives -4, so the view moves to the last item.
            tTemp = Me.FilesListView4OP.CurrentPosition - Me.VCFileNumber4View
            Me.FilesListView4OP.MoveCurrentToPosition(IIf(tTemp < 0, Me.FilesListView4OP.Count - 1, tTemp))
            ' The list scrolls half a page before the new item. For example, tTemp 4 with half 3
            ' scrolls item 1 into view. A negative index falls back to the current position.
            Dim intScrollToIndex As Integer = tTemp - Me.VCHalfNumberOfFilesInView
            If intScrollToIndex < 0 Then
                intScrollToIndex = Me.FilesListView4OP.CurrentPosition
            End If
            Dim itemToShow = Me.FilesListView4OP.GetItemAt(intScrollToIndex)
            Me.ListBox4FoldFiles.ScrollIntoView(itemToShow)

        End If
    End Sub

    Private Sub CombBox4FileInShowNumber_TextChanged(sender As Object, e As EventArgs)
        ' Changes made while the window is still starting up are ignored.
        If bnlFlag4StillNotBegin Then Exit Sub
        ' The chosen item's Tag is half the number of files the multi-file view shows.
        Me.VCFileNumber4View = 2 * CInt(CType(Me.CombBox4FileInShowNumber.SelectedItem, ComboBoxItem).Tag)
        ' The current-item handler runs again, so the display is rebuilt for the new file count.
        ListBox4FoldFiles_CurrentChanged(Nothing, Nothing)
    End Sub

    Private Sub btn4FileViewMode_Checked(sender As Object, e As RoutedEventArgs) Handles btn4FileViewMode.Checked, btn4FileViewMode.Unchecked
        ' Switching the view mode rebuilds the display for the current file through the same
        ' handler.
        ListBox4FoldFiles_CurrentChanged(Nothing, Nothing)

    End Sub

    Private Sub ListBox4FoldFiles_CurrentChanged(sender As Object, e As EventArgs)
        ' A CurrentPosition of -1 means the view has no current item, so there is nothing to show.
        If -1 <> Me.FilesListView4OP.CurrentPosition Then
            Dim TItem = Me.FilesListView4OP.CurrentItem
            If TItem IsNot Nothing Then
                Dim TFileItem As clsFileThumbnailInfo = CType(TItem, clsFileThumbnailInfo)
                ' While bnlFlag4Stop is set, the selected index is not recorded, but the file is
                ' still analysed and shown.
                If Not (Me.bnlFlag4Stop) Then
                    Me.VC当前选中索引 = Me.FilesListView4OP.CurrentPosition
                End If
                Me.TheFileNow = Nothing
                Me.TheFileNow = analyzeOneFile(TFileItem.strOriginFilePath, TFileItem.FEnumFileType)
                Me.lbl4FileInfo.DataContext = Me.TheFileNow

                ' The ports come from the user configuration. Each element carries Name and
                ' IsChecked attributes. If the node is missing, the For Each loop fails on
                ' Nothing.
                Dim xeOutputPorts As XmlElement = XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/FileListBoard/OutputPorts")
                Dim bnlInputMapping2SubScr As Boolean
                For Each xePort As XmlElement In xeOutputPorts
                    Dim PortNmae As String

                    PortNmae = xePort.GetAttribute("Name")
                    ' The attribute text is converted to Boolean by VB rules. "True" and "False"
                    ' work, and any other text throws InvalidCastException.
                    bnlInputMapping2SubScr = xePort.GetAttribute("IsChecked")

                    Select Case PortNmae
                        Case "EMainScreen"
                        Case "ESubScr"
                            ' A checked sub-screen port receives the path of every newly selected
                            ' file, so it follows the file list.
                            If bnlInputMapping2SubScr Then
                                Me.InputPort_SubScr = TFileItem.strOriginFilePath
                            End If

                        Case "ESubScrII"
                            If bnlInputMapping2SubScr Then
                                Me.InputPort_SubScrII = TFileItem.strOriginFilePath
                            End If
                        Case Else
                    End Select
                Next

                YouShouldGoToDo("Act4FileSelected2UnionScreen", TFileItem.strOriginFilePath)
                '获取ListBox.SelectedItems(0)对应的Element
                '计算裁切对象在像素中的坐标
                Me.TheFileNowFE = GetTheFileNowsViewElement()
                '如果是单一模式，不需要计算截取屏在像素中的坐标
                If Me.VCFileViewModeIsChecked Or Me.TheFileNowFE Is Nothing Then
                Else
                    ' Pixel coordinates are computed only once the element has a laid-out width,
                    ' bnlCalculateXYWH4Me allows it, and the image show mode is 1.
                    If 0D <> Me.TheFileNowFE.ActualWidth And Me.bnlCalculateXYWH4Me And 1 = Me.VCImageShowMode Then


                        '如果是平铺模式，需要计算截取屏、选择框在像素中的坐标
                        Dim Point01 = Me.Grid4ClippingScreenBoard.TranslatePoint(New Point(0, 0), Me)
                        Dim Point02 = Me.TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                        ' If either point has a NaN coordinate, the clipping values keep their
                        ' previous contents.
                        If (Double.IsNaN(Point01.X) Or Double.IsNaN(Point01.Y)) Or (Double.IsNaN(Point02.X) Or Double.IsNaN(Point02.Y)) Then
                        Else
                            Me.bnlSCDirtyFlag4code = True '不再每一步触发Eventchanged事件，搭了一个脏标记的便车，保证在code后置修改时不发生事件，避免重复写文件
                            ' The ratio is image pixels per displayed unit. For example, a
                            ' 1920-pixel image shown 480 wide at scale 2 gives 1920 / (480 * 2) =
                            ' 2. A 100-unit offset then becomes X = 200, and a width of 300
                            ' becomes 600 pixels.
                            Me.PixBuffer4W = Me.TheFileNow.pixelW / (Me.TheFileNowFE.ActualWidth * Me.V联合显示屏X缩放)
                            Me.PixBuffer4H = Me.TheFileNow.pixelH / (Me.TheFileNowFE.ActualHeight * Me.V联合显示屏Y缩放)
                            Me.V截取屏像素坐标X = (Point01.X - Point02.X) * Me.PixBuffer4W
                            Me.V截取屏像素坐标Y = (Point01.Y - Point02.Y) * Me.PixBuffer4H
                            Me.V截取屏像素W = Me.V截取屏W * Me.PixBuffer4W
                            Me.V截取屏像素H = Me.V截取屏H * Me.PixBuffer4H
                        End If
                        ' The watermark board is mapped the same way, from the same image origin
                        ' and ratio.
                        Dim Point03 = Me.HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
                        If (Double.IsNaN(Point03.X) Or Double.IsNaN(Point03.Y)) Or (Double.IsNaN(Point02.X) Or Double.IsNaN(Point02.Y)) Then
                        Else
                            Me.PixBuffer4W = Me.TheFileNow.pixelW / (Me.TheFileNowFE.ActualWidth * Me.V联合显示屏X缩放)
                            Me.PixBuffer4H = Me.TheFileNow.pixelH / (Me.TheFileNowFE.ActualHeight * Me.V联合显示屏Y缩放)
                            Me.V水印像素坐标X = (Point03.X - Point02.X) * Me.PixBuffer4W
                            Me.V水印像素坐标Y = (Point03.Y - Point02.Y) * Me.PixBuffer4H
                            Me.V水印像素W = Me.V水印W * Me.PixBuffer4W
                            Me.V水印像素H = Me.V水印H * Me.PixBuffer4H

                        End If
                        ' The selection box is mapped the same way as well.
                        Dim Point04 = Me.Grid4RegionSelected.TranslatePoint(New Point(0, 0), Me)
                        If (Double.IsNaN(Point04.X) Or Double.IsNaN(Point04.Y)) Or (Double.IsNaN(Point02.X) Or Double.IsNaN(Point02.Y)) Then
                        Else
                            Me.PixBuffer4W = Me.TheFileNow.pixelW / (Me.TheFileNowFE.ActualWidth * Me.V联合显示屏X缩放)
                            Me.PixBuffer4H = Me.TheFileNow.pixelH / (Me.TheFileNowFE.ActualHeight * Me.V联合显示屏Y缩放)
                            Me.V选择框像素X = (Point04.X - Point02.X) * Me.PixBuffer4W
                            Me.V选择框像素Y = (Point04.Y - Point02.Y) * Me.PixBuffer4H
                            Me.V选择框像素W = Me.V选择框W * Me.PixBuffer4W
                            Me.V选择框像素H = Me.V选择框H * Me.PixBuffer4H
                        End If
                    End If
                End If
                ' Before the output list changes, the output type chosen for the previous file
                ' type is saved. Returning to that type can then restore the choice.
                If Me.preFileType <> Me.TheFileNow.FEnumFileType Then
                    If Me.CboBox4CSB_OutType.SelectedValue IsNot Nothing Then
                        Me.CV截取屏OutItemString(Me.preFileType) = CType(Me.CboBox4CSB_OutType.SelectedValue, String)

                    End If

                End If
                ' Each file type gets its own list of output choices for the clipping screen.
                Select Case Me.TheFileNow.FEnumFileType
                    Case EnumTFileType.TPic
                        Me.V截取屏OutputTypes = CVList截取屏Img2Out
                    Case EnumTFileType.TGif
                        Me.V截取屏OutputTypes = CVList截取屏Gif2Out
                    Case EnumTFileType.TVideo
                        Me.V截取屏OutputTypes = CVList截取屏Video2Out
                    Case EnumTFileType.TAudio
                        Me.V截取屏OutputTypes = CVList截取屏Audio2Out
                    Case EnumTFileType.TDoc
                        Me.V截取屏OutputTypes = CVList截取屏Txt2Out
                    Case EnumTFileType.TOthers
                        Me.V截取屏OutputTypes = CVList截取屏Other2Out
                End Select
                Me.CboBox4CSB_OutType.ItemsSource = Me.V截取屏OutputTypes
                ' When the type has changed, the saved choice for the new type is restored. If
                ' nothing has been saved yet, the first entry is selected.
                If Me.preFileType <> Me.TheFileNow.FEnumFileType Then
                    Dim MyType As String = CV截取屏OutItemString(Me.TheFileNow.FEnumFileType)
                    If "" = MyType Then
                        Me.CboBox4CSB_OutType.SelectedIndex = 0
                    Else
                        Me.CboBox4CSB_OutType.SelectedItem = MyType
                    End If
                End If
                ' preFileType is updated last, so both comparisons above still see the type of the
                ' previously shown file.
                Me.preFileType = Me.TheFileNow.FEnumFileType

            End If
        End If

    End Sub


#End Region
#Region "调试接口"

#End Region
End Class
