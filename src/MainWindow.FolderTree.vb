' Sets up the folder-browsing side of the main window: a lookup table that maps file extensions to
' file types, a tree of the machine's drives and folders, and the list of files in the selected
' folder. Init_InSourcesTree binds the collections and the extension table, then calls
' ExpandNodeInTreeView4InSources to walk the bound tree down to the current directory. Selecting a
' drive or folder node in that tree makes InSourcesTreeViewItem_Selected reset the file lists and
' counters and queue AddFileThumbnailItem on the dispatcher. The bnlNoCrtThumbnail flag is raised
' during programmatic tree walks so that the selection handler does nothing until the walk ends. A
' second tree (treeViewDir) is built by hand through Init_DirectionaryTree, L1BuildTreeData,
' ExpandNode and DirTreeViewItem_Expanded, which loads child folders lazily behind a "*"
' placeholder, and a pair of timing helpers share the DTZero start time.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class MainWindow
    Inherits Window
    Implements INotifyPropertyChanged, IOneCancer
    ''' <summary>
    ''' Builds the default extension table from scratch, one row per extension, with the extension
    ''' text as the key and two EnumTFileType values per row; Init_InSourcesTree and
    ''' Init_DirectionaryTree call it only when DSSystem has no table named "FileExtensionsTable"
    ''' yet, so the name given here is what those checks look for.
    ''' </summary>
    Private Function BuildADefaultFileExtensionsTable() As DataTable
        Dim TFileExtenStructTable As DataTable
        TFileExtenStructTable = New DataTable("FileExtensionsTable")

        '创建列 Columns
        Dim columnT扩展名 As New DataColumn("名称", Type.GetType("System.String"))
        ' Both type columns are typed by resolving the enum from its namespace-qualified name at
        ' run time, so renaming the enum or its namespace changes what this lookup finds.
        Dim columnT用户类型 As New DataColumn("用户类型", Type.GetType("Ixroza.EnumTFileType"))
        Dim columnT系统类型 As New DataColumn("系统类型", Type.GetType("Ixroza.EnumTFileType"))

        TFileExtenStructTable.Columns.Add(columnT扩展名)
        TFileExtenStructTable.Columns.Add(columnT用户类型)
        TFileExtenStructTable.Columns.Add(columnT系统类型)

        '创建主键Key
        Dim PrimaryKeyColumns(1) As DataColumn
        PrimaryKeyColumns(0) = columnT扩展名
        ' The extension column is the primary key, so each extension can appear only once; adding
        ' a second row with the same text makes Rows.Add in CreateNewRow4FileExtensionsTable
        ' throw.
        TFileExtenStructTable.PrimaryKey = PrimaryKeyColumns

        '添加数据
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".avi", EnumTFileType.TVideo, EnumTFileType.TVideo)
        ' Every row in this video block stores TVideo in both the user and the system column.
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mpeg", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mpg", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mpe", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m1v", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m2v", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mpv2", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mp2v", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".pva", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".evo", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m2p", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ts", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".tp", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".trp", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m2t", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m2ts", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mts", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".rec", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ssif", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".vob", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ifo", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mkv", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mk3d", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".webm", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mp4", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m4v", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mp4v", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mpv4", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".hdmov", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mov", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".3gpp", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".3g2", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".3gp2", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".3gp", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".flv", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".f4v", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ogm", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ogv", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".rmvb", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".rm", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".rt", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ram", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".rpm", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".rmm", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".rp", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".smi", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".smil", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".wmv", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".asf", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".wmp", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".wm", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".smk", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".bik", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".flic", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".fli", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".flc", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dsm", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dsv", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dsa", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dss", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ivf", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".divx", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".amv", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mxf", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dv", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dav", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".swf", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dat", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".msl", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".moov", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".movie", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".qt", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dl", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".gl", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".i", EnumTFileType.TVideo, EnumTFileType.TVideo)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".iso", EnumTFileType.TVideo, EnumTFileType.TVideo)

        ' The only row whose two types differ: the user type is TGif while the system type is
        ' TVideo.
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".gif", EnumTFileType.TGif, EnumTFileType.TVideo)

        ' Picture, audio and document rows below all repeat the same type in both columns.
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".jpg", EnumTFileType.TPic, EnumTFileType.TPic)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".jpeg", EnumTFileType.TPic, EnumTFileType.TPic)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".bmp", EnumTFileType.TPic, EnumTFileType.TPic)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ico", EnumTFileType.TPic, EnumTFileType.TPic)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".tif", EnumTFileType.TPic, EnumTFileType.TPic)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".png", EnumTFileType.TPic, EnumTFileType.TPic)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".psd", EnumTFileType.TPic, EnumTFileType.TPic)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".webp", EnumTFileType.TPic, EnumTFileType.TPic)

        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".3ga", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ac3", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dts", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dtshd", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".dtsma", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".aif", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".aiff", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".aifc", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".alac", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".amr", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ape", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".apl", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".au", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".snd", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".cda", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".flac", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m4a", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m4b", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m4r", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".aac", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mid", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".midi", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".rmi", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mka", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mp3", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mpa", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mp2", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m1a", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".m2a", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mpc", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ofr", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ofs", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ogg", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".oga", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".opus", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".ra", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".tak", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".tta", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".wma", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".wav", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".wv", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".weba", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".aob", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mlp", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".thd", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".mpl", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".spx", EnumTFileType.TAudio, EnumTFileType.TAudio)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".caf", EnumTFileType.TAudio, EnumTFileType.TAudio)

        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".txt", EnumTFileType.TDoc, EnumTFileType.TDoc)
        CreateNewRow4FileExtensionsTable(TFileExtenStructTable, ".xml", EnumTFileType.TDoc, EnumTFileType.TDoc)

        ' The table is returned detached; the caller adds it to DSSystem.
        Return TFileExtenStructTable
    End Function
    ''' <summary>
    ''' Appends one row to the given table, filling the three columns by their header text, so the
    ''' column names here must match those created in BuildADefaultFileExtensionsTable exactly.
    ''' </summary>
    Public Sub CreateNewRow4FileExtensionsTable(T扩展名速查表 As DataTable,
                                               T扩展名 As String,
                                               T用户类型 As EnumTFileType,
                                               T系统类型 As EnumTFileType)

        Dim row As DataRow

        row = T扩展名速查表.NewRow()

        row("名称") = T扩展名
        row("用户类型") = T用户类型
        row("系统类型") = T系统类型

        ' With the extension column as primary key, a duplicate extension fails here and no row is
        ' added.
        T扩展名速查表.Rows.Add(row)
    End Sub
    ''' <summary>
    ''' While the lock radio button is checked, the mouse-enter event is marked handled so any other
    ''' handler for it that does not ask for handled events is skipped; an unchecked or
    ''' indeterminate (Nothing) state lets it through.
    ''' </summary>
    Private Sub Grid4ShowPC_Folds_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles Grid4ShowPC_Folds.MouseEnter
        If RadB4Locked.IsChecked Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same lock rule as MouseEnter, applied to mouse-leave.
    ''' </summary>
    Private Sub Grid4ShowPC_Folds_MouseLeave(sender As Object, e As Input.MouseEventArgs) Handles Grid4ShowPC_Folds.MouseLeave
        If RadB4Locked.IsChecked Then
            e.Handled = True
        End If
    End Sub


