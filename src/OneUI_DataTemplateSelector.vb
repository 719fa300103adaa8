' Defines the WPF DataTemplateSelector and value converter classes that turn bound data into
' templates, visibility values, brushes, text and images. Each selector maps an item to a resource
' key and then looks that key up. The item can be an interface's style name, an enum value, a
' file-thumbnail record's type, an XmlElement attribute or a parse-info class. Most lookups go
' through Application.Current.MainWindow.FindResource, so the main window must exist and hold
' those keys before any template is chosen. The converters are stateless. Only three of them
' implement ConvertBack: one returns a negated Boolean and two return a Double.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

''' <summary>
''' Picks a template from the item's own style name rather than from its type, so each item decides
''' its look through UIStyleName.
''' </summary>
Public Class OneUI_DataTemplateSelector
    Inherits DataTemplateSelector

    Public Property ActiveTemplate As DataTemplate

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If item Is Nothing Then
            Return Nothing
        Else
            ' The assignment converts implicitly to IOneCancer. An item of any other type raises
            ' an InvalidCastException, and nothing here catches it.
            Dim FCancer As IOneCancer = item
            Dim Key As String = FCancer.UIStyleName
            ' FindResource throws when the key is missing from the main window's resource chain.
            ' The Object it returns is narrowed to DataTemplate, so a resource of another type
            ' under that key also fails.
            Return Application.Current.MainWindow.FindResource(Key)
        End If
    End Function

End Class

''' <summary>
''' Maps a region-selection enum value to a settings panel template. Only one member of the enum
''' currently has a template.
''' </summary>
Public Class RSParaMBoardDataTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If item Is Nothing Then
            Return Nothing
        Else
            Dim FMainWindow As Window = Application.Current.MainWindow
            ' The item must be an Enum4RegionSelectedType value or something CType can turn into
            ' one. For example, a boxed mosaic value gives "RSMosaicSettingTemplate", and every
            ' other member gives Nothing, so this selector supplies no template for them.
            Select Case CType(item, Enum4RegionSelectedType)
                Case Enum4RegionSelectedType.IRSEraseWaterMark
                    Return Nothing
                Case Enum4RegionSelectedType.IRSPaintMosaic
                    Return FMainWindow.FindResource("RSMosaicSettingTemplate")
                Case Enum4RegionSelectedType.IRSTemp
                    Return Nothing
                Case Else
                    Return Nothing
            End Select
        End If
    End Function

End Class

''' <summary>
''' Chooses the list-view template for a clsFileThumbnailInfo item from its file-type field. A
''' different item type or Nothing falls through to Nothing.
''' </summary>
Public Class FileListDataTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If item IsNot Nothing AndAlso TypeOf item Is clsFileThumbnailInfo Then
            Dim NewItem As clsFileThumbnailInfo = TryCast(item, clsFileThumbnailInfo)
            Dim FMainWindow As Window = Application.Current.MainWindow
            ' Video, picture and GIF each have a dedicated key, and every other EnumTFileType
            ' value shares "NormalFileShowTemplate". A newly added file type therefore appears
            ' with the normal template until a Case is added for it.
            Select Case NewItem.FEnumFileType
                Case EnumTFileType.TVideo
                    Return FMainWindow.FindResource("VideoFileShowTemplate")
                Case EnumTFileType.TPic
                    Return FMainWindow.FindResource("PicFileShowTemplate")
                Case EnumTFileType.TGif
                    Return FMainWindow.FindResource("GifFileShowTemplate")
                Case Else
                    Return FMainWindow.FindResource("NormalFileShowTemplate")
            End Select
        End If

        Return Nothing
    End Function
End Class

