Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports WPFMediaKit.DirectShow.Controls
Partial Public Class MainWindow
    Inherits System.Windows.Window

End Class
