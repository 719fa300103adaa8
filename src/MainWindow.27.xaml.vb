Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media

Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer, INotifyPropertyChanged

End Class