''' <summary>
''' Chooses between two folder templates depending on whether the TreeViewItem is selected.
''' </summary>
Public Class Folder2OpenOrCloseSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Try
            Dim FMainWindow As Window = Application.Current.MainWindow
            Dim titemKey As String = Nothing
            ' The item itself must be a TreeViewItem. A plain data object placed in a TreeView
            ' gets Nothing. IsSelected is read only when WPF calls the selector, so a later change
            ' in selection does not by itself switch the template.
            If TypeOf item Is TreeViewItem Then
                If CType(item, TreeViewItem).IsSelected Then
                    titemKey = "Item4FolderOpenedTemplate"
                    Return FMainWindow.FindResource(titemKey)
                Else
                    titemKey = "Item4FolderClosededTemplate"
                    Return FMainWindow.FindResource(titemKey)
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class

''' <summary>
''' Supplies the drive list for a root node of a folder tree bound by name.
''' </summary>
Public Class MyComputer2DriveInfosConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Try
            ' Every string returns the same array from DriveInfo.GetDrives: the machine name, each
            ' listed literal and any other text alike. Only a value that is not a String returns
            ' Nothing. GetDrives runs again on each conversion, so drives added later appear the
            ' next time the binding refreshes.
            If TypeOf value Is String Then
                Select Case CType(value, String)
                    Case System.Environment.MachineName
                        Return System.IO.DriveInfo.GetDrives
                    Case "书签"
                        Return System.IO.DriveInfo.GetDrives
                    Case "收藏夹"
                        Return System.IO.DriveInfo.GetDrives
                    Case "网页链接"
                        Return System.IO.DriveInfo.GetDrives
                    Case Else
                        Return System.IO.DriveInfo.GetDrives
                End Select
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Expands a drive node into the folders at its root for a hierarchical tree binding.
''' </summary>
Public Class DriveInfo2DirectoryInfosConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Try
            If TypeOf value Is System.IO.DriveInfo Then
                ' GetDirectories on the root can throw, for example an IOException when the drive
                ' is not ready or an UnauthorizedAccessException. The Catch below turns any such
                ' error into Nothing, so that node simply shows no children.
                Return (TryCast(value, System.IO.DriveInfo)).RootDirectory.GetDirectories
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Expands a folder node into its immediate subfolders. It feeds the next level of the same tree
''' that the drive converter starts.
''' </summary>
Public Class DirectoryInfo2DirectoryInfosConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Try
            If TypeOf value Is System.IO.DirectoryInfo Then
                ' The array comes from GetDirectories on each conversion, so it holds only direct
                ' children, and files are never included. An access error on one folder empties
                ' only that node through the Catch.
                Return (TryCast(value, System.IO.DirectoryInfo)).GetDirectories
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Works like FileListDataTemplateSelector but uses the "4View" key set, so the same file records
''' can be shown in a second layout.
''' </summary>
Public Class FileViewModeDataTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If item IsNot Nothing AndAlso TypeOf item Is clsFileThumbnailInfo Then
            Dim NewItem As clsFileThumbnailInfo = TryCast(item, clsFileThumbnailInfo)
            Dim FMainWindow As Window = Application.Current.MainWindow
            Select Case NewItem.FEnumFileType
                Case EnumTFileType.TVideo
                    Return FMainWindow.FindResource("VideoFile4ViewShowTemplate")
                Case EnumTFileType.TPic
                    Return FMainWindow.FindResource("PicFile4ViewShowTemplate")
                Case EnumTFileType.TGif
                    Return FMainWindow.FindResource("GifFile4ViewShowTemplate")
                Case Else
                    Return FMainWindow.FindResource("NormalFile4ViewShowTemplate")
            End Select
        End If

        Return Nothing
    End Function
End Class


''' <summary>
''' Styles a task row from the Status attribute of an XML element.
''' </summary>
Public Class UITaskItem4DataTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If item Is Nothing Then
            Return Nothing
        Else
            Dim FMainWindow As Window = Application.Current.MainWindow
            Dim titemKey As String
            Try
                ' DirectCast requires an XmlElement, and any other item makes the Catch return
                ' Nothing. GetAttribute returns an empty string when the attribute is absent. The
                ' match is exact and case-sensitive, so "running" falls to Case Else.
                Dim TaskState As String = DirectCast(item, Xml.XmlElement).GetAttribute("Status")
                Select Case TaskState
                    Case "Waiting"
                        titemKey = "WaitingStyle4TaskItemTemplate"
                    Case "Running"
                        titemKey = "RunningStyle4TaskItemTemplate"
                    Case "Done"
                        titemKey = "DoneStyle4TaskItemTemplate"
                    Case "Failure"
                        titemKey = "FailureStyle4TaskItemTemplate"
                    Case Else
                        titemKey = ""
                End Select
            Catch ex As Exception
                Return Nothing
            End Try

            ' An empty key, whether from a missing or an unknown status, gives Nothing. The
            ' FindResource call below sits outside the Try, so a recognised status whose template
            ' is missing from the main window throws.
            If String.IsNullOrEmpty(titemKey) Then
                Return Nothing
            Else
                Return FMainWindow.FindResource(titemKey)
            End If
        End If
    End Function
