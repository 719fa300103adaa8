Imports WPFMediaKit.DirectShow.MediaPlayers
Imports System.ComponentModel
Imports System.IO.Packaging
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Markup
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.Xaml

Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer, INotifyPropertyChanged

#Region "Declare"

#End Region


End Class
