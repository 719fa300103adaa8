#Region "Option Infer On"

Option Explicit On
Option Strict On
Option Infer On

#End Region

#Region "imports"

Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Imports Microsoft.Win32
Imports Ixroza.Cls4Command
Imports Ixroza.Cls4Commu
Imports Ixroza.Cls4DB
Imports Ixroza.Cls4FileStream
Imports Ixroza.Cls4ImgPred
Imports Ixroza.Cls4ImgProcess
Imports Ixroza.Cls4USB
Imports Ixroza.StaticOne1

#End Region

#Region "MainWindow Part 28"

Partial Public Class MainWindow
	Inherits Window
	Implements INotifyPropertyChanged, IOneCancer

#Region "Controls"

#End Region

End Class

#End Region
