' Bit flags for up to 31 passage layers, one bit each from bit 0 to bit 30. Layers combine with Or
' and are tested with And.
Imports System

<Flags()> _
Public Enum TilePassageLayer As Integer
    Layer1_Ground = 1 << 0
    Layer2_WaterShallow = 1 << 1
    Layer3_WaterDeep = 1 << 2
    Layer4_AirLow = 1 << 3
    Layer5_AirHigh = 1 << 4
    Layer6 = 1 << 5
    Layer7 = 1 << 6
    Layer8 = 1 << 7
    Layer9 = 1 << 8
    Layer10 = 1 << 9
    Layer11 = 1 << 10
    Layer12 = 1 << 11
    Layer13 = 1 << 12
    Layer14 = 1 << 13
    Layer15 = 1 << 14
    Layer16 = 1 << 15
    Layer17 = 1 << 16
    Layer18 = 1 << 17
    Layer19 = 1 << 18
    Layer20 = 1 << 19
    Layer21 = 1 << 20
    Layer22 = 1 << 21
    Layer23 = 1 << 22
    Layer24 = 1 << 23
    Layer25 = 1 << 24
    Layer26 = 1 << 25
    Layer27 = 1 << 26
    Layer28 = 1 << 27
    Layer29 = 1 << 28
    Layer30 = 1 << 29
    ''' <summary>
    ''' Bit 31, the Integer sign bit, is left unused.
    ''' </summary>
    Layer31 = 1 << 30
End Enum
