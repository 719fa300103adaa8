Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Documents
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects
Imports System.Windows.Threading
Imports Window = System.Windows.Window 'define standard Window is preferred
Imports System.Windows.Media.Color
Imports Path = System.IO.Path
Imports System.Management

Partial Public Class MainWindow
    Inherits Window

#Region "自动生成的设计器代码"


#End Region



End Class
