''' <summary>A worker's state, kept as a number in its 状态 row.</summary>
Public Enum EnumState
    Standy = 0
    Running = 1
    Pause = 2
    PowerOff = 3
    Exception = 4
End Enum

''' <summary>
''' The type of the 执行 and 超时处理 columns of an instruction table. The code names no member;
''' None is the one value an Enum needs.
''' </summary>
Public Enum EnumAction
    None = 0
End Enum

''' <summary>File classes; each indexes a slot of the six-slot lists built from "|||||".</summary>
Public Enum EnumTFileType
    TVideo = 0
    TAudio = 1
    TPic = 2
    TGif = 3
    TDoc = 4
    TOthers = 5
End Enum

''' <summary>
''' The index of the TabItem of TabCtr4UnionView that shows a file: Video, Image, Txt, Pdf, Web,
''' MultiPic, GifFrame, MultiFile. Other files go to the Web tab.
''' </summary>
Public Enum EnumTDisplayScreenIndex
    TME4AV = 0
    TIMG4Pic = 1
    TDF4Txt = 2
    TOthers = 4
    TMultiPics = 5
    TMultiFileShow = 6
    TGifFrame = 7
End Enum

''' <summary>The watermark task's instruction; 0 is the text watermark.</summary>
Public Enum Enum4WaterMarkType
    IWaterMark4Text = 0
    IWaterMark4Image = 1
    IWaterMark4Video = 2
End Enum

''' <summary>The region board's effect, one per radio button; each name is an instruction.</summary>
Public Enum Enum4RegionSelectedType
    IRSEraseWaterMark = 0
    IRSPaintMosaic = 1
    IRSPaintMosaicOutSide = 2
    IRSGaussianBlur = 3
    IRSGaussianBlurOutSide = 4
    IRSTemp = 5
End Enum

''' <summary>The view flip's instruction.</summary>
Public Enum Enum4ViewFlipType
    IViewFlip2Original = 0
    IViewFlip2Updown = 1
    IViewFlip2LeftRight = 2
    IViewFlip2Turn90 = 3
    IViewFlip2Turn180 = 4
    IViewFlip2Turn270 = 5
    IViewFlip2Turn360 = 6
End Enum

''' <summary>The screens the window's input ports show (ScreenInputPorts); no member is named.</summary>
Public Enum Enum4Screen2Show As Integer
    None = 0
End Enum