End Class

''' <summary>
''' Reads the template key from an element's UIStyle attribute, with a default template as the
''' fallback. It uses application-level resources, not the main window's.
''' </summary>
Public Class UIXML4CaptureZoneConfigDataTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If item Is Nothing Then
            Return Nothing
        Else
            ' Lookups go through Application.Current, so these keys must be in the application's
            ' resource dictionaries or themes. Keys declared only in the main window's resources
            ' are not found here.
            Dim FApplication As Application = Application.Current
            Dim titemKey As String
            Try
                titemKey = DirectCast(item, Xml.XmlElement).GetAttribute("UIStyle")
            Catch ex As Exception
                ' A non-XmlElement item gets the default template instead of Nothing. A missing
                ' attribute, which gives an empty string, leads to the same template below. An
                ' attribute naming an absent key still throws from FindResource.
                Return FApplication.FindResource("AdjUITemplate4DefaultAdjUI")
            End Try

            If String.IsNullOrEmpty(titemKey) Then
                Return FApplication.FindResource("AdjUITemplate4DefaultAdjUI")
            Else
                Return FApplication.FindResource(titemKey)
            End If
        End If
    End Function
End Class

''' <summary>
''' Has the same fallback scheme as the capture-zone selector. It searches the main window's
''' resources and uses "DefaultXMLTemplate" as the default.
''' </summary>
Public Class UIXML4DataTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If item Is Nothing Then
            Return Nothing
        Else
            Dim FMainWindow As Window = Application.Current.MainWindow
            Dim titemKey As String
            Try
                titemKey = DirectCast(item, Xml.XmlElement).GetAttribute("UIStyle")
            Catch ex As Exception
                Return FMainWindow.FindResource("DefaultXMLTemplate")
            End Try

            If String.IsNullOrEmpty(titemKey) Then
                Return FMainWindow.FindResource("DefaultXMLTemplate")
            Else
                Return FMainWindow.FindResource(titemKey)
            End If
        End If
    End Function
End Class

