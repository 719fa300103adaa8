Imports System.Data.SqlClient
Imports WPFMediaKit.DirectShow.Controls
Imports System.Windows.Threading
Imports WPFMediaKit.DirectShow
Imports System.Windows.Media.Effects
Imports System.ComponentModel
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Media3D
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Windows.Forms
Imports Ixroza.Biz4File.VideoHandle
Imports Ixroza.Biz4File
Imports Point = System.Windows.Point
Imports System.Timers
Imports Ixroza.DB4VoiceScript
Imports System.Windows.Markup
Imports Ixroza.DBLocal.DAO

Partial Public Class MainWindow
    Inherits System.Windows.Window
    Implements System.ComponentModel.INotifyPropertyChanged, IOneCancer

End Class
