Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Xml
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports WPFMediaKit.DirectShow.Controls

Partial Public Class MainWindow
    Inherits Window
#Region "派生的视频效果参数"
    Public Property V截取屏FullView() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏FullView", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏FullView", "数值", value)
            NotifyPropertyChanged("V截取屏FullView")
        End Set
    End Property
    Public Property V截取屏G2V文件扩展名() As String
        Get
            Return ReadFromModel通用表("V截取屏G2V文件扩展名", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V截取屏G2V文件扩展名", "数值", value)
            NotifyPropertyChanged("V截取屏G2V文件扩展名")
        End Set
    End Property
    Public Property V截取屏坐标X() As Double
        Get
            Return ReadFromModel通用表("V截取屏坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏坐标X", "数值", value)
            NotifyPropertyChanged("V截取屏坐标X")
        End Set
    End Property
    Public Property V截取屏坐标Y() As Double
        Get
            Return ReadFromModel通用表("V截取屏坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏坐标Y", "数值", value)
            NotifyPropertyChanged("V截取屏坐标Y")
        End Set
    End Property
    Public Property V截取屏W() As Double
        Get
            Return ReadFromModel通用表("V截取屏W", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏W", "数值", value)
            NotifyPropertyChanged("V截取屏W")
        End Set
    End Property
    Public Property V截取屏H() As Double
        Get
            Return ReadFromModel通用表("V截取屏H", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏H", "数值", value)
            NotifyPropertyChanged("V截取屏H")
        End Set
    End Property
    Public Property V截取屏像素坐标X() As Double
        Get
            Return ReadFromModel通用表("V截取屏像素坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏像素坐标X", "数值", value)
            NotifyPropertyChanged("V截取屏像素坐标X")
        End Set
    End Property
    Public Property V截取屏像素坐标Y() As Double
        Get
            Return ReadFromModel通用表("V截取屏像素坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏像素坐标Y", "数值", value)
            NotifyPropertyChanged("V截取屏像素坐标Y")
        End Set
    End Property
    Public Property V截取屏像素W() As Double
        Get
            Return ReadFromModel通用表("V截取屏像素W", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏像素W", "数值", value)
            NotifyPropertyChanged("V截取屏像素W")
        End Set
    End Property
    Public Property V截取屏像素H() As Double
        Get
            Return ReadFromModel通用表("V截取屏像素H", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏像素H", "数值", value)
            NotifyPropertyChanged("V截取屏像素H")
        End Set
    End Property
    Public Property V截取屏TimeSStartPoint() As Double
        Get
            Return ReadFromModel通用表("V截取屏TimeSStartPoint", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏TimeSStartPoint", "数值", value)
            NotifyPropertyChanged("V截取屏TimeSStartPoint")
        End Set
    End Property
    Public Property V截取屏TimeSEndPoint() As Double
        Get
            Return ReadFromModel通用表("V截取屏TimeSEndPoint", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏TimeSEndPoint", "数值", value)
            NotifyPropertyChanged("V截取屏TimeSEndPoint")
        End Set
    End Property
    Public Property V截取屏TimeSLength() As Double
        Get
            Return ReadFromModel通用表("V截取屏TimeSLength", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V截取屏TimeSLength", "数值", value)
            ' The second row gets a whole number of seconds; CInt rounds half to even, so 12.5
            ' stores 12, 13.5 stores 14 and 12.4 stores 12. The V截取屏TimeSLength row keeps the
            ' unrounded value, and only this property writes both rows together.
            WriteToModel通用表("F_VDP分割定长时间", "数值", CInt(value)) '等长切割的每段秒数
            NotifyPropertyChanged("V截取屏TimeSLength")
        End Set
    End Property
    Public Property 截取长度undt() As Double
        Get
            Return ReadFromModel通用表("截取长度undt", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("截取长度undt", "数值", value)
            NotifyPropertyChanged("截取长度undt")
        End Set
    End Property
    Public Property V截取屏Status() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏Status", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏Status", "数值", value)
            NotifyPropertyChanged("V截取屏Status")
        End Set
    End Property
    Public Property V截取屏ShowIsLocked() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏ShowIsLocked", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏ShowIsLocked", "数值", value)
            NotifyPropertyChanged("V截取屏ShowIsLocked")
        End Set
    End Property
    Public Property V截取屏ShowCFGP_CtrlP() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏ShowCFGP_CtrlP", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏ShowCFGP_CtrlP", "数值", value)
            NotifyPropertyChanged("V截取屏ShowCFGP_CtrlP")
        End Set
    End Property
    Public Property V截取屏OnFullTimeLength() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏OnFullTimeLength", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏OnFullTimeLength", "数值", value)
            NotifyPropertyChanged("V截取屏OnFullTimeLength")
        End Set
    End Property
    Public Property V截取屏OnFullViewRange() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏OnFullViewRange", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏OnFullViewRange", "数值", value)
            NotifyPropertyChanged("V截取屏OnFullViewRange")
        End Set
    End Property
    Public Property V截取屏GifHighQ() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏GifHighQ", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏GifHighQ", "数值", value)
            NotifyPropertyChanged("V截取屏GifHighQ")
        End Set
    End Property
    Public Property V截取屏GifSizeDef() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏GifSizeDef", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏GifSizeDef", "数值", value)
            NotifyPropertyChanged("V截取屏GifSizeDef")
        End Set
    End Property
    Public Property V截取屏_VF4gif() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏_VF4gif", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏_VF4gif", "数值", value)
            NotifyPropertyChanged("V截取屏_VF4gif")
        End Set
    End Property
    Public Property V截取屏_CF4gif() As Boolean
        Get
            Return ReadFromModel通用表("V截取屏_CF4gif", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V截取屏_CF4gif", "数值", value)
            NotifyPropertyChanged("V截取屏_CF4gif")
        End Set
    End Property
    ''' <summary>The output folder: the 输出目录 row that the workers read.</summary>
    Public Property V截取屏SaveTo() As String
        Get
            Return ReadFromModel通用表(Cst_Parameter_输出目录, "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(Cst_Parameter_输出目录, "数值", value)
            NotifyPropertyChanged("V截取屏SaveTo")
        End Set
    End Property
    Public Property V截取屏Color4Rect() As String
        Get
            Return ReadFromModel通用表("V截取屏Color4Rect", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V截取屏Color4Rect", "数值", value)
            NotifyPropertyChanged("V截取屏Color4Rect")
        End Set
    End Property
    ''' <summary>One slot a file type (EnumTFileType), kept as one "|"-joined row.</summary>
    Public Property V截取屏OutTypeSelected() As List(Of String)
        Get
            ' The getter builds a new list on each read, so adding to or editing the returned list
            ' changes nothing stored; assign a whole list to the setter instead. For example,
            ' "gif|mp4" reads back as two items, and an empty row reads back as one empty item,
            ' not as an empty list.
            Return New List(Of String)(CStr(ReadFromModel参数属性表("V截取屏OutTypeSelected", "数值")).Split("|"c))
        End Get
        Set(ByVal value As List(Of String))
            ' Items are joined with "|" and nothing is escaped, so an item that itself holds "|"
            ' comes back as two items on the next read.
            WriteToModel参数属性表("V截取屏OutTypeSelected", "数值", String.Join("|", value))
            NotifyPropertyChanged("V截取屏OutTypeSelected")
        End Set
    End Property
    Public Property V截取屏Dash4Rect() As DoubleCollection
        Get
            Dim strDash As String = ReadFromModel通用表("V截取屏Dash4Rect", "数值")
            ' An empty or missing row gives Nothing instead of being passed to Parse.
            If String.IsNullOrEmpty(strDash) Then Return Nothing
            Return DoubleCollection.Parse(strDash)
        End Get
        Set(ByVal value As DoubleCollection)
            ' The setter calls ToString on the value, so it needs a non-null collection. Invariant
            ' culture writes decimals with "." whatever the user's locale, which is the form
            ' DoubleCollection.Parse reads back in the getter.
            WriteToModel通用表("V截取屏Dash4Rect", "数值", value.ToString(Globalization.CultureInfo.InvariantCulture))
            NotifyPropertyChanged("V截取屏Dash4Rect")
        End Set
    End Property
    Public Property V选择框X() As Double
        Get
            Return ReadFromModel通用表("V选择框X", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V选择框X", "数值", value)
            NotifyPropertyChanged("V选择框X")
        End Set
    End Property
    Public Property V选择框Y() As Double
        Get
            Return ReadFromModel通用表("V选择框Y", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V选择框Y", "数值", value)
            NotifyPropertyChanged("V选择框Y")
        End Set
    End Property
    Public Property V选择框W() As Double
        Get
            Return ReadFromModel通用表("V选择框W", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V选择框W", "数值", value)
            NotifyPropertyChanged("V选择框W")
        End Set
    End Property
    Public Property V选择框H() As Double
        Get
            Return ReadFromModel通用表("V选择框H", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V选择框H", "数值", value)
            NotifyPropertyChanged("V选择框H")
        End Set
    End Property
    Public Property V选择框像素X() As Double
        Get
            Return ReadFromModel通用表("V选择框像素X", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V选择框像素X", "数值", value)
            NotifyPropertyChanged("V选择框像素X")
        End Set
    End Property
    Public Property V选择框像素Y() As Double
        Get
            Return ReadFromModel通用表("V选择框像素Y", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V选择框像素Y", "数值", value)
            NotifyPropertyChanged("V选择框像素Y")
        End Set
    End Property
    Public Property V选择框像素W() As Double
        Get
            Return ReadFromModel通用表("V选择框像素W", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V选择框像素W", "数值", value)
            NotifyPropertyChanged("V选择框像素W")
        End Set
    End Property
    Public Property V选择框像素H() As Double
        Get
            Return ReadFromModel通用表("V选择框像素H", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V选择框像素H", "数值", value)
            NotifyPropertyChanged("V选择框像素H")
        End Set
    End Property
    Public Property V选择框IsVisibility() As Boolean
        Get
            Return ReadFromModel通用表("V选择框IsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V选择框IsVisibility", "数值", value)
            NotifyPropertyChanged("V选择框IsVisibility")
        End Set
    End Property
    Public Property V选择框ShowIsLocked() As Boolean
        Get
            Return ReadFromModel通用表("V选择框ShowIsLocked", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V选择框ShowIsLocked", "数值", value)
            NotifyPropertyChanged("V选择框ShowIsLocked")
        End Set
    End Property
    Public Property V选择框类型() As Enum4RegionSelectedType
        Get
            Return ReadFromModel通用表("V选择框类型", "数值")
        End Get
        Set(ByVal value As Enum4RegionSelectedType)
            WriteToModel通用表("V选择框类型", "数值", value)
            NotifyPropertyChanged("V选择框类型")
        End Set
    End Property
#Region "水印参数"
    Public Property V水印IsVisibility() As Boolean
        Get
            Return ReadFromModel通用表("V水印IsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            ' Showing the watermark first resets V联合显示屏旋转角度 to 0. Hiding it leaves that angle as
            ' it is.
            If value = True Then
                V联合显示屏旋转角度 = 0.0
            End If
            WriteToModel通用表("V水印IsVisibility", "数值", value)
            NotifyPropertyChanged("V水印IsVisibility")
        End Set
    End Property
    Public Property V水印SettingBoardIsVisibility() As Boolean
        Get
            Return ReadFromModel通用表("V水印SettingBoardIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表("V水印SettingBoardIsVisibility", "数值", value)
            NotifyPropertyChanged("V水印SettingBoardIsVisibility")
        End Set
    End Property
    Public Property V水印类型() As Enum4WaterMarkType
        Get
            Return ReadFromModel通用表("V水印类型", "数值")
        End Get
        Set(ByVal value As Enum4WaterMarkType)
            WriteToModel通用表("V水印类型", "数值", value)
            NotifyPropertyChanged("V水印类型")
        End Set
    End Property
    Public Property V水印Content() As String
        Get
            Return ReadFromModel通用表("V水印Content", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印Content", "数值", value)
            NotifyPropertyChanged("V水印Content")
        End Set
    End Property
    Public Property V水印ImageLogoPath() As String
        Get
            Return ReadFromModel通用表("V水印ImageLogoPath", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印ImageLogoPath", "数值", value)
            NotifyPropertyChanged("V水印ImageLogoPath")
        End Set
    End Property
    Public Property V水印FFImageLogoPath() As String
        Get
            Return ReadFromModel通用表("V水印FFImageLogoPath", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印FFImageLogoPath", "数值", value)
            NotifyPropertyChanged("V水印FFImageLogoPath")
        End Set
    End Property
    Public Property V水印TextLogoText() As String
        Get
            Return ReadFromModel通用表("V水印TextLogoText", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印TextLogoText", "数值", value)
            NotifyPropertyChanged("V水印TextLogoText")
        End Set
    End Property
    Public Property V水印VideoLogoPath() As String
        Get
            Return ReadFromModel通用表("V水印VideoLogoPath", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印VideoLogoPath", "数值", value)
            NotifyPropertyChanged("V水印VideoLogoPath")
        End Set
    End Property
    Public Property V水印坐标X() As Double
        Get
            Return ReadFromModel通用表("V水印坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印坐标X", "数值", value)
            NotifyPropertyChanged("V水印坐标X")
            ' bnlCalculateXYWH4Me gates every derived write in these setters; when it is False,
            ' only this property's own row changes and the pixel rows keep their old values.
            If bnlCalculateXYWH4Me Then
                Dim pt4Watermark As System.Windows.Point
                Dim pt4FilePlayer As System.Windows.Point
                ' The pixel X comes from where the layout has the board on screen, not from the
                ' value just stored. Both origins are translated into window coordinates, and the
                ' DIP gap between board and player is scaled by PixBuffer4W, then rounded by CInt.
                ' Example: board at 150, player at 100, PixBuffer4W 2.0 gives 100.
                pt4Watermark = Me.HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
                pt4FilePlayer = Me.TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                V水印像素坐标X = CInt((pt4Watermark.X - pt4FilePlayer.X) * PixBuffer4W)
            End If
        End Set
    End Property
    Public Property V水印坐标Y() As Double
        Get
            Return ReadFromModel通用表("V水印坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印坐标Y", "数值", value)
            NotifyPropertyChanged("V水印坐标Y")
            If bnlCalculateXYWH4Me Then
                Dim pt4Watermark As System.Windows.Point
                Dim pt4FilePlayer As System.Windows.Point
                ' Same as the X setter, on the vertical axis with PixBuffer4H: board at 80, player
                ' at 60 and PixBuffer4H 1.5 give 30.
                pt4Watermark = Me.HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
                pt4FilePlayer = Me.TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                V水印像素坐标Y = CInt((pt4Watermark.Y - pt4FilePlayer.Y) * PixBuffer4H)
            End If
        End Set
    End Property
    Public Property V水印W() As Double
        Get
            Return ReadFromModel通用表("V水印W", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印W", "数值", value)
            NotifyPropertyChanged("V水印W")
            If bnlCalculateXYWH4Me Then
                ' Pixel width is the DIP width times PixBuffer4W, rounded half to even by CInt:
                ' 120 × 1.5 stores 180, and 41 × 0.5 = 20.5 stores 20.
                V水印像素W = CInt(value * PixBuffer4W)
            End If
        End Set
    End Property
    Public Property V水印H() As Double
        Get
            Return ReadFromModel通用表("V水印H", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印H", "数值", value)
            NotifyPropertyChanged("V水印H")
            If bnlCalculateXYWH4Me Then
                ' Pixel height uses PixBuffer4H in the same way, so the two axes can carry
                ' different ratios.
                V水印像素H = CInt(value * PixBuffer4H)
            End If
        End Set
    End Property
    Public Property PixBuffer4W() As Double
        Get
            Return ReadFromModel通用表("PixBuffer4W", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("PixBuffer4W", "数值", value)
            NotifyPropertyChanged("PixBuffer4W")
            ' V水印FFFontSize stays equal to V水印FontSize × PixBuffer4W whichever of the two changes
            ' last; for example, 1.6 × 24 stores 38.4. Pixel position and size are not recomputed
            ' here and only change when their own DIP values are set again.
            V水印FFFontSize = Math.Round(value * V水印FontSize, 3)
        End Set
    End Property
    Public Property PixBuffer4H() As Double
        Get
            Return ReadFromModel通用表("PixBuffer4H", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("PixBuffer4H", "数值", value)
            NotifyPropertyChanged("PixBuffer4H")
        End Set
    End Property
   Private Sub Init4Functions()
        Dim mtbW4FFFontSize = New MultiBinding()
        mtbW4FFFontSize.Converter = New IntXi2Y4PositionFunctionPositionMultiConverter()
        mtbW4FFFontSize.Bindings.Add(New Binding(""))
        mtbW4FFFontSize.Bindings.Add(New Binding(""))
        mtbW4FFFontSize.Bindings.Add(New Binding(""))
        mtbW4FFFontSize.Bindings.Add(New Binding(""))
        mtbW4FFFontSize.Bindings.Add(New Binding(""))
    End Sub
    Public Property V水印像素坐标X() As Integer
        Get
            Return ReadFromModel通用表("V水印像素坐标X", "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表("V水印像素坐标X", "数值", value)
            NotifyPropertyChanged("V水印像素坐标X")
        End Set
    End Property
    Public Property V水印像素坐标Y() As Integer
        Get
            Return ReadFromModel通用表("V水印像素坐标Y", "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表("V水印像素坐标Y", "数值", value)
            NotifyPropertyChanged("V水印像素坐标Y")
        End Set
    End Property
    Public Property V水印像素W() As Integer
        Get
            Return ReadFromModel通用表("V水印像素W", "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表("V水印像素W", "数值", value)
            NotifyPropertyChanged("V水印像素W")
        End Set
    End Property
    Public Property V水印像素H() As Integer
        Get
            Return ReadFromModel通用表("V水印像素H", "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表("V水印像素H", "数值", value)
            NotifyPropertyChanged("V水印像素H")
        End Set
    End Property
    Public Property V水印旋转角度() As Double
        Get
            Return ReadFromModel通用表("V水印旋转角度", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印旋转角度", "数值", value)
            NotifyPropertyChanged("V水印旋转角度")
        End Set
    End Property
    Public Property V水印X缩放() As Double
        Get
            Return ReadFromModel通用表("V水印X缩放", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印X缩放", "数值", value)
            NotifyPropertyChanged("V水印X缩放")
            If bnlCalculateXYWH4Me Then
                ' The X scale multiplies the image's current ActualWidth. Assigning V水印W then
                ' chains into V水印像素W, so scale 1.5 on an 80-wide image gives W 120 and, with
                ' PixBuffer4W 1.5, pixel width 180.
                V水印W = value * Me.Img4WaterMarkA.ActualWidth
            End If
            If bnlCalculateXYWH4Me Then
                ' Text size follows the X scale only: scale 1.5 with glbFontSize4WaterMark 20 sets
                ' V水印FontSize to 30, which in turn sets V水印FFFontSize to 30 × PixBuffer4W.
                V水印FontSize = Math.Round(value * glbFontSize4WaterMark, 3)
            End If
        End Set
    End Property
    Public Property V水印Y缩放() As Double
        Get
            Return ReadFromModel通用表("V水印Y缩放", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印Y缩放", "数值", value)
            NotifyPropertyChanged("V水印Y缩放")
            If bnlCalculateXYWH4Me Then
                ' The Y scale sets the height from ActualHeight and, through V水印H, the pixel
                ' height. It leaves the font size alone.
                V水印H = value * Me.Img4WaterMarkA.ActualHeight
            End If
        End Set
    End Property
    Public Property V水印FontSize() As Double
        Get
            Return ReadFromModel通用表("V水印FontSize", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印FontSize", "数值", value)
            NotifyPropertyChanged("V水印FontSize")
            ' This completes the product that the PixBuffer4W setter also keeps: FontSize 30 with
            ' PixBuffer4W 1.5 stores 45. The result is rounded to three decimals.
            V水印FFFontSize = Math.Round(value * PixBuffer4W, 3)
        End Set
    End Property
    Public Property V水印FFFontSize() As Double
        Get
            Return ReadFromModel通用表("V水印FFFontSize", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印FFFontSize", "数值", value)
            NotifyPropertyChanged("V水印FFFontSize")
        End Set
    End Property
    Public Property V水印Scale() As Double
        Get
            Return ReadFromModel通用表("V水印Scale", "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表("V水印Scale", "数值", value)
            NotifyPropertyChanged("V水印Scale")
        End Set
    End Property
    Public Property V水印Opacity() As Double
        Get
            Return ReadFromModel通用表("V水印Opacity", "数值")
        End Get
        Set(ByVal value As Double)
            ' The row holds the opacity rounded to three decimals, so setting 0.12345 and reading
            ' it back gives 0.123.
            WriteToModel通用表("V水印Opacity", "数值", Math.Round(value, 3))
            NotifyPropertyChanged("V水印Opacity")
        End Set
    End Property
    Public Property V水印FFColor4Text() As String
        Get
            Return ReadFromModel通用表("V水印FFColor4Text", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印FFColor4Text", "数值", value)
            NotifyPropertyChanged("V水印FFColor4Text")
        End Set
    End Property
    Public Property V水印Color4Text() As String
        Get
            Return ReadFromModel通用表("V水印Color4Text", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印Color4Text", "数值", value)
            NotifyPropertyChanged("V水印Color4Text")
        End Set
    End Property
    Public Property V水印Family4Text() As String
        Get
            Return ReadFromModel通用表("V水印Family4Text", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印Family4Text", "数值", value)
            NotifyPropertyChanged("V水印Family4Text")
            Dim strTemp As String
            ' The family name is resolved to a font file path, and that path is then stored in
            ' escaped form in V水印FFFontFilePath.
            strTemp = GetFontFilePathByFontName(value)
            ' Backslashes are doubled before the colons are escaped, so the backslash added in
            ' front of ":" is not doubled again. For example, C:\Windows\Fonts\a.ttf becomes
            ' C\:\\Windows\\Fonts\\a.ttf.
            strTemp = strTemp.Replace("\", "\\")
            V水印FFFontFilePath = strTemp.Replace(":", "\:")
        End Set
    End Property
    Public Property V水印FFFontFilePath() As String
        Get
            Return ReadFromModel通用表("V水印FFFontFilePath", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印FFFontFilePath", "数值", value)
            NotifyPropertyChanged("V水印FFFontFilePath")
        End Set
    End Property
    Public Property V水印Style4Text() As String
        Get
            Return ReadFromModel通用表("V水印Style4Text", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印Style4Text", "数值", value)
            NotifyPropertyChanged("V水印Style4Text")
        End Set
    End Property
    Public Property V水印Weight4Text() As String
        Get
            Return ReadFromModel通用表("V水印Weight4Text", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表("V水印Weight4Text", "数值", value)
            NotifyPropertyChanged("V水印Weight4Text")
        End Set
    End Property
#End Region
    Public Property V画面翻转类型() As Enum4ViewFlipType
        Get
            Return ReadFromModel通用表("V画面翻转类型", "数值")
        End Get
        Set(ByVal value As Enum4ViewFlipType)
            WriteToModel通用表("V画面翻转类型", "数值", value)
            NotifyPropertyChanged("V画面翻转类型")
        End Set
    End Property
#End Region
#Region "子主体：应用笔记本1·配置汇总1"
    Private Sub InitActionDictionary()
        ' Each call starts from a new dictionary. Within this method every key is added once, so
        ' ResourceDictionary.Add, which throws on a duplicate key, does not fail here.
        Dictionary4AppNoteBook = New ResourceDictionary

        '"Act4MasterAcceptedDataMsg"
        Dim ActMasterToAcceptDataMsg As globAction4OneMsg
        ' The three message handlers are stored as globAction4OneMsg delegates; each takes the
        ' sending IOneCancer and a OneMsgEventArgs.
        ActMasterToAcceptDataMsg = AddressOf Me.Action2AcceptFFmpegCMD_DataMsg
        Dictionary4AppNoteBook.Add("Act4MasterAcceptedDataMsg", ActMasterToAcceptDataMsg)

        '"Act4MasterAcceptedErrorMsg"
        Dim ActMasterToAcceptErrorMsg As globAction4OneMsg
        ActMasterToAcceptErrorMsg = AddressOf Me.Action2AcceptFFmpegCMD_ErrorMsg
        Dictionary4AppNoteBook.Add("Act4MasterAcceptedErrorMsg", ActMasterToAcceptErrorMsg)
        '"Act4MasterAcceptedOthersMsg"
        Dim ActMasterToAcceptOthersMsg As globAction4OneMsg
        ActMasterToAcceptOthersMsg = AddressOf Me.Action2AcceptFFmpegCMD_OthersMsg
        Dictionary4AppNoteBook.Add("Act4MasterAcceptedOthersMsg", ActMasterToAcceptOthersMsg)

        '---------------------------------------------------------------------------------------------------------
        Dim ActFileSelected2UnionScreen As Action(Of String)
        ' This entry is an Action(Of String), the delegate type that the two-argument
        ' YouShouldGoToDo casts to.
        ActFileSelected2UnionScreen = AddressOf Me.Action4FileSelected2UnionScreen
        Dictionary4AppNoteBook.Add("Act4FileSelected2UnionScreen", ActFileSelected2UnionScreen)

        ' ExchangeLanguagePack returns early when asked for the code already in VApp当前语言. Forcing
        ' "zh-cn" first means a saved "en-us" is loaded, while a saved "zh-cn" (or any other code
        ' that maps to it) leads to an early return.
        Dim StrLanCode As String = Me.VApp当前语言
        Me.VApp当前语言 = "zh-cn" ' the dictionary application.xaml starts with, so a saved en-us loads
        ExchangeLanguagePack(StrLanCode)

    End Sub
    Private Sub Action2AcceptFFmpegCMD_DataMsg(ByVal Sender As IOneCancer, ByVal OneMsg As OneMsgEventArgs)
        Dim strSenderName As String
        strSenderName = Sender.显示名
        ' Debug output uses the same " ->: " prefix for data and error lines; only the task-info
        ' line tells them apart, with "D" or "E".
        showDebug(" ->: " + OneMsg.OneMsg)
        showTaskInfo("D->: " + OneMsg.OneMsg)
    End Sub
    Private Sub Action2AcceptFFmpegCMD_ErrorMsg(ByVal Sender As IOneCancer, ByVal OneMsg As OneMsgEventArgs)
        Dim strSenderName As String
        strSenderName = Sender.显示名
        showDebug(" ->: " + OneMsg.OneMsg)
        showTaskInfo("E->: " + OneMsg.OneMsg)
    End Sub
    Private Sub Action2AcceptFFmpegCMD_OthersMsg(ByVal Sender As IOneCancer, ByVal OneMsg As OneMsgEventArgs)
        Dim strSenderName As String
        strSenderName = Sender.显示名
        Dim strTmpMsg As String
        Dim MsgItem(3) As String
        strTmpMsg = OneMsg.OneMsg
        ' "Done!" goes to the debug log for every message of this kind, including those without an
        ' exit code.
        showDebug(" ->: " + "Done!")
        ' Only messages containing "ExitCode" drive the task list; any other text is ignored after
        ' the debug line.
        If strTmpMsg.Contains("ExitCode") = True Then
            '分解成内置强制任务
            MsgItem = strTmpMsg.Split("|"c)
            ' Parts 1 and 2 after splitting on "|" are read as the exit code and the instruction,
            ' so such a message needs at least three parts. Both values go into shared fields that
            ' the Checked/Unchecked handlers read later.
            strProcessExitCode = MsgItem(1)
            strProcessInstruction = MsgItem(2)
            '以正常方式处理TaskList

            If strProcessInstruction = "DoInterTaskSyn" Then
                VInterTaskCrabIsRunningTask = False
                ' The message may arrive off the UI thread. Flipping IsChecked raises Checked or
                ' Unchecked, and both are handled, so the flip works as a signal; BeginInvoke
                ' queues it on the button's dispatcher without waiting.
                If Tbtn4InterTask_OthersMsg.Dispatcher.CheckAccess() = True Then
                    Tbtn4InterTask_OthersMsg.IsChecked = Not Tbtn4InterTask_OthersMsg.IsChecked
                Else
                    Tbtn4InterTask_OthersMsg.Dispatcher.BeginInvoke(
                        Sub()
                            Tbtn4InterTask_OthersMsg.IsChecked = Not Tbtn4InterTask_OthersMsg.IsChecked
                        End Sub
                    )
                End If
            Else
                ' Only the exact string "0" counts as success. Any other exit code, such as "1" or
                ' "-1", takes the failure branch.
                If strProcessExitCode = "0" Then
                    ' The in-progress count drops by one but never below zero: a result that
                    ' arrives when the count is already 0 leaves it at 0.
                    VTaskItemsNumber2Doing = VTaskItemsNumber2Doing - 1
                    If VTaskItemsNumber2Doing < 0 Then
                        VTaskItemsNumber2Doing = 0
                    End If
                    VTaskItemsNumber4Done = VTaskItemsNumber4Done + 1
                    VTaskItemsNumber4AllHaveDone = VTaskItemsNumber4AllHaveDone + 1

                    ' The worker's Out4Processed is kept in VTaskCrabOutputObject so the success
                    ' handler can pass it on after the flip.
                    VTaskCrabOutputObject = Sender.Out4Processed
                    If Tbtn4Dealing_OthersMsg.Dispatcher.CheckAccess() = True Then
                        Tbtn4Dealing_OthersMsg.IsChecked = Not Tbtn4Dealing_OthersMsg.IsChecked
                    Else
                        Tbtn4Dealing_OthersMsg.Dispatcher.BeginInvoke(
                        Sub()
                            Tbtn4Dealing_OthersMsg.IsChecked = Not Tbtn4Dealing_OthersMsg.IsChecked
                        End Sub
                    )
                    End If
                Else
                    VTaskItemsNumber2Doing = VTaskItemsNumber2Doing - 1
                    If VTaskItemsNumber2Doing < 0 Then
                        VTaskItemsNumber2Doing = 0
                    End If
                    VTaskItemsNumber4Failure = VTaskItemsNumber4Failure + 1
                    If Tbtn4Dealing_Fail_OthersMsg.Dispatcher.CheckAccess() = True Then
                        Tbtn4Dealing_Fail_OthersMsg.IsChecked = Not Tbtn4Dealing_Fail_OthersMsg.IsChecked
                    Else
                        Tbtn4Dealing_Fail_OthersMsg.Dispatcher.BeginInvoke(
                        Sub()
                            Tbtn4Dealing_Fail_OthersMsg.IsChecked = Not Tbtn4Dealing_Fail_OthersMsg.IsChecked
                        End Sub
                    )
                    End If
                End If
            End If

        End If
    End Sub
    '"Act4MasterAcceptedOthersMsg"
    Private Sub Tbtn4Dealing_OthersMsg_Checked(sender As Object, e As RoutedEventArgs) Handles Tbtn4Dealing_OthersMsg.Checked, Tbtn4Dealing_OthersMsg.Unchecked
        ' Both gates must hold: a task run is in progress and the last parsed instruction was
        ' "DoTaskSyn". Otherwise the flip does nothing.
        If VTaskCrabIsRunningTask Then
            If strProcessInstruction = "DoTaskSyn" Then
                TaskRunningItem2DoneList("Done")
                InfoSound(New Uri("pack://application:,,,/SoundFiles/CAMERA.WAV"))
                ' The output object is sent only when the worker produced one; the task is still
                ' filed and the next task still starts without it.
                If (Not VTaskCrabOutputObject Is Nothing) Then
                    TaskCrabSendOuputObject(VTaskCrabOutputObject)
                End If
                ' The next task is dispatched only after the finished one has moved to the done
                ' list.
                DealWithTheTasksList()
            Else
            End If
        Else
        End If
    End Sub
    '"Act4MasterAcceptedOthersMsg"
    Private Sub Tbtn4Dealing_Fail_OthersMsg_Checked(sender As Object, e As RoutedEventArgs) Handles Tbtn4Dealing_Fail_OthersMsg.Checked, Tbtn4Dealing_Fail_OthersMsg.Unchecked
        ' A failed task leaves the running list as the success path does, marked "Failure", and
        ' the next task starts.
        If VTaskCrabIsRunningTask Then
            If strProcessInstruction = "DoTaskSyn" Then
                TaskRunningItem2DoneList("Failure")
                ' Unlike the success path, no output object is passed on; only the failure sound
                ' plays.
                InfoSound(New Uri(glbSoundOfFailed))
                DealWithTheTasksList()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the running task to the top of the done list with the given Status ("Done" or
    ''' "Failure").
    ''' </summary>
    Private Sub TaskRunningItem2DoneList(ByVal strStatus As String)
        '需要维护UserConfig.xml中的TaskList
        Dim Ele4TaskRunningList As XmlElement
        ' SelectSingleNode's result is used as an XmlElement, so the path up to TaskRunningList
        ' must exist in XmlDoc4UserConfig.
        Ele4TaskRunningList = Module4GlobalData.XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TaskRunningList")
        ' With no running task, only a debug line is written. The caller's sound and next-task
        ' dispatch still run.
        If Ele4TaskRunningList.ChildNodes.Count = 0 Then
            showDebug("当前无在处理的任务")
        Else
            Dim EleTask4RunningItem As XmlElement
            ' The last child of the running list is taken to be the task that just finished.
            EleTask4RunningItem = Ele4TaskRunningList.LastChild
            EleTask4RunningItem.SetAttribute("Status", strStatus)
            ' Progress is set to 100 for failures as well as successes.
            EleTask4RunningItem.SetAttribute("Progress", "100")
            '.--------------------------------------------------------------------------0 把该任务单元拉入DoneList的顶端
            '.--------------------------------------------------------------------------1 判断DoneList 的最大限制
            '.--------------------------------------------------------------------------1.1 假若超过最大限制数则删除尾端元素
            Dim Ele4TaskDoneList As XmlElement
            Ele4TaskDoneList = Module4GlobalData.XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TaskDoneList")
            ' PrependChild moves the node: since it already sits in the running list, it is
            ' removed from there and becomes the first child of the done list.
            Ele4TaskDoneList.PrependChild(EleTask4RunningItem)
            Dim iMax4DoneList As Integer
            ' MaxTaskNumber is converted from the attribute string to Integer, so it must hold a
            ' whole number. Example: with a limit of 3 and 3 entries, the prepend makes 4 and the
            ' loop removes the oldest, leaving 3. A limit of 0 empties the list, including the
            ' task just moved.
            iMax4DoneList = Ele4TaskDoneList.GetAttribute("MaxTaskNumber")
            ' Trailing entries are removed while the count is over MaxTaskNumber, also after the
            ' limit was lowered.
            While Ele4TaskDoneList.ChildNodes.Count > iMax4DoneList AndAlso Ele4TaskDoneList.HasChildNodes
                Dim Ele4TaskNodeLastChild As XmlElement
                Ele4TaskNodeLastChild = Ele4TaskDoneList.LastChild
                Ele4TaskDoneList.RemoveChild(Ele4TaskNodeLastChild)
            End While
        End If
    End Sub
#End Region
    Private Sub YouShouldGoToDo(ByVal ActionName As String)
        Dim anAction1 As Action
        ' The dictionary indexer gives Nothing for a missing key, and CType succeeds only when the
        ' stored entry is a plain Action.
        anAction1 = CType(Me.Dictionary4AppNoteBook(ActionName), Action)
        anAction1()
    End Sub
    Private Sub YouShouldGoToDo(ByVal ActionName As String, ByVal strPar4ActOnWho As String)
        Dim anAction2 As Action(Of String)

        ' The entry must be stored as an Action(Of String), such as
        ' "Act4FileSelected2UnionScreen", for this cast to succeed.
        anAction2 = CType(Me.Dictionary4AppNoteBook(ActionName), Action(Of String))
        anAction2(strPar4ActOnWho)
    End Sub
#Region "本地化"
    Private Sub Btn4ChangeLanguage_Click(sender As Object, e As RoutedEventArgs) Handles Btn4ChangeLanguage.Click
        Dim StrLanCode As String
        StrLanCode = VApp当前语言
        ' The button toggles between the two supported codes; any other stored code switches to
        ' "zh-cn".
        If StrLanCode = "zh-cn" Then
            StrLanCode = "en-us"
        Else
            If StrLanCode = "en-us" Then
                StrLanCode = "zh-cn"
            Else
                StrLanCode = "zh-cn"
            End If
        End If

        ExchangeLanguagePack(StrLanCode)
    End Sub
    Private Sub ExchangeLanguagePack(ByVal StrLanCode As String)
        Dim strDictionName As String
        Dim strNewLanCode As String

        strDictionName = ""
        ' Asking for the language already active does nothing, which avoids reloading the same
        ' dictionary.
        If StrLanCode = Me.VApp当前语言 Then
            Exit Sub
        Else
        End If
        '把现有的语言更替以后保存起来
        Select Case StrLanCode
            Case "zh-cn"
                strDictionName = "Dic4zh-cn.xaml"
                strNewLanCode = "zh-cn"
            Case "en-us"
                strDictionName = "Dic4en-us.xaml"
                strNewLanCode = "en-us"
            ' An unknown code loads the zh-cn dictionary and is stored as "zh-cn", so VApp当前语言
            ' only ever receives one of the two codes here.
            Case Else
                strDictionName = "Dic4zh-cn.xaml"
                strNewLanCode = "zh-cn"
        End Select
        Dim _Diction4Languages As New ResourceDictionary

        ' The dictionary is loaded from the Ixroza assembly's component resources by file name.
        _Diction4Languages.Source = New Uri("/Ixroza;component/" + strDictionName, UriKind.Relative)

        ' Slot 0 of the application's merged dictionaries must be the language dictionary, since
        ' it is overwritten. Resources looked up with DynamicResource refresh when it is replaced.
        Application.Current.Resources.MergedDictionaries(0) = _Diction4Languages
        ' The new code is stored only after the dictionary has been swapped in, so a failed load
        ' leaves the old code in place.
        Me.VApp当前语言 = strNewLanCode
    End Sub
#End Region
#Region "处理"
    Public Sub InitFourThumbs()
        ' These limits bound wheel zoom on both ME4AVPlayNow and Sub_Screen4Show; the bounds are
        ' exclusive.
        ScaleXMin = 0.1
        ScaleXMax = 10.0
        handler4video = New ClsDisplayAreaAdorner(Me.ME4AVPlayNow)
        ' GetAdornerLayer returns Nothing when no adorner layer exists above the element, so this
        ' must run once both elements are in a visual tree that has one.
        adrDisplayAreaAdorner4Video = AdornerLayer.GetAdornerLayer(ME4AVPlayNow)
        adrDisplayAreaAdorner4Video.Add(handler4video)
        handler4image = New ClsDisplayAreaAdorner(Me.Img4SingleImage)
        adrDisplayAreaAdorner4Image = AdornerLayer.GetAdornerLayer(Img4SingleImage)
        adrDisplayAreaAdorner4Image.Add(handler4image)
    End Sub
    Private Sub ME4AVPlayNow_MouseRightButtonDown(sender As Object, e As MouseButtonEventArgs) Handles ME4AVPlayNow.MouseRightButtonDown
        ' A right double-click recentres the view and clears its rotation, but sets both scales to
        ' ScaleXMin rather than 1.
        If e.ClickCount = 2 Then
            VAV显示屏坐标X = 0.0
            VAV显示屏坐标Y = 0.0
            VAV显示屏X缩放 = ScaleXMin
            VAV显示屏Y缩放 = ScaleXMin
            VAV显示屏旋转角度 = 0.0
        Else
        End If
    End Sub
    Private Sub ME4AVPlayNow_MouseWheel(sender As Object, e As MouseWheelEventArgs) Handles ME4AVPlayNow.MouseWheel
        Dim MEAVPlayNow As FrameworkElement
        MEAVPlayNow = sender
        Dim DeltaFloat As Double
        Dim NewScale As Double
        ' The usual wheel notch of 120 gives 0.06, and turning forward shrinks: scale 1.0 becomes
        ' 0.94, while turning backward makes it 1.06.
        DeltaFloat = e.Delta / 2000
        ' The new scale is computed from the X scale alone, so Y is set to the same value and both
        ' axes stay equal after any wheel turn.
        NewScale = VAV显示屏X缩放 - DeltaFloat
        ' Mode 3 is set before the adorner is redrawn, even when the new scale falls outside the
        ' limits and nothing changes.
        handler4video.Flag4ShowMode = 3
        If (NewScale > ScaleXMin) And (NewScale < ScaleXMax) Then
            VAV显示屏X缩放 = NewScale
        End If
        ' This is the same test as the one above, so X and Y change together or not at all; the
        ' adorner redraws only when they change.
        If (NewScale > ScaleXMin) And (NewScale < ScaleXMax) Then
            VAV显示屏Y缩放 = NewScale
            adrDisplayAreaAdorner4Video.InvalidateVisual()
        End If
    End Sub
    Private Sub ME4AVPlayNow_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles ME4AVPlayNow.MouseLeftButtonDown
        Dim FE4MI As FrameworkElement
        FE4MI = sender
        ' The press point is kept in pntPreviousLocation4M, and the mouse is captured so moves
        ' keep arriving while the pointer is outside the element.
        bnlOnDragDroping4M = True
        pntPreviousLocation4M = e.GetPosition(FE4MI)
        FE4MI.CaptureMouse()
        Dim bnlIsTurnLeftSide As Boolean
        Dim bnlIsTrunRightSize As Boolean
        ' The outer quarters of the width rotate and the middle half moves: at width 400, x below
        ' 100 rotates one way, x above 300 the other, and anything between pans.
        bnlIsTurnLeftSide = (pntPreviousLocation4M.X < (FE4MI.RenderSize.Width / 4))
        bnlIsTrunRightSize = (pntPreviousLocation4M.X > ((FE4MI.RenderSize.Width / 4) * 3))
        If bnlIsTurnLeftSide = True Then
            bnlDrog4JustMove = False
            bnlOnTurnRightClock = False
            ' Rotation mode records the element's centre in CenterPoin and sets adorner mode 2;
            ' pan mode sets mode 1.
            CenterPoin = New Point(FE4MI.RenderSize.Width / 2, FE4MI.RenderSize.Height / 2)
            handler4video.Flag4ShowMode = 2
        Else
            If (bnlIsTrunRightSize = True) Then
                bnlDrog4JustMove = False
                bnlOnTurnRightClock = True
                CenterPoin = New Point(FE4MI.RenderSize.Width / 2, FE4MI.RenderSize.Height / 2)
                handler4video.Flag4ShowMode = 2
            Else
                bnlDrog4JustMove = True
                handler4video.Flag4ShowMode = 1
            End If
        End If
        ' A left double-click resets rotation and both scales to 1 but keeps the pan offset.
        If e.ClickCount = 2 Then
            VAV显示屏旋转角度 = 0.0
            VAV显示屏X缩放 = 1.0
            VAV显示屏Y缩放 = 1.0
        Else
        End If
    End Sub
    Private Sub ME4AVPlayNow_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ME4AVPlayNow.MouseLeftButtonUp
        Dim FE4MI As FrameworkElement
        FE4MI = sender
        bnlOnDragDroping4M = False
        ' Releasing the capture ends the drag that the press started.
        FE4MI.ReleaseMouseCapture()
    End Sub
    Private Sub ME4AVPlayNow_MouseLeave(sender As Object, e As MouseEventArgs) Handles ME4AVPlayNow.MouseLeave
        ' Leaving the element clears the drag flag, so moves stop changing the view until the next
        ' press.
        bnlOnDragDroping4M = False
    End Sub
    Private Sub ME4AVPlayNow_MouseMove(sender As Object, e As MouseEventArgs) Handles ME4AVPlayNow.MouseMove
        Dim FE4M As FrameworkElement
        Dim CurrentlyLocation As Point
        FE4M = sender
        CurrentlyLocation = e.GetPosition(FE4M)
        ' A drag counts only while the left button is held and a press on this element set the
        ' flag.
        If (e.LeftButton = MouseButtonState.Pressed And bnlOnDragDroping4M = True) Then
            If bnlDrog4JustMove = True Then
                ' Each move adds the distance from the stored press point to the pan offset in
                ' DIPs.
                VAV显示屏坐标X = VAV显示屏坐标X + (CurrentlyLocation.X - pntPreviousLocation4M.X)
                VAV显示屏坐标Y = VAV显示屏坐标Y + (CurrentlyLocation.Y - pntPreviousLocation4M.Y)
            Else
                Dim AngleOffset As Double
                ' Only vertical travel rotates, divided by 50: dragging 100 down changes the angle
                ' by 2, added on the right side and subtracted on the left.
                AngleOffset = (CurrentlyLocation.Y - pntPreviousLocation4M.Y) / 50
                If bnlOnTurnRightClock Then
                    VAV显示屏旋转角度 = VAV显示屏旋转角度 + AngleOffset
                Else
                    VAV显示屏旋转角度 = VAV显示屏旋转角度 - AngleOffset
                End If

            End If
            ' The adorner is redrawn after every drag step, and the method returns before the
            ' cursor logic.
            adrDisplayAreaAdorner4Video.InvalidateVisual()
            Exit Sub
        End If

        ' When not dragging, the cursor shows which action a press would start, using the same
        ' quarter split as the press handler.
        If (CurrentlyLocation.X < (FE4M.RenderSize.Width / 4) Or (CurrentlyLocation.X > ((FE4M.RenderSize.Width / 4) * 3))) Then
            FE4M.Cursor = Input.Cursors.ScrollNS
        Else
            FE4M.Cursor = Input.Cursors.Hand
        End If

    End Sub

    Private Sub Sub_Screen4Show_MouseWheel(sender As Object, e As MouseWheelEventArgs) Handles Sub_Screen4Show.MouseWheel
        Dim Me4sub As FrameworkElement

        Me4sub = sender
        Dim DeltaFloat As Double
        Dim NewScale As Double
        DeltaFloat = e.Delta / 2000
        ' The sub screen zooms the same way as ME4AVPlayNow, with the same limits, and Y follows
        ' X; there is no adorner to redraw.
        NewScale = V副屏X缩放 - DeltaFloat
        If (NewScale > ScaleXMin) And (NewScale < ScaleXMax) Then
            V副屏X缩放 = NewScale
        End If
        If (NewScale > ScaleXMin) And (NewScale < ScaleXMax) Then
            V副屏Y缩放 = NewScale
        End If
    End Sub

    Private Sub Sub_Screen4Show_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Sub_Screen4Show.MouseLeftButtonDown
        Dim Me4sub As FrameworkElement
        Dim bnlIsTurnLeftSide As Boolean
        Dim bnlIsTrunRightSize As Boolean

        Me4sub = sender
        ' The drag flag and press point are shared with ME4AVPlayNow's handlers, so a release or
        ' leave on either element clears dragging for both.
        bnlOnDragDroping4M = True
        pntPreviousLocation4M = e.GetPosition(Me4sub)
        Me4sub.CaptureMouse()
        bnlIsTurnLeftSide = (pntPreviousLocation4M.X < (Me4sub.RenderSize.Width / 4))
        bnlIsTrunRightSize = (pntPreviousLocation4M.X > ((Me4sub.RenderSize.Width / 4) * 3))

        ' The sub screen always pans; its side flags do not lead to a rotation mode.
        bnlDrog4JustMove = True
        ' A double-click resets both the pan offset and the scales to 1.
        If e.ClickCount = 2 Then
            V副屏坐标X = 0.0
            V副屏坐标Y = 0.0
            V副屏X缩放 = 1.0
            V副屏Y缩放 = 1.0
        Else
        End If
    End Sub

    Private Sub Sub_Screen4Show_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles Sub_Screen4Show.MouseLeftButtonUp
        Dim Me4sub As FrameworkElement

        Me4sub = sender
        bnlOnDragDroping4M = False
        ' Releasing the capture ends the drag that the press on the sub screen started.
        Me4sub.ReleaseMouseCapture()
    End Sub

    Private Sub Sub_Screen4Show_MouseLeave(sender As Object, e As MouseEventArgs) Handles Sub_Screen4Show.MouseLeave
        bnlOnDragDroping4M = False
    End Sub

#End Region
End Class
