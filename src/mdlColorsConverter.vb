' Converts a colour between RGB and hexadecimal text, a packed integer, CMY, CMYK, YUV and YIQ,
' with most To functions paired with a ToRGB inverse. Components live in small structures on a 0
' to 255 scale, and the reverse conversions clamp their results back into that range.
Option Explicit On
Module mdlColorsConverter
#Region "Цветовые структуры"
    Structure RGBType
        Dim R As Byte
        Dim G As Byte
        Dim B As Byte
    End Structure
    Structure CMY
        Dim C As Integer
        Dim M As Integer
        Dim Y As Integer
    End Structure
    Structure CMYK
        Dim C As Integer
        Dim M As Integer
        Dim Y As Integer
        Dim K As Integer
    End Structure
    Structure YUV
        Dim Y As Integer
        Dim U As Integer
        Dim V As Integer
    End Structure
    Structure YIQ
        Dim Y As Integer
        Dim I As Integer
        Dim Q As Integer
    End Structure
    Structure HSL
        Dim H As Integer
        Dim S As Integer
        Dim L As Integer
    End Structure
#End Region
#Region "Convert RGBToCMYK"
    ''' <summary>
    ''' Produces "#RRGGBB", padding each channel to two hex digits; R 255, G 8, B 0 gives "#FF0800".
    ''' </summary>
    Function RGBToHex(ByRef From As RGBType) As String
        Dim T, T1, T2 As String
        T = Hex(From.R)
        If Len(T) = 1 Then T = "0" & T
        T1 = Hex(From.G)
        If Len(T1) = 1 Then T1 = "0" & T1
        T2 = Hex(From.B)
        If Len(T2) = 1 Then T2 = "0" & T2
        Return "#" & T & T1 & T2

    End Function
    ''' <summary>
    ''' Uses the same digits in reversed channel order behind "&amp;H", so the colour above becomes
    ''' "&amp;H0008FF", the hex form of the integer RGBToDec returns.
    ''' </summary>
    Function RGBToHexVB(ByRef From As RGBType) As String
        Dim T, T1, T2 As String
        T = Hex(From.R)
        If Len(T) = 1 Then T = "0" & T
        T1 = Hex(From.G)
        If Len(T1) = 1 Then T1 = "0" & T1
        T2 = Hex(From.B)
        If Len(T2) = 1 Then T2 = "0" & T2
        Return "&H" & T2 & T1 & T

    End Function
    Function RGBToDec(ByRef From As RGBType) As Integer
        RGBToDec = RGB(From.R, From.G, From.B)
    End Function
    Function RGBToCMY(ByRef From As RGBType) As CMY
        RGBToCMY.C = 255 - From.R
        RGBToCMY.M = 255 - From.G
        RGBToCMY.Y = 255 - From.B
    End Function
    ''' <summary>
    ''' K is the smallest of C, M and Y and is subtracted from all three. RGB 200, 100, 50 gives C
    ''' 55, M 155, Y 205, then K 55 with C 0, M 100, Y 150.
    ''' </summary>
    Function RGBToCMYK(ByRef From As RGBType) As CMYK
        Dim i As Byte
        RGBToCMYK.C = 255 - From.R
        RGBToCMYK.M = 255 - From.G
        RGBToCMYK.Y = 255 - From.B
        i = MinValue(RGBToCMYK.C, RGBToCMYK.M, RGBToCMYK.Y)
        RGBToCMYK.K = i
        If RGBToCMYK.K > 0 Then
            RGBToCMYK.C = RGBToCMYK.C - i
            RGBToCMYK.M = RGBToCMYK.M - i
            RGBToCMYK.Y = RGBToCMYK.Y - i
        End If
    End Function
    ''' <summary>
    ''' Y is the weighted luma; U and V hold half the difference of R and of B from Y, offset by 128
    ''' so they fit a byte.
    ''' </summary>
    Function RGBToYUV(ByRef From As RGBType) As YUV
        RGBToYUV.Y = CByte(0.299 * From.R + 0.587 * From.G + 0.114 * From.B)
        RGBToYUV.U = CByte((From.R - RGBToYUV.Y) \ 2 + 128)
        RGBToYUV.V = CByte((From.B - RGBToYUV.Y) \ 2 + 128)
    End Function
    Function RGBToYIQ(ByRef From As RGBType) As YIQ
        On Error Resume Next
        RGBToYIQ.Y = 0.299 * From.R + 0.587 * From.G + 0.114 * From.B
        RGBToYIQ.I = 0.596 * From.R - 0.274 * From.G - 0.322 * From.B
        RGBToYIQ.Q = 0.212 * From.R - 0.523 * From.G + 0.311 * From.B
    End Function
    ''' <summary>
    ''' Left-pads the text with zeros to six digits and reads R, G and B as consecutive pairs, so
    ''' "FF" yields R 0, G 0, B 255.
    ''' </summary>
    Function HexToRGB(ByVal From As String) As RGBType
        From = Right("000000" & From, 6)
        HexToRGB.R = "&H" & Mid(From, 1, 2)
        HexToRGB.G = "&H" & Mid(From, 3, 2)
        HexToRGB.B = "&H" & Right(From, 2)
    End Function
    ''' <summary>
    ''' Expects the "&amp;HBBGGRR" form from RGBToHexVB: blue comes from characters 3 and 4, green
    ''' from 5 and 6, and red from the last two.
    ''' </summary>
    Function HexVBToRGB(ByVal From As String) As RGBType
        HexVBToRGB.B = "&H" & Mid(From, 3, 2)
        HexVBToRGB.G = "&H" & Mid(From, 5, 2)
        HexVBToRGB.R = "&H" & Right(From, 2)
    End Function
    ''' <summary>
    ''' Splits the packed value back into bytes: 2303 (hex 8FF) gives R 255, G 8, B 0.
    ''' </summary>
    Function DecToRGB(ByVal From As Integer) As RGBType
        DecToRGB.R = From And &HFF
        DecToRGB.G = (From \ 256) And &HFF
        DecToRGB.B = (From \ 65536) And &HFF
    End Function
    Function CMYToRGB(ByRef From As CMY) As RGBType
        CMYToRGB.R = 255 - From.C
        CMYToRGB.G = 255 - From.M
        CMYToRGB.B = 255 - From.Y
    End Function
    ''' <summary>
    ''' Adds K back to each ink and subtracts the sum from 255, giving 0 once the sum reaches 255; C
    ''' 0, M 100, Y 150, K 55 returns 200, 100, 50.
    ''' </summary>
    Function CMYKToRGB(ByRef From As CMYK) As RGBType
        If From.C + From.K < 255 Then
            CMYKToRGB.R = 255 - (From.C + From.K)
        Else
            CMYKToRGB.R = 0
        End If
        If From.M + From.K < 255 Then
            CMYKToRGB.G = 255 - (From.M + From.K)
        Else
            CMYKToRGB.G = 0
        End If
        If From.Y + From.K < 255 Then
            CMYKToRGB.B = 255 - (From.Y + From.K)
        Else
            CMYKToRGB.B = 0
        End If
    End Function
    ''' <summary>
    ''' R and B undo the stored halves by doubling them and removing the 128 offset. G is then
    ''' solved from the luma equation using the recovered R and B.
    ''' </summary>
    Function YUVToRGB(ByRef From As YUV) As RGBType
        YUVToRGB.R = Math.Min(255, Math.Max(0, From.Y + From.U * 2 - 256))
        YUVToRGB.B = Math.Min(255, Math.Max(0, From.Y + From.V * 2 - 256))
        YUVToRGB.G = Math.Min(255, Math.Max(0, (From.Y - 0.299 * YUVToRGB.R - 0.114 * YUVToRGB.B) / 0.587))
    End Function
    Function YIQToRGB(ByRef From As YIQ) As RGBType
        On Error Resume Next
        YIQToRGB.R = Math.Min(255, Math.Max(0, From.Y + 0.956 * From.I + 0.621 * From.Q))
        YIQToRGB.G = Math.Min(255, Math.Max(0, From.Y - 0.272 * From.I - 0.647 * From.Q))
        YIQToRGB.B = Math.Min(255, Math.Max(0, From.Y - 1.105 * From.I + 1.702 * From.Q))
    End Function
    Private Function MaxValue(ByVal Val1 As Byte, ByVal Val2 As Byte, ByVal Val3 As Byte) As Byte
        If Val1 > Val2 Then MaxValue = Val1 Else MaxValue = Val2
        If Val3 > MaxValue Then MaxValue = Val3
    End Function
    Private Function MinValue(ByVal Val1 As Byte, ByVal Val2 As Byte, ByVal Val3 As Byte) As Byte
        If Val1 < Val2 Then MinValue = Val1 Else MinValue = Val2
        If Val3 < MinValue Then MinValue = Val3
    End Function
#End Region
End Module
