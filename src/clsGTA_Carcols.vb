''' <summary>
''' Reads, edits and writes a line-based color table: a palette of RGB entries, then cars whose
''' colors are index pairs, and optionally cars with index quadruples. LoadFile fills col, CarInfo
''' and CarInfo4 from the input path. The Add and Replace methods rewrite one car's index list,
''' clamping each index to the palette range. SaveFileNew writes everything to the output path and
''' then makes that path the new input path. The keywords col, car, car4 and end switch the parser's
''' mode, and a car4 keyword sets FileFormat to "sa", which decides whether saving writes a car4
''' section.
''' </summary>
Public Class clsGTA_Carcols

    Private File As String
    Private NewFile As String
    ''' <summary>
    ''' Set to True only by LoadFile, and only after the whole file has been parsed without an
    ''' exception.
    ''' </summary>
    Private Loaded As Boolean
    Private index As Integer

    ''' <summary>
    ''' Palette entries in file order; the car color values are indices into this array, which is
    ''' why the edit methods clamp to col.Length - 1.
    ''' </summary>
    Public col() As Colors
    Public CarInfo() As Cars
    Public CarInfo4() As Cars4
    Public FileFormat As String


    ''' <summary>
    ''' Returns False without touching the arrays when the input file is missing, and False when any
    ''' line throws while being parsed; True after a full read.
    ''' </summary>
    Public Function LoadFile() As Boolean
        If System.IO.File.Exists(File) = False Then Return False
        Dim fn As Integer

        Try
            Dim b() As String
            Dim c As String
            Dim s As String
            Dim s2 As String

            Dim a As Byte
            Dim R As Byte

            ' * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * *

            Dim lastC2 As Integer
            Dim lastC As Integer

            Dim re As Integer
            Dim re2 As Integer
            Dim re4 As Integer

            ' * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * *

            s2 = ""

            ' fn is declared outside the Try so the Catch can close the same file number.
            fn = FreeFile()

            ' Each array is reset to one empty element and the counters start at 0, so the first
            ' data row overwrites element 0 and a missing section still leaves one blank entry.
            ReDim col(0)
            ReDim CarInfo(0)
            ReDim CarInfo(0).CarColors(0)

            ReDim CarInfo4(0)
            ReDim CarInfo4(0).CarColors(0)

            FileFormat = ""

            ' LockWrite lets other readers open the file but blocks writers while it is parsed.
            FileOpen(fn, File, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
            Do Until EOF(fn)

                s = LineInput(fn)
                ' Trimming first means indented keywords, comments and blank lines are all
                ' recognised.
                s = Trim(s)

                If s = "" Then
                    GoTo lb_next
                End If

                c = Mid(s, 1, 1)
                If c = "#" Then
                    GoTo lb_next
                End If

                ' Keyword lines only change mode a, and the comparison is exact and
                ' case-sensitive; a starts at 0 and returns to 0 after end, so data lines outside
                ' a section fall through and are ignored.
                Select Case s
                    Case "col"
                        a = 1

                    Case "car"
                        a = 2

                    Case "car4"
                        FileFormat = "sa"
                        a = 3

                    Case "end"
                        a = 0

                    Case Else

                        Select Case a

                            ' Dots become commas so "10.20.30" and "10,20,30" split alike; the
                            ' limit of 3 keeps any extra text in the third piece. Val gives a
                            ' Double and assigning it to a Byte field throws above 255, which
                            ' sends LoadFile to its Catch.
                            Case 1
                                ' * * * * * * * * * * * * *
                                ReDim Preserve col(re)
                                ' * * * * * * * * * * * * *

                                s = Replace(s, ".", ",")
                                ' * * * * * * * * * * * * *
                                b = Split(s, ",", 3)
                                ' * * * * * * * * * * * * *
                                col(re).R = Val(b(0))
                                col(re).G = Val(b(1))
                                col(re).B = Val(b(2))
                                ' * * * * * * * * * * * * *
                                re = re + 1
                                ' * * * * * * * * * * * * *

                            Case 2
                                ' * * * * * * * * * * * * *
                                ReDim Preserve CarInfo(re2)
                                ' * * * * * * * * * * * * *

                                b = Split(s, ",")
                                ' * * * * * * * * * * * * *
                                CarInfo(re2).CarName = b(0)
                                ' Guarantees one pair slot even for a name-only line, so such a
                                ' car keeps a single 0,0 pair.
                                ReDim Preserve CarInfo(re2).CarColors(0)
                                ' * * * * * * * * * * * * *

                                lastC = 0
                                ' Pairs start at field 1; the bound b.Length - 2 ensures lastC2 +
                                ' 1 exists. For "x,1,2,3,4" (length 5) lastC2 takes 1 and 3,
                                ' giving (1,2),(3,4); for "x,1,2,3" only (1,2) is read and the
                                ' lone 3 is dropped.
                                For lastC2 = 1 To (b.Length - 2) Step 2
                                    ' * * * * * * * * * * * * *
                                    CarInfo(re2).CarColors(lastC).Col1 = Val(b(lastC2))
                                    CarInfo(re2).CarColors(lastC).Col2 = Val(b(lastC2 + 1))

                                    lastC = lastC + 1

                                    ' Grows the array only when another full pair follows, so its
                                    ' length equals the pair count. With length 5: after lastC2 =
                                    ' 1, 3 <= 3 grows it; after 3, 5 <= 3 does not.
                                    If lastC2 + 2 <= (b.Length - 2) Then _
                                    ReDim Preserve CarInfo(re2).CarColors(lastC)
                                Next

                                ' * * * * * * * * * * * * *
                                re2 = re2 + 1
                                ' * * * * * * * * * * * * *

                            Case 3
                                ' * * * * * * * * * * * * *
                                ReDim Preserve CarInfo4(re4)
                                ' * * * * * * * * * * * * *

                                b = Split(s, ",")
                                ' * * * * * * * * * * * * *
                                CarInfo4(re4).CarName = b(0)
                                ' Same one-slot guarantee as for two-color cars.
                                ReDim Preserve CarInfo4(re4).CarColors(0)
                                ' * * * * * * * * * * * * *

                                lastC = 0
                                ' Quadruples from field 1 in steps of 4: "x" plus eight values
                                ' (length 9) gives lastC2 = 1 and 5; a trailing group shorter than
                                ' four values is skipped.
                                For lastC2 = 1 To (b.Length - 4) Step 4
                                    ' * * * * * * * * * * * * *
                                    CarInfo4(re4).CarColors(lastC).Col1 = Val(b(lastC2))
                                    CarInfo4(re4).CarColors(lastC).Col2 = Val(b(lastC2 + 1))
                                    CarInfo4(re4).CarColors(lastC).Col3 = Val(b(lastC2 + 2))
                                    CarInfo4(re4).CarColors(lastC).Col4 = Val(b(lastC2 + 3))

                                    lastC = lastC + 1

                                    If lastC2 + 4 <= (b.Length - 4) Then _
                                    ReDim Preserve CarInfo4(re4).CarColors(lastC)
                                Next

                                ' * * * * * * * * * * * * *
                                re4 = re4 + 1
                                ' * * * * * * * * * * * * *

                        End Select

                End Select

lb_next:
            Loop

            ' Reached only after every line parsed, so Loaded never marks a partly read file.
            FileClose(fn)

            Me.Loaded = True
            Return True
        Catch ex As Exception
            ' A line that fails to parse must not leave the file open and locked.
            FileClose(fn)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds the full text in memory and writes it in one Print to NewFile; on success File takes
    ''' NewFile's value, so the next LoadFile reads the saved copy. Any exception returns False and
    ''' leaves File unchanged.
    ''' </summary>
    Public Function SaveFileNew() As Boolean
        Try
            Dim s12 As String
            ' Header lines start with # so LoadFile skips them when the saved file is read back.
            s12 = "#Файл создан программой Carcols Viewer by DemoDev" & vbNewLine & vbNewLine & _
                   "#Цвета" & vbNewLine & _
                   "col" & vbNewLine

            Dim i As Integer
            For i = 0 To (col.Length - 1)
                Dim s As String
                s = col(i).R & "," & col(i).G & "," & col(i).B
                s12 += s & vbNewLine
            Next

            s12 += "end" & vbNewLine & vbNewLine & _
                    "#Двухцветный т.с" & vbNewLine & _
                    "car" & vbNewLine

            Dim i2 As Integer
            For i2 = 0 To (CarInfo.Length - 1)
                Dim s As String
                ' The name is followed by ", " and LoadFile splits on the comma alone, so later
                ' fields begin with a space; Val skips leading blanks, so they still read back as
                ' numbers.
                s = CarInfo(i2).CarName & ", "

                Dim j As Integer
                For j = 0 To (CarInfo(i2).CarColors.Length - 1)
                    s = s & _
                        CarInfo(i2).CarColors(j).Col1 & "," & _
                        CarInfo(i2).CarColors(j).Col2

                    ' The separator goes only between pairs, so the line has no trailing comma
                    ' that would add an empty field on reload.
                    If j < (CarInfo(i2).CarColors.Length - 1) Then s += ", "
                Next

                s12 += s & vbNewLine
            Next

            ' The car4 section is written only when the loaded file had one; otherwise CarInfo4 is
            ' left out of the output even if it holds data.
            If FileFormat = "sa" Then
                s12 += "end" & vbNewLine & vbNewLine & _
                "#Четырехцветные т.с" & vbNewLine & _
                "car4" & vbNewLine

                Dim i4 As Integer
                For i4 = 0 To (CarInfo4.Length - 1)
                    Dim s As String
                    s = CarInfo4(i4).CarName & ", "

                    Dim j As Integer
                    For j = 0 To (CarInfo4(i4).CarColors.Length - 1)
                        s = s & _
                            CarInfo4(i4).CarColors(j).Col1 & "," & _
                            CarInfo4(i4).CarColors(j).Col2 & "," & _
                            CarInfo4(i4).CarColors(j).Col3 & "," & _
                            CarInfo4(i4).CarColors(j).Col4

                        If j < (CarInfo4(i4).CarColors.Length - 1) Then s += ", "
                    Next

                    s12 += s & vbNewLine
                Next
            End If

            ' This end closes whichever car section was written last.
            s12 += "end" & vbNewLine & vbNewLine & _
                "#Конец файла"

            Dim fn As Integer

            fn = FreeFile()
            ' Output mode creates the file or overwrites it, and LockReadWrite keeps others out
            ' while writing.
            FileOpen(fn, NewFile, OpenMode.Output, OpenAccess.Write, OpenShare.LockReadWrite)
            ' Print, unlike PrintLine, adds no line ending, so the file ends right after the
            ' closing comment line.
            Print(fn, s12)

            FileClose(fn)

            File = NewFile

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


