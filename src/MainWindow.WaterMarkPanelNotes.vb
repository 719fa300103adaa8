Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Shapes

Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer
    Implements INotifyPropertyChanged
#Region "Control"
#Region "WaterMark"
#Region "文件信息显示"
#Region "文本信息 + 关闭"
#End Region
#Region "XML数据信息"
#End Region
#End Region
#Region "无操作时,文件信息列表"
#Region "水印组件面板 组件管理"
    '(BoarHost.Children.Add && BoarHost.Children.Remove) 动态显示/隐藏窗体 组件
    '   思路 动态产生组件,保证在获取过滤器A处理后的结束时间T,再次添加过滤器B,是能够前后关联的
    ''' <summary>
    ''' 水印效果板,窗体刚刚加载时,加载WaterMark.xml文件信息 => 加载水印效果板
    ''' </summary>
    ''' <remarks></remarks>
    ' <Grid 水印板宿主>

    '水印通用参数板块 单独新建 TglBtn4ShowWMPar_Click     
    '标题栏
    '水印选择按钮
    '选择图片
    '选择文字
    '选择视频

    '水印处理基本信息部分

    '文字水印专属属性
    '处理按钮
    ' </ Grid 水印板宿主 >

#End Region
#End Region
    '--------------------------------------------------------------
    ' [双击打开视频文件] => 加载视频文件操作界面
    ' <VideoPlayerView>First

    ' <Grid 视频预览区域 >
    ' </ Grid 视频预览区域 >
#End Region

    '水印，视频拼接,一键擦除,视频切割 生成水印文件 等

    '水印显示 8方位调节
#End Region
#Region "UD-Control Ctrl"
    'UD Media Control

#End Region

End Class
