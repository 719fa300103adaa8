Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports WPFMediaKit

Partial Public Class MainWindow
    Inherits Window
End Class