#Region "用于测试功能段运行时间"
    ''' <summary>
    ''' Records the current time in DTZero as the start point for a later ShowNowTimeSpan or
    ''' OverseerReportYou call and writes the message with a start marker to the debug output.
    ''' </summary>
    Private Sub ShowNowAsStartPoint(str提示信息 As String)
        DTZero = DateTime.Now

        showDebug(str提示信息 & "  计时开始t=0")

    End Sub

    ''' <summary>
    ''' 开始计算时间，到现在时段过了多少
    ''' </summary>
    ''' <param name="str提示信息"></param>
    ''' <remarks></remarks>
    Private Sub ShowNowTimeSpan(str提示信息 As String)

        ' Elapsed time is the current time minus DTZero, so a start call must come first; because
        ' both helper pairs share DTZero, starting either pair resets the other.
        Dim DT1 As DateTime
        Dim ts As TimeSpan
        DT1 = DateTime.Now
        ts = DT1.Subtract(DTZero)

        ' The milliseconds are appended straight after the message text with no separator, so
        ' callers put any spacing or unit into the message itself.
        showDebug(str提示信息 & ts.TotalMilliseconds)

    End Sub

    ''' <summary>
    ''' 监工，开始计算时间
    ''' </summary>
    ''' <param name="str提示信息"></param>
    Private Function OverseerLookAtYou(str提示信息 As String) As DateTime
        ' Same start action as ShowNowAsStartPoint, but also returns the recorded time so the
        ' caller can keep its own copy in case DTZero is reset later.
        DTZero = DateTime.Now
        showDebug(str提示信息 & " OverseerLookAt t=0")

        Return DTZero

    End Function
    ''' <summary>
    ''' 监工向你报告
    ''' </summary>
    ''' <param name="str提示信息"></param>
    ''' <returns></returns>
    Private Function OverseerReportYou(str提示信息 As String) As TimeSpan

        Dim DT1 As DateTime
        Dim ts As TimeSpan
        DT1 = DateTime.Now
        ' For example, a start at 10:00:00.000 and a report at 10:00:01.250 give a TimeSpan whose
        ' TotalMilliseconds is 1250.
        ts = DT1.Subtract(DTZero)

        showDebug(str提示信息 & ts.TotalMilliseconds)

        ' Returns the span as well as logging it, so callers can use the measured time in their
        ' own logic.
        Return ts
    End Function
