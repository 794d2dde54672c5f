' Stand-in for the host's flags of the buttons a sequence toolbar shows.
Namespace QuavoFen.IQL.Application
    <Flags>
    Public Enum McSeqToolbarVisibleButtons
        Play = 1
        Stop_ = 2
        Rewind = 4
        Drop = 8
        TrackBar = 16
        SequentialIndex = 32
        Slider1 = 64
        Slider2 = 128
        Slider3 = 256
        Caption1 = 512
        Caption2 = 1024
        Caption3 = 2048
        Captions = Caption1 Or Caption2 Or Caption3
        Direction1 = 4096
        Direction2 = 8192
        Direction3 = 16384
        mcVisibleBnAll = &H7FFF
    End Enum
End Namespace
