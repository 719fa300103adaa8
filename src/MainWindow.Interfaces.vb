Imports System.Windows
Imports System.Windows.Controls

Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer, System.ComponentModel.INotifyPropertyChanged

End Class