#End Region

    ''' <summary>
    ''' Resets the handled flag on the preview mouse-down so the handlers that follow on the route
    ''' still run, even if an earlier one had marked the event handled.
    ''' </summary>
    Private Sub ListBoxItem4FoldFiles_PreviewMouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        e.Handled = False
    End Sub

    ''' <summary>
    ''' Starts a drag from a file item whenever the mouse moves with the left button held; the item
    ''' is kept in the draggingItem field for use during the drop.
    ''' </summary>
    Private Sub ListBoxItem4FoldFiles_MouseMove(sender As Object, e As Input.MouseEventArgs)
        If e.LeftButton = Input.MouseButtonState.Pressed Then
            '获取拖动的Item
            draggingItem = TryCast(sender, ListBoxItem)
            If draggingItem IsNot Nothing Then
                Dim strOFile As String
                ' The item's DataContext is expected to be a clsFileThumbnailInfo; its original
                ' file path is the payload of the drag.
                strOFile = CType(draggingItem.DataContext, clsFileThumbnailInfo).strOriginFilePath
                showDebug("拖动：" & strOFile)
                '开始拖放操作
                If draggingItem IsNot Nothing Then
                    ' The dragged data is the path string alone, offered with the Move effect, and
                    ' DoDragDrop returns only when the drag operation has finished.
                    System.Windows.DragDrop.DoDragDrop(draggingItem, strOFile, DragDropEffects.Move)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares the bound folder tree and file lists: creates the three observable collections,
    ''' binds the list boxes and the extension grid, puts the machine name in as the tree's single
    ''' root item, picks a valid current directory and expands the tree down to it; calling it again
    ''' replaces all the collections and views.
    ''' </summary>
    Private Sub Init_InSourcesTree()
        '初始化容器数据
        If 10 > VCCreateThumbOverTimeMS Then
            ' Any timeout below 10 ms, for example 0 or 5, is raised to 300; a value of 10 or more
            ' is kept as it is.
            VCCreateThumbOverTimeMS = 300
        End If

        '创建缩略图的数据设置
        FileThumbnailList4Display = New System.Collections.ObjectModel.ObservableCollection(Of clsFileThumbnailInfo)
        FileViewModeList4View = New System.Collections.ObjectModel.ObservableCollection(Of clsFileThumbnailInfo)
        InSourcesOfApp = New System.Collections.ObjectModel.ObservableCollection(Of Object)
        ' The file list box shows FileThumbnailList4Display through its default collection view,
        ' so filtering and current-item tracking are done on FilesListView4OP rather than on the
        ' collection.
        ListBox4FoldFiles.ItemsSource = FileThumbnailList4Display
        FilesListView4OP = System.Windows.Data.CollectionViewSource.GetDefaultView(ListBox4FoldFiles.ItemsSource)
        ' IsShowingFile4Filter decides for each item whether it is shown; items hidden by it stay
        ' in FileThumbnailList4Display.
        FilesListView4OP.Filter = AddressOf IsShowingFile4Filter
        AddHandler FilesListView4OP.CurrentChanged, AddressOf ListBox4FoldFiles_CurrentChanged

        ListBox4MultiFileShow.ItemsSource = FileViewModeList4View

        '初始化显示部分
        '设置文件夹
        Dim strC电脑名 As String
        Dim tItemNode As TreeViewItem

        '设置扩展名文件
        If Not DSSystem.Tables.Contains("FileExtensionsTable") Then
            ' The default table is built only when none is loaded yet, so a table already in
            ' DSSystem, for example one edited by the user, is kept unchanged.
            Dim mDT01 As DataTable
            mDT01 = BuildADefaultFileExtensionsTable()
            DSSystem.Tables.Add(mDT01)

            ' Both branches enable editing and adding rows in the default view, so the settings
            ' grid bound below can change the table in place.
            DSSystem.Tables("FileExtensionsTable").DefaultView.AllowEdit = True
            DSSystem.Tables("FileExtensionsTable").DefaultView.AllowNew = True
        Else
            DSSystem.Tables("FileExtensionsTable").DefaultView.AllowEdit = True
            DSSystem.Tables("FileExtensionsTable").DefaultView.AllowNew = True
        End If
        '显示到设置窗
        DataGrid4FileExtTable.ItemsSource = DSSystem.Tables("FileExtensionsTable").DefaultView

        ' The machine name is the tree's only top-level item; ExpandNodeInTreeView4InSources finds
        ' the root container by this same value.
        strC电脑名 = Environment.MachineName
        InSourcesOfApp.Add(strC电脑名)
        TreeView4InSources.ItemsSource = InSourcesOfApp
        ' Directory.Exists returns False for Nothing, so this test covers both a missing and a
        ' vanished directory; the help folder is preferred, otherwise the default folder is used,
        ' and the selected index is reset to 0 in both cases.
        If V当前目录 Is Nothing Or Not Directory.Exists(V当前目录) Then
            If Directory.Exists(默认Help目录) Then
                V当前目录 = 默认Help目录
                VC当前选中索引 = 0
            Else
                V当前目录 = 默认当前目录
                VC当前选中索引 = 0
            End If
        End If
        ' Selecting the returned node raises the tree's Selected handling, which loads that
        ' folder's files; if the path could not be matched nothing is selected and no file list is
        ' loaded.
        tItemNode = ExpandNodeInTreeView4InSources(V当前目录)
        If tItemNode IsNot Nothing Then
            tItemNode.IsSelected = True
        End If
    End Sub

    ''' <summary>
    ''' Walks the bound tree from the machine-name root down the segments of strDir, expanding each
    ''' matching node and forcing its layout so the next level's containers exist, and returns the
    ''' node of the last segment or Nothing when any segment has no match.
    ''' </summary>
    Private Function ExpandNodeInTreeView4InSources(strDir As String) As TreeViewItem
        Dim tItemNode As TreeViewItem
        Dim strC电脑名 As String
        Dim strPath() As String

        strC电脑名 = Environment.MachineName

        '从第0磁盘开始
        TreeView4InSources.UpdateLayout()
        ' Item containers only exist after layout, hence the UpdateLayout just before; if the root
        ' has still not been generated the walk cannot start.
        tItemNode = TreeView4InSources.ItemContainerGenerator.ContainerFromItem(strC电脑名)
        If tItemNode Is Nothing Then
            Return Nothing
        End If
        tItemNode.IsExpanded = True
        TreeView4InSources.UpdateLayout()
        ' Raised for the length of the walk so InSourcesTreeViewItem_Selected exits early instead
        ' of loading files for intermediate nodes.
        bnlNoCrtThumbnail = True

        ' For example "C:\Users\Ann" splits into "C:", "Users" and "Ann"; a path ending in a
        ' backslash also yields a final empty segment.
        strPath = strDir.Split("\")
        ' The first segment gets its backslash back so that "C:" becomes "C:\", which is the form
        ' DriveInfo.Name uses for a drive header.
        strPath(0) = strPath(0) & "\"

        Dim ti As TreeViewItem = Nothing
        Dim ChildOfTree As TreeViewItem = tItemNode
        Dim strHead As String = Nothing
        ' Each segment is looked up among the children of the node matched for the previous
        ' segment, starting with the machine-name root.
        For i = 0 To strPath.Length - 1
            Dim bnlMatched As Boolean = False
            For j = 0 To ChildOfTree.Items.Count - 1
                ti = ChildOfTree.ItemContainerGenerator.ContainerFromIndex(j)
                ' Headers are the bound data items themselves, so drives and folders are compared
                ' by their Name and plain strings by their own text.
                If TypeOf ti.Header Is DirectoryInfo Then
                    strHead = CType(ti.Header, DirectoryInfo).Name
                ElseIf TypeOf ti.Header Is DriveInfo Then
                    strHead = CType(ti.Header, DriveInfo).Name
                ElseIf TypeOf ti.Header Is String Then
                    strHead = ti.Header
                End If
                ' A segment matches the first child whose name equals it; that child is expanded
                ' and becomes the parent searched for the next segment.
                If strHead = strPath(i) Then
                    bnlMatched = True
                    If i = strPath.Length - 1 Or strPath.Length = 1 Then
                        '最后一个
                        bnlNoCrtThumbnail = False
                    End If
                    ti.IsExpanded = True

                    ' Forces layout so the newly expanded node generates the containers that
                    ' ContainerFromIndex reads on the next pass.
                    ti.UpdateLayout()
                    ChildOfTree = ti

                    Exit For
                End If

            Next
            ' One unmatched segment ends the walk and makes the result Nothing, even when earlier
            ' segments matched.
            If Not bnlMatched Then
                ti = Nothing
                Exit For
            End If
        Next
        ' The flag is always cleared on exit so the caller's later selection of the returned node
        ' does load files.
        bnlNoCrtThumbnail = False
        ' When every segment matched, ti is the node for strDir; otherwise it is Nothing.
        Return ti
    End Function


    ''' <summary>
    ''' Handles selection in the bound tree: resolves the selected drive or folder to a
    ''' DirectoryInfo, makes it the current directory, clears the previous file list and counters,
    ''' then queues AddFileThumbnailItem on the list box dispatcher at Background priority, so the
    ''' thumbnails are built after this handler returns and after higher-priority UI work.
    ''' </summary>
    Private Sub InSourcesTreeViewItem_Selected(sender As Object, e As RoutedEventArgs)
        '文件夹绑定的数据
        Dim itemData4D As DirectoryInfo

        Dim obj As Object
        obj = TreeView4InSources.SelectedItem
        '文件夹属性解析
        If TypeOf obj Is DriveInfo Then
            ' A drive is treated as its root directory; any other item, such as the machine-name
            ' root string, is ignored.
            itemData4D = CType(obj, DriveInfo).RootDirectory
        ElseIf TypeOf obj Is DirectoryInfo Then
            itemData4D = CType(obj, DirectoryInfo)
        Else
            Exit Sub
        End If

        ' Skips all loading while ExpandNodeInTreeView4InSources is walking the tree.
        If bnlNoCrtThumbnail Then
            Exit Sub
        End If

        V当前目录 = itemData4D.FullName
        ' The thumbnail folder is a subfolder named ThumbnailD inside the selected directory.
        strConstThumbnailPath = V当前目录 & "\ThumbnailD"
        ' Whether that folder already exists is checked once here and kept for the
        ' thumbnail-building step.
        bnlJust4SpeedInAddThumbFlod = System.IO.Directory.Exists(strConstThumbnailPath)
        '清空目录下的所有文件列表
        FileThumbnailList4Display.Clear()

        '清空显示的缩略图

        If FileListInFloder IsNot Nothing Then
            FileListInFloder.Clear()
            FileListInFloder = Nothing
        End If
        ' The folder's files are copied into a new list once; the count below comes from a second
        ' enumeration of the same folder.
        FileListInFloder = New List(Of FileInfo)(itemData4D.EnumerateFiles)
        intFlodFilesCount = itemData4D.EnumerateFiles.Count

        ' All display counters restart at zero so AddFileThumbnailItem counts the new folder's
        ' files from the first one.
        intFilesNumber4Display = 0
        intIndex4FlodFiles = 0
        '计算数量
        int动图数4Display = 0
        int图片数4Display = 0
        int视频数4Display = 0
        int音频数4Display = 0
        int文档数4Display = 0
        int其他数4Display = 0

        '遍历文件文件构建缩略图
        '文件夹下面所有支持的文件--排除"ThumbnailD"例外
        ListBox4FoldFiles.Dispatcher.BeginInvoke(New System.Action(AddressOf AddFileThumbnailItem), System.Windows.Threading.DispatcherPriority.Background, Nothing)

    End Sub
    ''' <summary>
    ''' Sets up the hand-built treeViewDir tree: makes sure a timeout and the extension table exist,
    ''' builds the drive level and expands down to the current directory or, failing that, the
    ''' user's Documents folder.
    ''' </summary>
    Private Sub Init_DirectionaryTree()
        ' Unlike Init_InSourcesTree, only an exact 0 is replaced by 300 here; a value such as 5 is
        ' kept.
        If 0 = VCCreateThumbOverTimeMS Then
            VCCreateThumbOverTimeMS = 300
        End If

        '设置扩展名文件
        If Not DSSystem.Tables.Contains("FileExtensionsTable") Then
            ' Only adds the table; editing flags and the grid binding are set by
            ' Init_InSourcesTree.
            Dim mDT01 As DataTable
            mDT01 = BuildADefaultFileExtensionsTable()
            DSSystem.Tables.Add(mDT01)
        End If
        Dim Item01 As TreeViewItem

        '设置文件夹
        Item01 = L1BuildTreeData()

        ' bnlFlag4Stop stays True only while ExpandNode runs and is cleared right after it.
        bnlFlag4Stop = True
        If V当前目录 Is Nothing Or Not Directory.Exists(V当前目录) Then
            ' The same Nothing-or-missing test as in Init_InSourcesTree, with the Documents folder
            ' as the only fallback.
            V当前目录 = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If
        ExpandNode(Item01, V当前目录)
        bnlFlag4Stop = False
    End Sub
    ''' <summary>
    ''' Creates the root node with the "RootPoint" tag that DirTreeViewItem_Expanded uses to skip
    ''' it, and one child per drive.
    ''' </summary>
    Private Function L1BuildTreeData() As TreeViewItem
        '我的电脑
        Dim myComputer As TreeViewItem
        myComputer = New TreeViewItem
        myComputer.Tag = "RootPoint"
        myComputer.Header = "wode电脑"

        ' The tree's DataContext gets its own array of drives, separate from the one used to build
        ' the nodes below.
        treeViewDir.DataContext = DriveInfo.GetDrives()
        treeViewDir.Items.Add(myComputer)

        ''''''''我的电脑 分割线''''''''''
        '获取所有驱动器的信息
        Dim myDrives() As DriveInfo = DriveInfo.GetDrives()

        For Each drive As DriveInfo In myDrives

            Dim ti As TreeViewItem = New TreeViewItem

            ti.Tag = drive

            ' Drive headers lose their trailing backslash, so "C:\" is shown as "C:", which is how
            ' ExpandNode's first path segment looks after splitting.
            ti.Header = drive.ToString.TrimEnd("\")

            ' The "*" placeholder child gives the drive an expander and marks it as not yet
            ' loaded; DirTreeViewItem_Expanded swaps it for the real folders.
            ti.Items.Add("*")

            myComputer.Items.Add(ti)

        Next

        Return myComputer

    End Function

    ''' <summary>
    ''' Expands and selects nodes of treeViewDir along the segments of strDir, keeping
    ''' bnlNoCrtThumbnail raised until it returns.
    ''' </summary>
    Private Sub ExpandNode(TreeTopNode As TreeViewItem, strDir As String)

        bnlNoCrtThumbnail = True

        Dim strPath() As String

        ' Here no backslash is added back, because drive headers were built without one:
        ' "D:\Media" gives "D:" and "Media".
        strPath = strDir.Split("\")

        ' The top node is selected and expanded first, and layout is updated so its drive children
        ' exist before the walk.
        TreeTopNode.IsSelected = True

        TreeTopNode.IsExpanded = True

        treeViewDir.UpdateLayout()

        Dim tItemNode As TreeViewItem
        Dim TreeItem As TreeViewItem
        TreeItem = TreeTopNode
        For i = 0 To strPath.Length - 1
            ' Every child is cast to TreeViewItem, so a node's "*" placeholder must already have
            ' been replaced with real TreeViewItems by its expansion before its children are
            ' searched.
            For Each tItemNode In TreeItem.Items
                ' A segment with no match leaves TreeItem unchanged, so the next segment is looked
                ' for among the same children instead of ending the walk.
                If tItemNode.Header = strPath(i) Then
                    If i = strPath.Length - 1 Or strPath.Length = 1 Then
                        '最后一个
                        bnlNoCrtThumbnail = False
                    End If

                    ' Expanding triggers the lazy loading of the node's subfolders, and selecting
                    ' it moves the selection down the path, ending on the deepest match.
                    tItemNode.IsExpanded = True
                    tItemNode.IsSelected = True

                    tItemNode.UpdateLayout()
                    TreeItem = tItemNode
                    Exit For
                End If
            Next
        Next
        ' Cleared unconditionally on exit, whether or not the full path matched.
        bnlNoCrtThumbnail = False

    End Sub

    ''' <summary>
    ''' Loads the subfolders of an expanded drive or folder node the first time it is opened; the
    ''' "*" placeholder marks a node that has not been loaded yet.
    ''' </summary>
    Private Sub DirTreeViewItem_Expanded(sender As Object, e As RoutedEventArgs)

        ' Expanded is a routed event, so the node actually expanded is taken from OriginalSource
        ' rather than from sender.
        Dim ti As TreeViewItem = e.OriginalSource

        ' Is compares references here; it matches because the tag was set from the same interned
        ' string literal in L1BuildTreeData.
        If ti.Tag Is "RootPoint" Then Exit Sub

        ' Also a reference test against the interned "*" literal; once the placeholder has been
        ' replaced, later expansions skip loading, so folders created afterwards do not appear.
        If "*" Is ti.Items(0) Then

            ti.Items.Clear()
            Dim dirInfo As DirectoryInfo = Nothing
            ' A drive tag is listed through its root directory; a tag of any other type leaves
            ' dirInfo as Nothing, and the resulting failure is swallowed by the Catch below.
            If TypeOf ti.Tag Is DriveInfo Then
                dirInfo = CType(ti.Tag, DriveInfo).RootDirectory
            ElseIf TypeOf ti.Tag Is DirectoryInfo Then
                dirInfo = ti.Tag
            End If
            ' Any exception while listing, such as a folder the process cannot read, is swallowed,
            ' leaving the node with whatever children were added before the failure.
            Try
                For Each dirItem In dirInfo.GetDirectories
                    Dim dti As New TreeViewItem
                    dti.Tag = dirItem
                    dti.Header = dirItem.ToString()
                    dti.Items.Add("*")
                    ti.Items.Add(dti)
                Next
            Catch

            End Try

        End If

        ' Expanding a node also selects it, so the selection follows the node the user opened.
        ti.IsSelected = True

    End Sub

End Class