''' <summary>
''' Picks a file-detail template from the runtime class of the parse-info object.
''' </summary>
Public Class FileInfoDataTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If item Is Nothing Then
            Return Nothing
        Else
            Dim FMainWindow As Window = Application.Current.MainWindow
            ' The tests run in order and the first match wins. If one of these classes derives
            ' from another, the earlier test claims it, so move a derived type's test above its
            ' base type's test. Any class not listed returns Nothing.
            If TypeOf item Is clsParseInfoOfVideo Then
                Return FMainWindow.FindResource("VideoFileInfoTemplate")
            ElseIf TypeOf item Is clsParseInfoOfAudio Then
                Return FMainWindow.FindResource("AudioFileInfoTemplate")
            ElseIf TypeOf item Is clsParseInfoOfGif Then
                Return FMainWindow.FindResource("GifFileInfoTemplate")
            ElseIf TypeOf item Is clsParseInfoOfPic Then
                Return FMainWindow.FindResource("PicFileInfoTemplate")
            ElseIf TypeOf item Is clsParseInfoOfTxt Then
                Return FMainWindow.FindResource("TxtFileInfoTemplate")
            ElseIf TypeOf item Is clsParseInfoOfDefault Then
                Return FMainWindow.FindResource("NormalFileInfoTemplate")
            Else
                Return Nothing
            End If
        End If
    End Function
End Class

Public Class visMultiVisibilityConverter

    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' And evaluates both values, not short-circuiting like AndAlso. Entries that are missing
        ' or do not convert to Boolean end in Collapsed through the catch.
        Try
            If values(0) And values(1) Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If
        Catch ex As Exception
            Return Visibility.Collapsed
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Shows the target only when both values are True. And evaluates both operands.
''' </summary>
Public Class visAnd2MultiVisibilityConverter

    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        Try
            ' Fewer than two values make the indexing throw, which gives Collapsed. Extra entries
            ' are ignored. DependencyProperty.UnsetValue in either slot also fails the Boolean
            ' operation and collapses the target.
            If values(0) And values(1) Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If
        Catch ex As Exception
            Return Visibility.Collapsed
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Shows the target when at least one of two values is True.
''' </summary>
Public Class visOR2MultiVisibilityConverter

    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        Try
            ' Or evaluates both operands, so a value that cannot be converted makes the whole test
            ' fail even if the other value is True. For example, True together with UnsetValue
            ' goes through the Catch and yields Collapsed, not Visible.
            If values(0) Or values(1) Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If
        Catch ex As Exception
            Return Visibility.Collapsed
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Takes exactly three values. The target is visible when the first two are True and the third is
''' False.
''' </summary>
Public Class visAnd3MultiVisibilityConverter

    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' A count other than three collapses the target without evaluating anything. Not binds
        ' tighter than And, so (True, True, False) gives Visible while (True, True, True) and
        ' (True, False, False) give Collapsed.
        If values.Count <> 3 Then
            Return Visibility.Collapsed
        Else
            Try
                If values(0) And values(1) And Not values(2) Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            Catch ex As Exception
                Return Visibility.Collapsed
            End Try
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' The position function through two points: values are X, X1, Y1, X2, Y2, and the result is the
''' Y of the line through (X1, Y1) and (X2, Y2) at X, rounded to a whole number.
''' </summary>
Public Class IntXi2Y4PositionFunctionPositionMultiConverter

    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        Try
            ' Each entry converts implicitly to Double, so numeric strings work and anything else
            ' throws. For example, X=5 on the line from (0,0) to (10,20) gives 10. Math.Round
            ' rounds halves to even, so 2.5 becomes 2. When X1 equals X2, the quotient is infinite
            ' or NaN, CInt throws OverflowException, and UnsetValue makes the binding use its
            ' FallbackValue.
            Dim X As Double = values(0), X1 As Double = values(1), Y1 As Double = values(2), X2 As Double = values(3), Y2 As Double = values(4)
            Return CInt(Math.Round(Y1 + (X - X1) * (Y2 - Y1) / (X2 - X1)))
        Catch ex As Exception
            Return DependencyProperty.UnsetValue
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Turns a table name into the DefaultView of that table in DSSystem, for grids bound to a name.
''' </summary>
Public Class strParameterTableName2ParDataViewConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' Or evaluates both tests, which is harmless here. Nothing and DBNull both yield Nothing
        ' before any lookup.
        If (value Is Nothing) Or (value Is DBNull.Value) Then
            Return Nothing
        Else
            Dim StrParTableName As String = value
            Dim RetDataView As DataView = Nothing
            Try
                ' Any failure in the lookup shows an empty message box and leaves RetDataView as
                ' Nothing, so the bound control receives Nothing.
                RetDataView = DSSystem.Tables(StrParTableName).DefaultView
            Catch ex As Exception
                MsgBox("")
            End Try
            Return RetDataView
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Reaches a second table through the first. The bound name selects a parameter table, and that
''' table supplies the name of the table whose view is returned.
''' </summary>
Public Class strParameterTableName2InsTBLDataViewConverter

    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If (value Is Nothing) Or (value Is DBNull.Value) Then
            Return Nothing
        Else
            Dim StrParTableName As String = value
            Dim str指令表名 As String = ""
            Dim RetDataView As DataView = Nothing
            Try
                ' getTableData receives the parameter table name and two literal column names. The
                ' string it returns is then used as the key into DSSystem.Tables, so both steps
                ' must succeed before a view is returned.
                str指令表名 = getTableData(StrParTableName, "指令表名", "数值")
                RetDataView = DSSystem.Tables(str指令表名).DefaultView
            Catch ex As Exception
                MsgBox("")
            End Try
            Return RetDataView
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Follows the same two-step lookup as the previous converter but reads a different name entry, so
''' it returns the view of another related table.
''' </summary>
Public Class strParameterTableName2WDSTBLDataViewConverter

    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If (value Is Nothing) Or (value Is DBNull.Value) Then
            Return Nothing
        Else
            Dim StrParTableName As String = value
            Dim str词汇表名 As String = ""
            Dim RetDataView As DataView = Nothing
            Try
                ' A failure in either step, in getTableData or in the table lookup, is handled
                ' alike: an empty message box, then Nothing.
                str词汇表名 = getTableData(StrParTableName, "词汇表名", "数值")
                RetDataView = DSSystem.Tables(str词汇表名).DefaultView
            Catch ex As Exception
                MsgBox("")
            End Try
            Return RetDataView
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Inverts a Boolean in both directions, so two-way bindings round-trip. CBool turns Nothing into
''' False, which gives True. Text that CBool cannot parse throws.
''' </summary>
Public Class bnlNegateConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Return Not CBool(value)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Not CBool(value)
    End Function