#Region "Добавление, изменение, удаление..."

    ''' <summary>
    ''' arr is laid out like a split data line: element 0 is skipped and pairs start at 1. Each
    ''' value is trimmed, run through Val and clamped to 0..col.Length - 1, so with 64 palette
    ''' entries 70 becomes 63 and -5 becomes 0. On Error Resume Next makes a failing statement
    ''' simply continue at the next one.
    ''' </summary>
    Public Sub C2Replace(ByVal i As Integer, ByVal arr() As String)
        On Error Resume Next

        ' Clearing the list lets ReDim Preserve rebuild it from slot 0.
        CarInfo(i).CarColors = Nothing

        Dim ii As Integer
        Dim ic As Integer
        Dim cv As String
        For ii = 1 To (arr.Length - 2) Step 2
            ReDim Preserve CarInfo(i).CarColors(ic)

            cv = Val(Trim(arr(ii)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo(i).CarColors(ic).Col1 = cv

            cv = Val(Trim(arr(ii + 1)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo(i).CarColors(ic).Col2 = cv

            ic = ic + 1
        Next

        ' If arr held no complete pair, a single 0,0 pair is restored so CarColors is not Nothing
        ' when SaveFileNew reads its Length.
        If IsNothing(CarInfo(i).CarColors) Then ReDim Preserve CarInfo(i).CarColors(0)
    End Sub

    ''' <summary>
    ''' Appends pairs after the existing ones, starting at the current length, with the same
    ''' trimming and clamping as C2Replace.
    ''' </summary>
    Public Sub C2Add(ByVal i As Integer, ByVal arr() As String)
        On Error Resume Next

        Dim ic As Integer = CarInfo(i).CarColors.Length
        Dim ii As Integer

        Dim cv As String
        For ii = 1 To (arr.Length - 2) Step 2
            ReDim Preserve CarInfo(i).CarColors(ic)

            cv = Val(Trim(arr(ii)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo(i).CarColors(ic).Col1 = cv

            cv = Val(Trim(arr(ii + 1)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo(i).CarColors(ic).Col2 = cv

            ic = ic + 1
        Next
    End Sub

    ''' <summary>
    ''' Four-index version of C2Replace: groups of four from arr(1), a shorter tail is ignored, and
    ''' an empty result falls back to one zero quadruple.
    ''' </summary>
    Public Sub C4Replace(ByVal i As Integer, ByVal arr() As String)
        On Error Resume Next

        CarInfo4(i).CarColors = Nothing

        Dim ii As Integer
        Dim ic As Integer
        Dim cv As String
        For ii = 1 To (arr.Length - 4) Step 4
            ReDim Preserve CarInfo4(i).CarColors(ic)

            cv = Val(Trim(arr(ii)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo4(i).CarColors(ic).Col1 = cv

            cv = Val(Trim(arr(ii + 1)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo4(i).CarColors(ic).Col2 = cv

            cv = Val(Trim(arr(ii + 2)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo4(i).CarColors(ic).Col3 = cv

            cv = Val(Trim(arr(ii + 3)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo4(i).CarColors(ic).Col4 = cv

            ic = ic + 1
        Next

        If IsNothing(CarInfo4(i).CarColors) Then ReDim Preserve CarInfo4(i).CarColors(0)
    End Sub

    ''' <summary>
    ''' Appends quadruples after the existing ones, clamping each index to the palette like
    ''' C4Replace.
    ''' </summary>
    Public Sub C4Add(ByVal i As Integer, ByVal arr() As String)
        On Error Resume Next

        Dim ic As Integer = CarInfo4(i).CarColors.Length
        Dim ii As Integer

        Dim cv As String
        For ii = 1 To (arr.Length - 4) Step 4
            ReDim Preserve CarInfo4(i).CarColors(ic)

            cv = Val(Trim(arr(ii)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo4(i).CarColors(ic).Col1 = cv

            cv = Val(Trim(arr(ii + 1)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo4(i).CarColors(ic).Col2 = cv

            cv = Val(Trim(arr(ii + 2)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo4(i).CarColors(ic).Col3 = cv

            cv = Val(Trim(arr(ii + 3)))
            If cv < 0 Then cv = 0
            If cv > (col.Length - 1) Then cv = col.Length - 1
            CarInfo4(i).CarColors(ic).Col4 = cv

            ic = ic + 1
        Next
    End Sub

#End Region


    ''' <summary>
    ''' Strips at most one leading and one trailing comma, then whitespace: ", 5 ," becomes " 5 ",
    ''' then "5".
    ''' </summary>
    Private Function MyTrim(ByVal str As String) As String
        If Mid(str, 1, 1) = "," Then str = Mid(str, 2)
        If Mid(str, Len(str), 1) = "," Then str = Mid(str, 1, Len(str) - 1)

        Return Trim(str)
    End Function


#Region "Структуры"

    Public Enum CarsVariants
        ColorsCar2
        ColorsCar4
    End Enum

    ''' <summary>
    ''' Byte components restrict each channel to 0..255.
    ''' </summary>
    Public Structure Colors
        Dim R As Byte
        Dim G As Byte
        Dim B As Byte
    End Structure

    ''' <summary>
    ''' Two palette indices for one color combination.
    ''' </summary>
    Public Structure CarCol
        Dim Col1 As Integer
        Dim Col2 As Integer
    End Structure

    Public Structure CarCol4
        Dim Col1 As Integer
        Dim Col2 As Integer
        Dim Col3 As Integer
        Dim Col4 As Integer
    End Structure

    ''' <summary>
    ''' CarColors holds one entry per combination; LoadFile and the Replace methods keep it at least
    ''' one element long.
    ''' </summary>
    Public Structure Cars
        Dim CarName As String
        Dim CarColors() As CarCol
    End Structure

    Public Structure Cars4
        Dim CarName As String
        Dim CarColors() As CarCol4
    End Structure

#End Region


    ''' <summary>
    ''' LoadFile reads this path, and SaveFileNew replaces it with the output path after a
    ''' successful save.
    ''' </summary>
    Public Property cc_InPutFileName() As String
        Get
            Return File
        End Get
        Set(ByVal value As String)
            File = value
        End Set
    End Property


    Public Property cc_OutPutFileName() As String
        Get
            Return NewFile
        End Get
        Set(ByVal value As String)
            NewFile = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the array itself, so a caller's changes to its elements change this object's data
    ''' directly.
    ''' </summary>
    Public Property cc_fi_Data() As Cars()
        Get
            Return CarInfo
        End Get
        Set(ByVal value As Cars())
            CarInfo = value
        End Set
    End Property


    Public Property cc_fi_Data4() As Cars4()
        Get
            Return CarInfo4
        End Get
        Set(ByVal value As Cars4())
            CarInfo4 = value
        End Set
    End Property

End Class
