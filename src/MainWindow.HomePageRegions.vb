Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading

Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer, INotifyPropertyChanged
#Region "首页界面定义控件，及方法"
#Region "图片代码小工具"

#End Region
#End Region

End Class