End Class

Public Class BooleanToCollapsedConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' The value is tested through late-bound Boolean conversion. Nothing counts as False and
        ' gives Collapsed. A value that cannot become Boolean throws, because nothing catches it
        ' here.
        If value Then
            Return Visibility.Visible
        Else
            Return Visibility.Collapsed
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Mirrors BooleanToCollapsedConverter: True hides the element and False or Nothing shows it.
''' </summary>
Public Class NegateBooleanToVisibilityConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value Then
            Return Visibility.Collapsed
        Else
            Return Visibility.Visible
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

Public Class BooleanToScrollBarVisibilityConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value Then
            ' Disabled is used rather than Hidden. Besides removing the bar, it stops the
            ' ScrollViewer from scrolling in that direction and sizes the content to the viewport.
            Return ScrollBarVisibility.Visible
        Else
            Return ScrollBarVisibility.Disabled
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

Public Class NegateBooleanToScrollBarVisibilityConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' Inverts the mapping of BooleanToScrollBarVisibilityConverter. False or Nothing gives a
        ' visible bar.
        If value Then
            Return ScrollBarVisibility.Disabled
        Else
            Return ScrollBarVisibility.Visible
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Returns color names as strings. WPF's type converters turn them into a Brush or Color when the
''' target property has that type.
''' </summary>
Public Class BooleanToFileFilterColorConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value Then
            Return "MidnightBlue"
        Else
            Return "LightSteelBlue"
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

Public Class dblFileSize2StringConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim Units As String() = New String(5) {"B", "KB", "MB", "GB", "TB", "PB"}
        ' Nothing becomes 0 through CDbl and gives " [0 B]". Negative sizes never enter the loop,
        ' so -2048 gives " [-2048 B]".
        Dim i As Int32 = 0
        Dim _base As Double = 1024.0
        Dim dblBytes As Double = CDbl(value)
        While dblBytes >= _base
            dblBytes /= _base
            i += 1
        End While
        ' Repeated division by 1024 picks the unit. For example, 1536 becomes 1.5 with i = 1 and
        ' gives " [1.5 KB]". 5368709120 becomes 5 with i = 3 and gives " [5 GB]". 1023 stays in
        ' bytes as " [1023 B]". The "0.##" pattern keeps at most two decimals and drops trailing
        ' zeros. It formats with the current culture, so the decimal separator follows the thread
        ' culture.
        Return String.Format(" [{0:0.##}", dblBytes) + " " + Units(i) + "]"
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return CDbl(value)
    End Function
End Class

''' <summary>
''' Formats a Size as bracketed width by height. For example, 1920 by 1080 gives " [1920x1080]".
''' </summary>
Public Class szeRectangle2StringConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim size As System.Windows.Size = CType(value, System.Windows.Size)
        ' The numbers use default formatting with the current culture, so a width of 12.5 appears
        ' with the culture's decimal separator. No rounding is applied.
        Return String.Format(" [{0}x{1}]", size.Width, size.Height)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return CDbl(value)
    End Function
