' Defines nested integer enumerations for audio output formats, output categories and image
' formats. The first two count from 0, but enumImageFormat starts at 1, so 0 matches none of its
' members.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media.Animation
Imports System.Management

Partial Public Class MainWindow
    Inherits Window
    Implements INotifyPropertyChanged, IOneCancer

    Public Enum enumCSAudioOutputTypes As Integer
        aac = 0
        m4a = 1
        mp3 = 2
        wav = 3
        wma = 4
        ogg = 5
        flac = 6
    End Enum

    Public Enum enumCSOutputTypes As Integer
        图片 = 0
        GIF = 1
        视频 = 2
        音频 = 3
        其他 = 4
    End Enum

    Public Enum enumImageFormat As Integer
        BMP = 1
        JPG = 2
        PNG = 3
        TIF = 4
        GIF = 5
    End Enum

End Class
