''' <summary>The colour converter (frmColors, mdlColorsConverter) as the main form's colour menu runs it.</summary>
Public Class ConverterTests
    ''' <summary>Runs frmColors through PopUp5(0) in one mode with the given texts and presses OK.</summary>
    Private Sub Convert(ByVal f As frmMain, ByVal mode As Integer, ParamArray texts() As String)
        Answer(Sub() f.PopUp5(0), Sub(d)
                                      Dim c As frmColors = d
                                      c.ComboBox1.SelectedIndex = mode
                                      Dim boxes = {c.TextBox1, c.TextBox2, c.TextBox3, c.TextBox4}
                                      For i = 0 To texts.Length - 1
                                          boxes(i).Text = texts(i)
                                      Next
                                      c.Button1.PerformClick()
                                  End Sub)
    End Sub

    Private Sub AssertPickers(ByVal f As frmMain, ByVal expected As mdlColorsConverter.RGBType)
        Assert.Equal({CInt(expected.R), CInt(expected.G), CInt(expected.B)}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
    End Sub

    ''' <summary>Each mode; an empty box reads as 0 and a value over the mode's top is capped.</summary>
    <Fact>
    Public Sub EveryModeHandsItsColourToThePickers()
        Dim f = OpenMain(Sample)
        Convert(f, 0, "300", "155", "")
        AssertPickers(f, mdlColorsConverter.CMYToRGB(New mdlColorsConverter.CMY With {.C = 255, .M = 155, .Y = 0}))
        Assert.Equal({0, 100, 255}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
        Convert(f, 1, "10", "20", "30", "40")
        AssertPickers(f, mdlColorsConverter.CMYKToRGB(New mdlColorsConverter.CMYK With {.C = 10, .M = 20, .Y = 30, .K = 40}))
        ' The Y, U, V and the Y, I, Q that "из RGB" shows give the colour back; green's G is capped at 255.
        For Each c In {New mdlColorsConverter.RGBType With {.R = 255, .G = 255, .B = 255}, New mdlColorsConverter.RGBType With {.G = 255}}
            Dim yuv = mdlColorsConverter.RGBToYUV(c)
            Convert(f, 2, yuv.Y, yuv.U, yuv.V)
            AssertPickers(f, c)
        Next
        Dim red As New mdlColorsConverter.RGBType With {.R = 255}
        Dim yiq = mdlColorsConverter.RGBToYIQ(red)
        Assert.Equal({76, 152, 54}, {yiq.Y, yiq.I, yiq.Q})
        Convert(f, 3, yiq.Y, yiq.I, yiq.Q)
        AssertPickers(f, red)
        Convert(f, 4, "3302600")
        Assert.Equal({200, 100, 50}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
        Convert(f, 4, "99999999")
        Assert.Equal({255, 255, 255}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
        ' HEX is RRGGBB without its leading zeros.
        Convert(f, 5, "FF0000")
        AssertPickers(f, red)
        Convert(f, 5, "FF")
        Assert.Equal({0, 0, 255}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
        Convert(f, 5, "")
        Assert.Equal({0, 0, 0}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
        Convert(f, 6, "10", "", "400")
        Assert.Equal({10, 0, 255}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
        ' Text that skips the key filter, pasted or left from HEX, keeps only what the mode takes.
        Convert(f, 4, "1x2")
        Assert.Equal({12, 0, 0}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
        Answer(Sub() f.PopUp5(0), Sub(d)
                                      Dim c As frmColors = d
                                      c.ComboBox1.SelectedIndex = 5 : c.TextBox1.Text = "1F"
                                      c.ComboBox1.SelectedIndex = 6 : c.Button1.PerformClick()
                                  End Sub)
        Assert.Equal({1, 0, 0}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
    End Sub

    <Fact>
    Public Sub CancelLeavesThePickers()
        Dim f = OpenMain(Sample)
        Answer(Sub() f.PopUp5(0), Sub(d) CType(d, frmColors).Button2.PerformClick())
        Assert.Equal({255, 0, 0}, {f.lr1.SelectedIndex, f.lg1.SelectedIndex, f.lb1.SelectedIndex})
    End Sub

    ''' <summary>"From RGB" for R=200, G=100, B=50.</summary>
    <Fact>
    Public Sub FromRgbShowsEveryModel()
        Dim f = OpenMain(Sample)
        f.lr1.SelectedIndex = 200 : f.lg1.SelectedIndex = 100 : f.lb1.SelectedIndex = 50
        Dim text = Answer(Sub() f.PopUp5(1), Reply(DialogResult.OK))(0)
        For Each line In {"CMY :" & vbTab & "C=55" & vbTab & "M=155" & vbTab & "Y=205",
                          "CMYK :" & vbTab & "C=0" & vbTab & "M=100" & vbTab & "Y=150" & vbTab & "K=55",
                          "YUV :" & vbTab & "Y=124" & vbTab & "U=166" & vbTab & "V=91",
                          "YIQ :" & vbTab & "Y=124" & vbTab & "I=76" & vbTab & "Q=6",
                          "Dec :" & vbTab & "3302600", "HEX :" & vbTab & "#C86432"}
            Assert.Contains(line & vbCrLf, text)
        Next
        Dim back = mdlColorsConverter.HexVBToRGB(mdlColorsConverter.RGBToHexVB(New mdlColorsConverter.RGBType With {.R = 200, .G = 100, .B = 50}))
        Assert.Equal({200, 100, 50}, {CInt(back.R), CInt(back.G), CInt(back.B)})
    End Sub
End Class
