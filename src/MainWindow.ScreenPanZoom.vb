' Lets the mouse pan, zoom and rotate several display areas: the single image, the text viewer,
' the info and config panels, the union view (which holds the video, single image and GIF frame),
' and the watermark. Each view follows the same order: a button-down handler records the press
' point, picks pan or rotate from where the press landed and captures the mouse. Move handlers
' then change the view's offset, scale or angle properties, and button-up or leave clears the drag
' flag. Most views share bnlOnDragDroping4M, bnlDrog4JustMove, bnlOnTurnRightClock, CenterPoin and
' pntPreviousLocation4M, so only one drag runs at a time. For the union view, zooming and panning
' also recompute the image-pixel position and size of the clipping screen, the watermark and the
' selection box.
Imports YTuQueue
Imports YTshadeMaskDLLForVB
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Interop
Imports System.Windows.Media
Imports System.Windows.Automation
Imports YTWPFCommDLL.modHWNDBindWin
Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer, INotifyPropertyChanged
#Region "显示屏的大小和显示区，裁剪的关系"

    ''' <summary>
    ''' Pans the secondary screen only while the left button is held, a drag is flagged, and the
    ''' drag was chosen as a plain move rather than a rotation. The offset is measured against the
    ''' shared pntPreviousLocation4M.
    ''' </summary>
    Private Sub Sub_Screen4Show_MouseMove(sender As Object, e As MouseEventArgs) Handles Sub_Screen4Show.MouseMove
        Dim ctl4ar As FrameworkElement = sender
        Dim pntNew As Point = e.GetPosition(ctl4ar)
        If ((e.LeftButton = MouseButtonState.Pressed) And (bnlOnDragDroping4M = True) And (bnlDrog4JustMove = True)) Then
            '代码只设置了屏幕显示，不影响截屏图片的大小
            V副屏坐标X += pntNew.X - pntPreviousLocation4M.X
            V副屏坐标Y += pntNew.Y - pntPreviousLocation4M.Y
        End If
    End Sub
    ''' <summary>
    ''' Returns the angle at PCen between the rays to Pfirst and Psencond, in degrees from 0 to 180,
    ''' using acos of the dot product divided by the product of the two lengths. Example: PCen
    ''' (0,0), Pfirst (1,0), Psencond (0,1) gives a dot product of 0, lengths of 1, and acos(0) =
    ''' 90. If either point equals PCen, Radio1 is 0 and the result is NaN.
    ''' </summary>
    Private Function AngleIn3Point(ByVal PCen As Point, ByVal Pfirst As Point, ByVal Psencond As Point) As Double
        Dim Radio1 As Double
        Dim A, B, C As Double
        Dim dAc, dblRadians, result As Double
        A = Pfirst.X - PCen.X
        B = Psencond.X - PCen.X
        C = Pfirst.Y - PCen.Y

        dAc = Psencond.Y - PCen.Y
        ' Radio1 is the product of the two ray lengths. It normalises the dot product into a
        ' cosine for Acos.
        Radio1 = Math.Sqrt(A ^ 2 + C ^ 2) * Math.Sqrt(B ^ 2 + dAc ^ 2)

        dblRadians = Math.Acos((A * B + C * dAc) / Radio1)
        result = dblRadians * 180 / Math.PI
        Return result
    End Function
#End Region
    ''' <summary>
    ''' A right-button double click puts the single image back at offset 0,0 with its smallest
    ''' allowed scale and no rotation. The left double click uses scale 1 instead.
    ''' </summary>
    Private Sub Img4SingleImage_MouseRightButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Img4SingleImage.MouseRightButtonDown
        If (e.ClickCount = 2) Then
            VIMG显示屏坐标X = 0.0
            VIMG显示屏坐标Y = 0.0
            VIMG显示屏X缩放 = ScaleXMin
            VIMG显示屏Y缩放 = ScaleXMin
            VIMG显示屏旋转角度 = 0
        End If

    End Sub
    Private Sub Img4SingleImage_MouseWheel(sender As Object, e As MouseWheelEventArgs) Handles Img4SingleImage.MouseWheel
        Dim ctl4ar As FrameworkElement = sender
        ctl4ar.Cursor = System.Windows.Input.Cursors.ScrollAll
        ' One standard wheel notch reports a Delta of 120, which gives a step of 0.06. Subtracting
        ' it makes wheel-up shrink the view: a scale of 1.0 becomes 0.94.
        Dim dblDelta As Double = e.Delta / 2000
        Dim dblNewValue = VIMG显示屏X缩放 - dblDelta
        ' The show mode is switched to zoom (3) on every wheel event, even when the new scale is
        ' rejected below.
        handler4image.Flag4ShowMode = 3
        ' The new scale is accepted only when it lies strictly between ScaleXMin and ScaleXMax. If
        ' it would reach either limit, the old scale stays. Both axes receive the same value, so
        ' the zoom is always uniform.
        If (dblNewValue > ScaleXMin) And (dblNewValue < ScaleXMax) Then
            VIMG显示屏X缩放 = dblNewValue
        End If
        If (dblNewValue > ScaleXMin) And (dblNewValue < ScaleXMax) Then
            VIMG显示屏Y缩放 = dblNewValue
            adrDisplayAreaAdorner4Image.InvalidateVisual()
        End If


        Return
    End Sub
    Private Sub Img4SingleImage_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Img4SingleImage.MouseLeftButtonDown
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = True
        pntPreviousLocation4M = e.GetPosition(ctl4ar)
        ctl4ar.CaptureMouse()
        Dim boolLeft As Boolean
        Dim boolright As Boolean
        ' The press position picks the gesture by quarter of the control's width. With a width of
        ' 400, X < 100 rotates one way, X > 300 rotates the other way, and anything in between
        ' pans.
        boolLeft = pntPreviousLocation4M.X < (ctl4ar.RenderSize.Width / 4)
        boolright = pntPreviousLocation4M.X > (ctl4ar.RenderSize.Width / 4) * 3

        If boolLeft Then
            bnlDrog4JustMove = False
            bnlOnTurnRightClock = False
            ' CenterPoin is set to the control's centre for rotation, but the move handler below
            ' rotates from vertical drag distance only.
            CenterPoin = New Point(ctl4ar.RenderSize.Width / 2, ctl4ar.RenderSize.Height / 2)
            handler4image.Flag4ShowMode = 2
        ElseIf boolright Then
            bnlDrog4JustMove = False
            bnlOnTurnRightClock = True
            CenterPoin = New Point(ctl4ar.RenderSize.Width / 2, ctl4ar.RenderSize.Height / 2)
            handler4image.Flag4ShowMode = 2
        Else
            bnlDrog4JustMove = True
            handler4image.Flag4ShowMode = 1
        End If
        ' A left double click resets scale to 1 and angle to 0 but keeps the pan offset. The pan
        ' offset is cleared only by the right double click.
        If (e.ClickCount = 2) Then
            VIMG显示屏X缩放 = 1
            VIMG显示屏Y缩放 = 1
            VIMG显示屏旋转角度 = 0
        End If

    End Sub
    ''' <summary>
    ''' Ends the drag and releases the capture taken at button-down, so later moves outside the
    ''' control stop reaching this handler.
    ''' </summary>
    Private Sub Img4SingleImage_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles Img4SingleImage.MouseLeftButtonUp
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = False
        ctl4ar.ReleaseMouseCapture()
    End Sub
    Private Sub Img4SingleImage_MouseLeave(sender As Object, e As MouseEventArgs) Handles Img4SingleImage.MouseLeave
        bnlOnDragDroping4M = False

    End Sub
    Private Sub Img4SingleImage_MouseMove(sender As Object, e As MouseEventArgs) Handles Img4SingleImage.MouseMove
        Dim ctl4ar As FrameworkElement = sender
        Dim pntNew As Point = e.GetPosition(ctl4ar)
        If ((e.LeftButton = MouseButtonState.Pressed) And (bnlOnDragDroping4M = True)) Then
            If bnlDrog4JustMove Then
                '代码只设置了屏幕显示，不影响截屏图片的大小
                VIMG显示屏坐标X += pntNew.X - pntPreviousLocation4M.X
                VIMG显示屏坐标Y += pntNew.Y - pntPreviousLocation4M.Y
            Else
                ' Rotation speed is one degree per 50 pixels of vertical drag from the stored
                ' press point. For example, 100 pixels down adds 2 degrees when the press was in
                ' the right quarter, or subtracts 2 in the left quarter.
                Dim dblAngleOffset = (pntNew.Y - pntPreviousLocation4M.Y) / 50
                If bnlOnTurnRightClock Then
                    VIMG显示屏旋转角度 += dblAngleOffset
                Else
                    VIMG显示屏旋转角度 -= dblAngleOffset
                End If
            End If

            adrDisplayAreaAdorner4Image.InvalidateVisual()
        Else
            ' With no drag in progress, the cursor previews the gesture a press would start:
            ' ScrollNS over the rotating outer quarters, Hand over the panning middle half.
            If (pntNew.X < (ctl4ar.RenderSize.Width / 4)) Or (pntNew.X > (ctl4ar.RenderSize.Width / 4) * 3) Then
                ctl4ar.Cursor = System.Windows.Input.Cursors.ScrollNS
            Else
                ctl4ar.Cursor = System.Windows.Input.Cursors.Hand
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same zoom rule as the single image: the step is Delta/2000, the limits are ScaleXMin and
    ''' ScaleXMax exclusive, and both axes get one value. Here it applies to the text viewer's scale
    ''' properties.
    ''' </summary>
    Private Sub WebTxtFileViewer_MouseWheel(sender As Object, e As MouseWheelEventArgs) Handles WebTxtFileViewer.MouseWheel
        Dim ctl4ar As FrameworkElement = sender
        ctl4ar.Cursor = System.Windows.Input.Cursors.ScrollAll
        Dim dblDelta As Double = e.Delta / 2000
        Dim dblNewValue = VTXT显示屏X缩放 - dblDelta
        If (dblNewValue > ScaleXMin) And (dblNewValue < ScaleXMax) Then
            VTXT显示屏X缩放 = dblNewValue
        End If
        If (dblNewValue > ScaleXMin) And (dblNewValue < ScaleXMax) Then
            VTXT显示屏Y缩放 = dblNewValue
            adrDisplayAreaAdorner4Video.InvalidateVisual()
        End If


        Return
    End Sub
    ''' <summary>
    ''' The text viewer uses the right button for drag gestures. It applies the same quarter-width
    ''' split as the single image: left quarter rotates, right quarter rotates the other way, middle
    ''' half pans. It also sets the cursor right away.
    ''' </summary>
    Private Sub WebTxtFileViewer_MouseRightButtonDown(sender As Object, e As MouseButtonEventArgs) Handles WebTxtFileViewer.MouseRightButtonDown
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = True
        pntPreviousLocation4M = e.GetPosition(ctl4ar)
        ctl4ar.CaptureMouse()

        If pntPreviousLocation4M.X < (ctl4ar.RenderSize.Width / 4) Then
            bnlDrog4JustMove = False
            bnlOnTurnRightClock = False
            CenterPoin = New Point(ctl4ar.RenderSize.Width / 2, ctl4ar.RenderSize.Height / 2)
            showDebug("左边旋转")
            ctl4ar.Cursor = System.Windows.Input.Cursors.ScrollNS
        ElseIf pntPreviousLocation4M.X > (ctl4ar.RenderSize.Width / 4) * 3 Then
            bnlDrog4JustMove = False
            bnlOnTurnRightClock = True
            CenterPoin = New Point(ctl4ar.RenderSize.Width / 2, ctl4ar.RenderSize.Height / 2)
            showDebug("右边旋转")
            ctl4ar.Cursor = System.Windows.Input.Cursors.ScrollNS

        Else
            bnlDrog4JustMove = True
            showDebug("平移")
            ctl4ar.Cursor = System.Windows.Input.Cursors.Hand

        End If
        ' A right double click fully resets the text viewer: offset 0,0, scale 1 and angle 0.
        If (e.ClickCount = 2) Then

            VTXT显示屏坐标X = 0
            VTXT显示屏坐标Y = 0
            VTXT显示屏X缩放 = 1
            VTXT显示屏Y缩放 = 1
            VTXT显示屏旋转角度 = 0

        End If
    End Sub
    Private Sub WebTxtFileViewer_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs) Handles WebTxtFileViewer.MouseRightButtonUp
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = False
        ctl4ar.ReleaseMouseCapture()
    End Sub
    Private Sub WebTxtFileViewer_MouseLeave(sender As Object, e As MouseEventArgs) Handles WebTxtFileViewer.MouseLeave
        bnlOnDragDroping4M = False

    End Sub
    Private Sub WebTxtFileViewer_MouseMove(sender As Object, e As MouseEventArgs) Handles WebTxtFileViewer.MouseMove
        Dim ctl4ar As FrameworkElement = sender
        Dim pntNew As Point = e.GetPosition(ctl4ar)
        ' The drag is driven by the right button held down, matching the right-button press
        ' handler above. The angle step is again vertical distance / 50.
        If ((e.RightButton = MouseButtonState.Pressed) And (bnlOnDragDroping4M = True)) Then
            If bnlDrog4JustMove Then
                '代码只设置了屏幕显示，不影响截屏图片的大小
                VTXT显示屏坐标X += pntNew.X - pntPreviousLocation4M.X
                VTXT显示屏坐标Y += pntNew.Y - pntPreviousLocation4M.Y
            Else
                Dim dblAngleOffset = (pntNew.Y - pntPreviousLocation4M.Y) / 50
                If bnlOnTurnRightClock Then
                    VTXT显示屏旋转角度 += dblAngleOffset
                Else
                    VTXT显示屏旋转角度 -= dblAngleOffset
                End If
            End If

            adrDisplayAreaAdorner4Image.InvalidateVisual()
        End If
    End Sub

    ''' <summary>
    ''' The info panel can only be panned, so bnlDrog4JustMove is forced to True. A double click
    ''' restores its offset to 0,0 and its scale to 1.
    ''' </summary>
    Private Sub DockPnl4InfoShow_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles DockPnl4InfoShow.MouseLeftButtonDown
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = True
        pntPreviousLocation4M = e.GetPosition(ctl4ar)
        ctl4ar.CaptureMouse()
        bnlDrog4JustMove = True
        ctl4ar.Cursor = System.Windows.Input.Cursors.Hand
        If (e.ClickCount = 2) Then
            V信息板坐标X = 0.0
            V信息板坐标Y = 0.0
            V信息板X缩放 = 1
            V信息板Y缩放 = 1

        End If
    End Sub
    Private Sub DockPnl4InfoShow_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DockPnl4InfoShow.MouseLeftButtonUp
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = False
        ctl4ar.ReleaseMouseCapture()
    End Sub
    Private Sub DockPnl4InfoShow_MouseMove(sender As Object, e As MouseEventArgs) Handles DockPnl4InfoShow.MouseMove
        Dim ctl4ar As FrameworkElement = sender
        Dim pntNew As Point = e.GetPosition(ctl4ar)
        ' Only the X offset of the info panel follows the drag. Y is left as it is and only shown
        ' in the debug text.
        If (e.LeftButton = MouseButtonState.Pressed) And (bnlOnDragDroping4M = True) And bnlDrog4JustMove Then
            '代码只设置了屏幕显示，不影响截屏图片的大小
            V信息板坐标X += pntNew.X - pntPreviousLocation4M.X
            showDebug("x+y= " & V信息板坐标X & " ：" & V信息板坐标Y)
        End If
    End Sub
    Private Sub DockPnl4InfoShow_MouseLeave(sender As Object, e As MouseEventArgs) Handles DockPnl4InfoShow.MouseLeave
        bnlOnDragDroping4M = False

    End Sub

    ''' <summary>
    ''' The config board is handled exactly like the info panel: it can only be panned, and a double
    ''' click resets offset and scale.
    ''' </summary>
    Private Sub TabCtr4ConfigBoard_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles TabCtr4ConfigBoard.MouseLeftButtonDown
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = True
        pntPreviousLocation4M = e.GetPosition(ctl4ar)
        ctl4ar.CaptureMouse()
        bnlDrog4JustMove = True
        ctl4ar.Cursor = System.Windows.Input.Cursors.Hand
        If (e.ClickCount = 2) Then
            V配置板坐标X = 0.0
            V配置板坐标Y = 0.0
            V配置板X缩放 = 1
            V配置板Y缩放 = 1

        End If
    End Sub
    Private Sub TabCtr4ConfigBoard_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles TabCtr4ConfigBoard.MouseLeftButtonUp
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = False
        ctl4ar.ReleaseMouseCapture()
    End Sub
    Private Sub TabCtr4ConfigBoard_MouseMove(sender As Object, e As MouseEventArgs) Handles TabCtr4ConfigBoard.MouseMove
        Dim ctl4ar As FrameworkElement = sender
        Dim pntNew As Point = e.GetPosition(ctl4ar)
        If (e.LeftButton = MouseButtonState.Pressed) And (bnlOnDragDroping4M = True) And bnlDrog4JustMove Then
            '代码只设置了屏幕显示，不影响截屏图片的大小
            V配置板坐标X += pntNew.X - pntPreviousLocation4M.X
            showDebug("x+y= " & V配置板坐标X & " ：" & V配置板坐标Y)
        End If
    End Sub
    Private Sub TabCtr4ConfigBoard_MouseLeave(sender As Object, e As MouseEventArgs) Handles TabCtr4ConfigBoard.MouseLeave
        bnlOnDragDroping4M = False

    End Sub
#Region "联合显屏缩放，拉伸处理"
    ''' <summary>
    ''' Shared by the three union-view elements. A right double click resets the union view's offset
    ''' to 0,0, its scale to ScaleXMin and its angle to 0.
    ''' </summary>
    Private Sub TabCtr4UnionView_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ME4UDAVPlayNow.MouseRightButtonUp, Img4UV_SingleImage.MouseRightButtonUp, Img4UV_GifFrame.MouseRightButtonUp
        If (e.ClickCount = 2) Then
            V联合显示屏坐标X = 0.0
            V联合显示屏坐标Y = 0.0
            V联合显示屏X缩放 = ScaleXMin
            V联合显示屏Y缩放 = ScaleXMin
            V联合显示屏旋转角度 = 0
        End If

    End Sub
    '缩放函数不同，不能合并处理
    '此函数不含旋转角度的缩放处理，具体角度关系为
    '0度，
    '90度 ：-y 为X的y，-X 为 Y
    '180度:X y方向不变，中心点和原点对称
    '270度：-y 为X的y，-X 为 Y
    Private Sub TabCtr4UnionView_PreviewMouseWheel(sender As Object, e As MouseWheelEventArgs) Handles ME4UDAVPlayNow.PreviewMouseWheel, Img4UV_SingleImage.PreviewMouseWheel, Img4UV_GifFrame.PreviewMouseWheel
        ' Wheel zoom is ignored while the union view is locked, while a text file is shown, and
        ' while several files are shown at once.
        If V联合显示屏ShowIsLocked Then
            Return
        End If

        '显示文本时，不能处理，需禁止
        If (Not (TheFileNow Is Nothing)) AndAlso (EnumTDisplayScreenIndex.TDF4Txt = TheFileNow.FEnumFileShowType) Then
            Return
        End If

        '画面有图片时，按Tab键时，有BUG不能处理，需禁止
        If (Not (TheFileNow Is Nothing)) AndAlso (EnumTDisplayScreenIndex.TMultiFileShow = TheFileNow.FEnumFileShowType) Then
            Return
        End If

        Dim bnlDirtyFlag As Boolean
        Dim ctl4ar As FrameworkElement = sender

        ctl4ar.Cursor = System.Windows.Input.Cursors.ScrollAll
        ' Same step as the other views. For example, Delta 120 lowers the union scale by 0.06 when
        ' the result stays strictly inside the limits. bnlDirtyFlag records whether the scale
        ' really changed, so the overlay recalculation below runs only then.
        Dim dblDelta As Double = e.Delta / 2000
        Dim dblNewValue = V联合显示屏X缩放 - dblDelta

        bnlDirtyFlag = False
        If (dblNewValue > ScaleXMin) And (dblNewValue < ScaleXMax) Then
            V联合显示屏X缩放 = dblNewValue
            bnlDirtyFlag = True
        End If
        If (dblNewValue > ScaleXMin) And (dblNewValue < ScaleXMax) Then
            V联合显示屏Y缩放 = dblNewValue
            bnlDirtyFlag = True
        End If
        If bnlDirtyFlag And V截取屏Status And bnlCalculateXYWH4Me Then
            bnlSCDirtyFlag4code = True
            ' PixBuffer4W/H give image pixels per on-screen unit at the new scale. For example,
            ' pixelW 2000 over an ActualWidth of 1000 at scale 2 gives 1.0. These shared fields
            ' are reused by the pan branch of the mouse-move handler.
            PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放)
            PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放)
            '重新计算截取屏相对于图片的比例
            Dim pntTT = Grid4ClippingScreenBoard.TranslatePoint(New Point(0, 0), Me)
            Dim pntBege = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            ' The clipping board's offset from the image's top-left corner is found by translating
            ' both origins into window coordinates, then multiplied into image pixels. With ratio
            ' 1.0, a board 150 units right of the image starts at pixel X 150, and a board 300
            ' units wide covers 300 pixels.
            V截取屏像素坐标X = (pntTT.X - pntBege.X) * PixBuffer4W
            V截取屏像素坐标Y = (pntTT.Y - pntBege.Y) * PixBuffer4H
            V截取屏像素W = V截取屏W * PixBuffer4W
            V截取屏像素H = V截取屏H * PixBuffer4H
        End If

        '盖戳处理
        If bnlDirtyFlag And V水印IsVisibility And bnlCalculateXYWH4Me Then
            ' The ratio is computed again with the same formula so the watermark block still works
            ' when the clipping screen is off. Its pixel position and size are then derived from
            ' the window offset, as above.
            PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放)
            PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放)

            '重新计算水印相对于图片的比例
            Dim pntTT = HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
            Dim pntBege = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            V水印像素坐标X = (pntTT.X - pntBege.X) * PixBuffer4W
            V水印像素坐标Y = (pntTT.Y - pntBege.Y) * PixBuffer4H
            V水印像素W = V水印W * PixBuffer4W
            V水印像素H = V水印H * PixBuffer4H

        End If

        '选择框处理
        If bnlDirtyFlag And V选择框IsVisibility And bnlCalculateXYWH4Me Then
            ' The selection box gets the same treatment, so its pixel rectangle keeps matching the
            ' image after the zoom.
            PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放)
            PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放)

            '重新计算选择框相对于图片的比例
            Dim pntTT = Grid4RegionSelected.TranslatePoint(New Point(0, 0), Me)
            Dim pntBege = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            V选择框像素X = (pntTT.X - pntBege.X) * PixBuffer4W
            V选择框像素Y = (pntTT.Y - pntBege.Y) * PixBuffer4H
            V选择框像素W = V选择框W * PixBuffer4W
            V选择框像素H = V选择框H * PixBuffer4H
        End If

    End Sub
    ''' <summary>
    ''' Shared left-press handler for the union view. It records the window point and a pan
    ''' reference, then picks pan or rotate from where the press landed.
    ''' </summary>
    Private Sub TabCtr4UnionView_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles ME4UDAVPlayNow.MouseLeftButtonDown, Img4UV_SingleImage.MouseLeftButtonDown, Img4UV_GifFrame.MouseLeftButtonDown
        If V联合显示屏ShowIsLocked Then
            Return
        End If
        '显示文本时，不能处理，需禁止
        If (Not (TheFileNow Is Nothing)) AndAlso (EnumTDisplayScreenIndex.TDF4Txt = TheFileNow.FEnumFileShowType) Then
            '图片需要进行放大缩小，平移时才放开
            Return
        End If
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = True
        '此点是相对于窗体的坐标
        pntWinLocalXY = e.GetPosition(Me)
        '此点是相对于拉伸控件的坐标
        Dim pntViewBegin As Point = e.GetPosition(ctl4ar)

        '相对于屏幕绝对值的坐标，这个坐标可以相加减，所以可以判断移动的方向 
        pntViewLocalXY = e.GetPosition(Nothing)

        ctl4ar.CaptureMouse()
        Dim boolInMid As Boolean

        ' Panning needs a press inside the central half on both axes. For a 400x300 control that
        ' means X in (100, 300) and Y in (75, 225). Presses outside that area try to rotate.
        boolInMid = pntViewBegin.X > (ctl4ar.RenderSize.Width / 4) AndAlso pntViewBegin.X < (ctl4ar.RenderSize.Width / 4) * 3 AndAlso pntViewBegin.Y > (ctl4ar.RenderSize.Height / 4) AndAlso pntViewBegin.Y < (ctl4ar.RenderSize.Height / 4) * 3

        '旋转时，不管哪种情况，截图，水印，和选择框都隐藏，暂时无解
        If boolInMid Then
            bnlDrog4JustMove = True
            ctl4ar.Cursor = System.Windows.Input.Cursors.Hand

        ElseIf V截取屏Status Or V水印IsVisibility Or V选择框IsVisibility Then
            ' Rotation is refused while the clipping screen, watermark or selection box is
            ' visible. This return skips setting e.Handled and bnlSCDirtyFlag4mouse.
            Return
        Else
            bnlDrog4JustMove = False
            '替换为原点为中心
            CenterPoin = ctl4ar.TranslatePoint(New Point(ctl4ar.RenderSize.Width / 2, ctl4ar.RenderSize.Height / 2), Me)
            startVector = Point.Subtract(pntWinLocalXY, CenterPoin)
            ctl4ar.Cursor = System.Windows.Input.Cursors.ScrollNS
        End If

        e.Handled = True
        bnlSCDirtyFlag4mouse = True

    End Sub
    Private Sub TabCtr4UnionView_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ME4UDAVPlayNow.MouseLeftButtonUp, Img4UV_SingleImage.MouseLeftButtonUp, Img4UV_GifFrame.MouseLeftButtonUp
        If V联合显示屏ShowIsLocked Then
            e.Handled = True
            Return
        End If
        '显示文本时，不能处理，需禁止
        If (Not (TheFileNow Is Nothing)) AndAlso (EnumTDisplayScreenIndex.TDF4Txt = TheFileNow.FEnumFileShowType) Then
            '图片需要进行放大缩小，平移时才放开
            Return
        End If


        ' Ends the union-view drag, releases the capture and clears bnlSCDirtyFlag4mouse. These
        ' steps are skipped when the view is locked or a text file is shown.
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4M = False
        ctl4ar.ReleaseMouseCapture()
        e.Handled = True
        bnlSCDirtyFlag4mouse = False
        ' A left double click resets only scale and angle to 1 and 0. The offset is reset by the
        ' right-button double click handler.
        If (e.ClickCount = 2) Then
            V联合显示屏X缩放 = 1
            V联合显示屏Y缩放 = 1
            V联合显示屏旋转角度 = 0
        End If

    End Sub
    Private Sub TabCtr4UnionView_MouseLeave(sender As Object, e As MouseEventArgs) Handles ME4UDAVPlayNow.MouseLeave, Img4UV_SingleImage.MouseLeave, Img4UV_GifFrame.MouseLeave
        '显示文本时，不能处理，需禁止
        If (Not (TheFileNow Is Nothing)) AndAlso (EnumTDisplayScreenIndex.TDF4Txt = TheFileNow.FEnumFileShowType) Then
            '图片需要进行放大缩小，平移时才放开
            Return
        End If
        bnlOnDragDroping4M = False

    End Sub

    Private Sub TabCtr4UnionView_MouseMove(sender As Object, e As MouseEventArgs) Handles ME4UDAVPlayNow.MouseMove, Img4UV_SingleImage.MouseMove, Img4UV_GifFrame.MouseMove
        If V联合显示屏ShowIsLocked Then
            Return
        End If
        Dim ctl4ar As FrameworkElement = sender

        '显示文本时，不能处理，需禁止
        If (Not (TheFileNow Is Nothing)) AndAlso (EnumTDisplayScreenIndex.TDF4Txt = TheFileNow.FEnumFileShowType) Then
            '图片需要进行放大缩小，平移时才放开
            Return
        End If

        Dim pntNewWin As Point = e.GetPosition(Me)

        Dim pntNew As Point = e.GetPosition(ctl4ar)

        Dim pntNewAbs As Point = e.GetPosition(Nothing)
        ' Dragging needs the left button, an active drag and bnlCalculateXYWH4Me. When those hold,
        ' the gesture chosen at button-down decides between pan and rotate.
        If ((e.LeftButton = MouseButtonState.Pressed) And (bnlOnDragDroping4M = True) And bnlCalculateXYWH4Me) Then
            '不用左右键鉴别是否是旋转
            If bnlDrog4JustMove Then
                ' The offset is taken from the last reference point, and the reference is then
                ' moved to the current point. Each event therefore adds only the step since the
                ' previous event.
                Dim dblOffsetX = pntNewAbs.X - pntViewLocalXY.X
                Dim dblOffsetY = pntNewAbs.Y - pntViewLocalXY.Y

                '代码只设置了屏幕显示，不影响截屏图片的大小
                V联合显示屏坐标X += dblOffsetX
                V联合显示屏坐标Y += dblOffsetY

                '重新定义原点
                pntViewLocalXY = e.GetPosition(Nothing)

                If V截取屏Status Then
                    '重新计算截取屏相对于图片的坐标
                    Dim pntTT = Grid4ClippingScreenBoard.TranslatePoint(New Point(0, 0), Me)
                    Dim pntBege = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                    ' After a pan only the position changes, so only the overlays' pixel X/Y are
                    ' recomputed. The width and height in pixels stay valid, and PixBuffer4W/H
                    ' still come from the last wheel recalculation.
                    V截取屏像素坐标X = (pntTT.X - pntBege.X) * PixBuffer4W
                    V截取屏像素坐标Y = (pntTT.Y - pntBege.Y) * PixBuffer4H
                End If

                '盖戳处理
                If V水印IsVisibility Then
                    '算出水印的绝对像素坐标，便于在截图时能实际盖印
                    Dim pntTT = HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
                    Dim pntBege = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                    V水印像素坐标X = (pntTT.X - pntBege.X) * PixBuffer4W
                    V水印像素坐标Y = (pntTT.Y - pntBege.Y) * PixBuffer4H


                End If
                '选择框处理
                If V选择框IsVisibility Then
                    '重新计算选择框相对于图片的坐标
                    Dim pntTT = Grid4RegionSelected.TranslatePoint(New Point(0, 0), Me)
                    Dim pntBege = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                    V选择框像素X = (pntTT.X - pntBege.X) * PixBuffer4W
                    V选择框像素Y = (pntTT.Y - pntBege.Y) * PixBuffer4H
                End If

                Return
            Else
                If (V截取屏Status Or V水印IsVisibility Or V选择框IsVisibility) Then
                    Return
                End If
                ' The pivot is recomputed every event because the control moves inside the window
                ' as it turns or pans.
                CenterPoin = ctl4ar.TranslatePoint(New Point(ctl4ar.RenderSize.Width / 2, ctl4ar.RenderSize.Height / 2), Me)
                Dim mouseVector As Vector = Point.Subtract(pntNewWin, CenterPoin)
                ' AngleBetween gives the signed angle in degrees from startVector to mouseVector.
                ' For example, (100,0) to (0,100) gives 90. Replacing startVector afterwards makes
                ' each event add only the newly swept angle.
                Dim mouseAng As Double = Vector.AngleBetween(startVector, mouseVector)
                V联合显示屏旋转角度 += mouseAng
                startVector = mouseVector

            End If
        Else
            If (pntNew.X > (ctl4ar.RenderSize.Width / 4)) AndAlso (pntNew.X < (ctl4ar.RenderSize.Width / 4) * 3) AndAlso (pntNew.Y > (ctl4ar.RenderSize.Height / 4)) AndAlso (pntNew.Y < (ctl4ar.RenderSize.Height / 4) * 3) Then
                ctl4ar.Cursor = System.Windows.Input.Cursors.Hand

            Else
                ' Outside the centre the cursor shows ScrollNS only when rotation is allowed. With
                ' any overlay visible it shows Arrow, matching the refusal in the press handler.
                If (V截取屏Status = False) And (V水印IsVisibility = False) And (V选择框IsVisibility = False) Then
                    ctl4ar.Cursor = System.Windows.Input.Cursors.ScrollNS
                Else
                    ctl4ar.Cursor = System.Windows.Input.Cursors.Arrow
                End If

            End If
        End If


    End Sub

#End Region
    Private Sub Btn4CCtrAdd90D_Click(sender As Object, e As RoutedEventArgs) Handles Btn4CCtrAdd90D_C1.Click, Btn4CCtrAdd90D_C3.Click, Btn4CCtrAdd90D_C2.Click
        ' Moves the union view to the next quarter turn. b is the angle divided by 90 with CInt
        ' rounding, and c adds one when the angle is not an exact multiple. Examples: 0 gives 90,
        ' 180 gives 270, 270 gives 0, and 100 gives 270 (b=1, c=1).
        Dim a = CInt(V联合显示屏旋转角度)
        Dim b = CInt(a / 90)
        Dim c = a Mod 90
        If c <> 0 Then
            c = 1
        End If
        a = b + c + 1
        V联合显示屏旋转角度 = IIf(a > 3, 0, a * 90)

    End Sub
    '旧版本按钮，现在临时作为旋转有
    Private Sub Btn4CCtrSub90D_Click(sender As Object, e As RoutedEventArgs) Handles Btn4CCtrSub90D_C1.Click, Btn4CCtrSub90D_C3.Click, Btn4CCtrSub90D_C2.Click
        ' Works on the absolute angle and produces a negative quarter turn, wrapping to 0 past
        ' -270. Examples: 0 gives -90, 90 gives -180, 270 gives 0, and -90 also gives -180 because
        ' the sign is dropped first.
        Dim a = CInt(Math.Abs(V联合显示屏旋转角度))
        Dim b = CInt(a / 90)
        Dim c = a Mod 90
        If c <> 0 Then
            c = 1
        End If
        a = -(b + c + 1)
        V联合显示屏旋转角度 = IIf(a < -3, 0, a * 90)

    End Sub
    Private Sub Btn4ResetViewSize_C2_Click(sender As Object, e As RoutedEventArgs) Handles Btn4UDResetViewSize_C1.Click, Btn4ResetViewSize_C3.Click, Btn4ResetViewSize_C2.Click
        ' All three reset buttons forward to Btn4ResetViewSize_Click with Nothing for both sender
        ' and event arguments.
        Btn4ResetViewSize_Click(Nothing, Nothing)
    End Sub
    Private Sub Btn4ImageShowMode_Click(sender As Object, e As RoutedEventArgs) Handles Btn4ImageShowMode.Click, Btn4MulitImageShowMode.Click
        '一张图片，
        Dim temp = VCImageShowMode + 1
        If temp > 4 Then '显示最多四张
            temp = 1
        End If
        VCImageShowMode = temp
        If temp = 1 Then '在单张图片时，可以用工具
            ' One image uses the single-picture show type, where the tools work. Two or more
            ' switch to the multi-picture type and uncheck the snap-board toggle.
            TheFileNow.FEnumFileShowType = EnumTDisplayScreenIndex.TIMG4Pic
        Else
            '在多画面图片时，工具不能使用，将禁止使用工具栏
            TheFileNow.FEnumFileShowType = EnumTDisplayScreenIndex.TMultiPics
            tglBtn4SnapBoard.IsChecked = False
        End If
        Btn4ImageShowMode.Content = "画面图片数：" + CStr(temp)

        ' Reloads the current file into the union screen from its original path so the new image
        ' count takes effect.
        Action4FileSelected2UnionScreen(TheFileNow.strOriginFilePath)

    End Sub
    ''' <summary>
    ''' Resets the watermark angle, then fills the font combo box with one name per installed font
    ''' family. It uses the zh-cn name when the family has one and otherwise the en-us name.
    ''' Families with neither name are left out.
    ''' </summary>
    Private Sub initWaterMark()
        V水印旋转角度 = 0

        Dim fontFam As FontFamily
        For Each fontFam In Fonts.SystemFontFamilies
            Dim dicFontName As LanguageSpecificStringDictionary
            dicFontName = fontFam.FamilyNames
            If dicFontName.ContainsKey(System.Windows.Markup.XmlLanguage.GetLanguage("zh-cn")) Then
                Dim hasCName As String = Nothing
                If dicFontName.TryGetValue(System.Windows.Markup.XmlLanguage.GetLanguage("zh-cn"), hasCName) Then
                    CmbBox4FontFamily.Items.Add(hasCName)
                End If
            Else
                Dim hasEName As String = Nothing
                If dicFontName.TryGetValue(System.Windows.Markup.XmlLanguage.GetLanguage("en-us"), hasEName) Then
                    CmbBox4FontFamily.Items.Add(hasEName)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Looks for the font file whose family name matches strFontFamilyName, searching only the top
    ''' level of the system Fonts folder. It returns the first matching full path, or an empty
    ''' string when nothing matches.
    ''' </summary>
    Private Function GetFontFilePathByFontName(ByVal strFontFamilyName As String) As String
        Dim strFullFontPath As String = ""
        ' get user fonts path. 
        Dim dirUserFonts As DirectoryInfo = New DirectoryInfo(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Fonts))

        Dim strCnFontFamilyName As String

        ' search files in fonts directory. 
        For Each fileUserFont As FileInfo In dirUserFonts.GetFiles("*.ttf", SearchOption.TopDirectoryOnly)
            Try

                ' get glyph type face by file of fonts. 
                Dim globtyface As GlyphTypeface = New GlyphTypeface(New Uri(fileUserFont.FullName))

                If globtyface IsNot Nothing Then

                    ' 获取中文字体名
                    If Not globtyface.Win32FamilyNames.TryGetValue(System.Globalization.CultureInfo.CurrentCulture, strCnFontFamilyName) Then
                        strCnFontFamilyName = globtyface.Win32FamilyNames(New System.Globalization.CultureInfo("en-us"))
                    End If
                    ' 比较字体名。  
                    If globtyface.Win32FamilyNames(New System.Globalization.CultureInfo("en-us")) = strFontFamilyName Or strCnFontFamilyName = strFontFamilyName Then
                        strFullFontPath = fileUserFont.FullName
                        Exit For
                    End If
                End If
            Catch ex As Exception
                '不能识别字体名时，skip 处理
            End Try
        Next

        ' return the path of file. 
        Return strFullFontPath
    End Function
    ''' <summary>
    ''' Zooms the watermark image or text with the same Delta/2000 step and exclusive limits. The Y
    ''' scale is then copied from X, so the watermark always scales uniformly.
    ''' </summary>
    Private Sub Img4WaterMarkA_MouseWheel(sender As Object, e As MouseWheelEventArgs) Handles Img4WaterMarkA.MouseWheel, txtBlock4WaterMarkA.MouseWheel
        Dim ctl4ar As FrameworkElement = sender
        Dim dblDelta As Double = e.Delta / 2000
        Dim dblNewValue = V水印X缩放 - dblDelta
        If (dblNewValue > ScaleXMin) And (dblNewValue < ScaleXMax) Then
            V水印X缩放 = dblNewValue
        End If
        If (dblNewValue > ScaleXMin) And (dblNewValue < ScaleXMax) Then
            V水印X缩放 = dblNewValue
        End If
        V水印Y缩放 = V水印X缩放
        Return


    End Sub

    Private Sub Img4WaterMarkA_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles Img4WaterMarkA.SizeChanged
        If Not Double.IsNaN(Img4WaterMarkA.ActualWidth) And Not Double.IsNaN(Img4WaterMarkA.ActualWidth) Then
            ' The watermark's on-screen size is its scale times its laid-out size. The union-view
            ' wheel handler turns these values into pixel width and height.
            V水印W = V水印X缩放 * Img4WaterMarkA.ActualWidth
            V水印H = V水印Y缩放 * Img4WaterMarkA.ActualHeight
        End If
    End Sub

    ''' <summary>
    ''' The watermark has its own drag flags and press point (the …4W fields), separate from the
    ''' shared …4M ones. A double click restores its offset to 0,0 and its scale to 1.
    ''' </summary>
    Private Sub HCC4WaterMarkBoard_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles HCC4WaterMarkBoard.MouseLeftButtonDown
        Dim ctl4ar As FrameworkElement = sender
        bnlOnDragDroping4W = True
        pntPreviousLocation4W = e.GetPosition(ctl4ar)
        ctl4ar.CaptureMouse()
        bnlDrog4JustMoveW = True
        If (e.ClickCount = 2) Then
            V水印坐标X = 0.0
            V水印坐标Y = 0.0
            V水印X缩放 = 1
            V水印Y缩放 = 1

        End If
        ' Marking the press handled keeps handlers further along the route from also starting a
        ' drag of the view underneath.
        e.Handled = True


    End Sub

    Private Sub HCC4WaterMarkBoard_MouseMove(sender As Object, e As MouseEventArgs) Handles HCC4WaterMarkBoard.MouseMove
        Dim ctl4ar As FrameworkElement = sender
        Dim pntNew As Point = e.GetPosition(ctl4ar)
        ' Moves the watermark by the drag distance from its stored press point. The event is
        ' marked handled either way, so moves over the watermark do not reach the handlers further
        ' along the route.
        If (e.LeftButton = MouseButtonState.Pressed) And (bnlOnDragDroping4W = True) And bnlDrog4JustMoveW Then
            '代码只设置了屏幕显示，不影响截屏图片的大小
            V水印坐标X += pntNew.X - pntPreviousLocation4W.X
            V水印坐标Y += pntNew.Y - pntPreviousLocation4W.Y
        End If
        e.Handled = True
    End Sub
End Class
