Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.ComponentModel
Imports System.Windows.Media.Animation

Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer
    Implements INotifyPropertyChanged

End Class