End Class

''' <summary>
''' Returns the text the Uri was built from, not its normalised form. For a file path Uri, that is
''' the path as first given.
''' </summary>
Public Class strBaseUriConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' The value converts implicitly to Uri. Nothing then makes OriginalString throw a
        ' NullReferenceException, which reaches the binding.
        Dim newValue As Uri = value
        Dim tFileName As String = System.IO.Path.GetFileName(newValue.OriginalString)
        Return newValue.OriginalString
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Turns a Uri into a BitmapImage and falls back to glbDefaultOthersThumbUri when there is no Uri.
''' </summary>
Public Class strImagePath2ImageConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim ImagePath As Uri
        Try
            ' Only a value that is already a Uri, or Nothing, gets past this conversion. Any other
            ' type throws and returns the default thumbnail.
            ImagePath = value
        Catch ex As Exception
            Return glbDefaultOthersThumbUri
        End Try

        If ImagePath Is Nothing Then
            Return glbDefaultOthersThumbUri
        ElseIf ImagePath Is DBNull.Value Then
            Return Nothing
        Else
            ' This constructor loads at full resolution with default caching, unlike the
            ' decode-limited loader in uriUri2ImageViewConverter.
            Return New System.Windows.Media.Imaging.BitmapImage(ImagePath)
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Builds a preview bitmap from a path or Uri value. It decodes at a reduced width and falls back
''' to a default thumbnail on any error.
''' </summary>
Public Class uriUri2ImageViewConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim ImagePath As Uri
        Try
            ' The value is passed late-bound to the Uri constructor, so both a string path and a
            ' Uri are accepted. Nothing or malformed text throws and gets the default thumbnail.
            ImagePath = New Uri(value)
        Catch ex As Exception
            Return glbDefaultOthersThumbUri
        End Try

        If ImagePath Is Nothing Then
            Return glbDefaultOthersThumbUri
        Else
            Dim itemInfoBitmap As Windows.Media.Imaging.BitmapImage = Nothing
            Try
                itemInfoBitmap = New Media.Imaging.BitmapImage
                ' Properties on a BitmapImage can be set only between BeginInit and EndInit. The
                ' decode work happens at EndInit, so errors raised then, such as an unreadable
                ' file, reach the Catch.
                itemInfoBitmap.BeginInit()
                ' Setting only DecodePixelWidth keeps the aspect ratio. A 4000 by 3000 image
                ' decodes to 640 by 480, which limits memory for previews.
                itemInfoBitmap.DecodePixelWidth = 640
                ' OnLoad reads the whole image during EndInit and then releases the source, so the
                ' file is not held open after conversion.
                itemInfoBitmap.CacheOption = Media.Imaging.BitmapCacheOption.OnLoad
                itemInfoBitmap.UriSource = ImagePath
                itemInfoBitmap.EndInit()
            Catch ex As Exception
                Return glbDefaultOthersThumbUri
            End Try
            Return itemInfoBitmap
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
