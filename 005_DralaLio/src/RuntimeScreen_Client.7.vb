' Turns the live form into byte payloads and pushes tag values into controls. GetFormImage renders
' Panelim and the controls in Web_CtrObjList into a timestamped PNG. GetFormImage uses
' GetParentLocation to place nested controls relative to Panelim. GetFormCoor packs the seven
' lists from Make_Control_List into one delimited UTF-8 string. symbolfactory copies values from
' the Tag_Creator grid into obje, and LoadArray fills a typed array from comma-separated text.
' AxisBoyHesapla and TitleBarHeight compute pixel sizes.
Imports System.Runtime.InteropServices

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Private ControlPanel As ControlPanel
    Private Panelim As WheelessPanel
    ''' <summary>
    ''' Set by GetFormImage to NumericUpDown13.Value times 100 on each capture.
    ''' </summary>
    Friend WebActive As Integer
    ''' <summary>
    ''' symbolfactory renders a Symbol control into a bitmap only while this is False.
    ''' </summary>
    Private ilk_acilis As Boolean

    ''' <summary>
    ''' The pixel distance between max and min on the X axis of chart area i2 is stored in column 16
    ''' of the current obje_satır row. If the calculation fails, the value cached there earlier is
    ''' returned instead. Example: min at 100.0 px and max at 300.4 px give 200.4, which becomes 200
    ''' in the Integer.
    ''' </summary>
    Friend Function AxisBoyHesapla(ByVal i2 As Integer, ByVal max As Double, ByVal min As Double)
        On Error GoTo hata
        Dim BoySTR As Integer
        BoySTR = obje.ChartAreas(i2).AxisX.ValueToPixelPosition(max) - obje.ChartAreas(i2).AxisX.ValueToPixelPosition(min)
        DataGridView1.Rows(obje_satır).Cells(16).Value = BoySTR
        Return BoySTR
hata:
        On Error Resume Next
        BoySTR = DataGridView1.Rows(obje_satır).Cells(16).Value
        Return BoySTR
    End Function

    ''' <summary>
    ''' Column 20 of obje_row holds Tag_Creator row indexes separated by Chr(2). The loop stops at
    ''' Length - 2, so the last piece after the trailing separator is never read. A piece of -1
    ''' leaves its slot unchanged.
    ''' </summary>
    Private Sub symbolfactory(ByVal obje_row As Integer)

        Dim i, deg As Integer
        Dim deg1 As Double
        Dim lng_val As Long
        Dim st2() As String = Split(DataGridView1.Rows(obje_row).Cells(20).Value, Chr(2))
        Dim bmp As Bitmap
        Dim kk, ll As Integer

        For i = 0 To st2.Length - 2
            If st2(i) = -1 Then Continue For
            deg = st2(i)
            On Error Resume Next
            deg1 = Tag_Creator.DataGridView1.Rows(deg).Cells(3).Value
            ' Position decides the target. Positions 0 to 3 are the analog value, LevelMax, Level
            ' and LevelMin. Position 4 and up drive band i - 4, so piece 6 sets
            ' BandsCollection(2).
            Select Case i
                Case 0
                    obje.AnalogValue1 = deg1
                    lng_val = deg1
                    obje.AnalogIntValue1 = lng_val
                Case 1
                    obje.LevelMax = deg1
                Case 2
                    obje.Level = deg1
                    lng_val = deg1
                    obje.LevelInt = lng_val
                Case 3
                    obje.LevelMin = deg1
                Case Else

                    ' Any positive tag value switches the band on; zero or a negative value
                    ' switches it off.
                    If deg1 <= 0 Then
                        obje.BandsCollection(i - 4).DiscreteValue = False
                    Else
                        obje.BandsCollection(i - 4).DiscreteValue = True
                    End If
            End Select
        Next i

        If ilk_acilis = False Then
            If obje.Name.ToString.StartsWith("Symbol") = True Then

                ll = obje.Width
                kk = obje.Height
                bmp = New Bitmap(ll, kk)
                obje.DrawToBitmap(bmp, New Rectangle(0, 0, ll, kk))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each element from the lower to the upper bound takes the text up to the next comma, and the
    ''' last element takes the rest of the string. Example: "1,2,3" into bounds 0..2 as VT_I4 cuts
    ''' at positions 2 and 4, then at Len + 1, giving 1, 2 and 3. Elements written before a failure
    ''' stay in the array.
    ''' </summary>
    Private Function LoadArray(ByRef AnArray As System.Array, _
    ByVal CanonDT As Short, _
    ByRef wrTxt As String) _
     As Boolean

        Dim Ctr As Integer
        Dim CommaPos As Integer
        Dim Offset As Integer
        Dim txtLen As Integer

        On Error GoTo Scrub

        Offset = 1
        txtLen = Len(wrTxt)

        'Parse each value from the input text
        For Ctr = AnArray.GetLowerBound(0) To AnArray.GetUpperBound(0)

            CommaPos = InStr(Offset, wrTxt, ",")
            ' Every element but the last needs a comma after it. Extra commas end up inside the
            ' last piece, where a numeric conversion raises an error and jumps to Scrub.
            If Ctr < AnArray.GetUpperBound(0) Then
                If CommaPos = 0 Then
                    MsgBox("Write Value: Incorrect Number of Items for Array Size?", _
                    MsgBoxStyle.Exclamation)
                    Return (False)
                End If
            Else
                CommaPos = txtLen + 1
            End If

            Select Case CanonDT

                Case VarEnum.VT_EMPTY
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_NULL
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_CY
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_DATE
                    AnArray(Ctr) = Convert.ToDateTime(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_UNKNOWN
                    AnArray(Ctr) = Convert.ToDecimal(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_DISPATCH
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_ERROR
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_DECIMAL
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case 15
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_VARIANT
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_UI1
                    AnArray(Ctr) = Convert.ToByte(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_I1
                    AnArray(Ctr) = Convert.ToSByte(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_UI2
                    AnArray(Ctr) = Convert.ToUInt16(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_I2
                    AnArray(Ctr) = Convert.ToInt16(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_UI4
                    AnArray(Ctr) = Convert.ToUInt32(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_I4
                    AnArray(Ctr) = Convert.ToInt32(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_R4
                    AnArray(Ctr) = Convert.ToSingle(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_R8
                    AnArray(Ctr) = Convert.ToDouble(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_BOOL
                    AnArray(Ctr) = Convert.ToBoolean(Mid(wrTxt, Offset, CommaPos - Offset))
                Case VarEnum.VT_BSTR
                    AnArray(Ctr) = Convert.ToString(Mid(wrTxt, Offset, CommaPos - Offset))
                Case Else
                    MsgBox("Write Value Unknown data type", MsgBoxStyle.Exclamation)
                    Return False
            End Select
            ' The next piece starts just past the comma just used.
            Offset = CommaPos + 1
        Next Ctr
        Return True
Scrub:
        MsgBox("Write Value generated Exception: " & Err.Description, MsgBoxStyle.Exclamation, "OPCI nterface Exception")
        Return False
    End Function

    Friend Function GetFormImage()


        On Error Resume Next

        ' On Error Resume Next above means a failing step is skipped and the capture goes on, so
        ' the image can come back partial.
        WebActive = ControlPanel.NumericUpDown13.Value * 100
        Dim img As Object
        Dim font As New Font("Arial", 10)
        Dim brush As New SolidBrush(System.Drawing.Color.Red)

        img = New Bitmap(Panelim.Width, Panelim.Height)
        Panelim.DrawToBitmap(img, Panelim.ClientRectangle)
        ' Mono draws the panel alone: each object is drawn in its place, as GetFormCoor gives it.
        For Each c As Control In Web_CtrObjList
            ' GetParentLocation gives the offset of c's parent chain inside Panelim. Adding c's
            ' own Location puts c at its position relative to the panel bitmap.
            Dim p As Point = GetParentLocation(c)
            p.Offset(c.Location)
            If c.Visible Then c.DrawToBitmap(img, New Rectangle(p, c.Size))
        Next

        Dim g As Graphics = Graphics.FromImage(img)

        ' The current time is drawn in red at two thirds of the form width, 8 px from the top,
        ' after all controls are drawn, so nothing covers it.
        g.DrawString(Now.ToString, font, brush, (Me.Width / 3) * 2, 8)
        Dim img2 As IO.MemoryStream
        img2 = New IO.MemoryStream(0)

        img.Save(img2, System.Drawing.Imaging.ImageFormat.Png)
        img.Dispose()
        ' The stream is rewound so the read below starts at the first PNG byte.
        img2.Seek(0, IO.SeekOrigin.Begin)

        Dim imdata(img2.Length) As Byte

        img2.Read(imdata, 0, img2.Length)
        Return imdata
    End Function

    ''' <summary>
    ''' Fields are joined by Chr(3) within each group, and the seven groups by Chr(2), in the order
    ''' x, y, width, height, type, name, tag. Example: two controls at x 10 and 40 give "10",
    ''' Chr(3), "40" as the first group.
    ''' </summary>
    Friend Function GetFormCoor()

        On Error Resume Next
        Dim temp As New ArrayList
        Dim str As String = ""

        Dim i As Integer
        temp = Make_Control_List()
        Dim art2x As New ArrayList
        Dim arty2 As New ArrayList
        Dim art2w As New ArrayList
        Dim art2h As New ArrayList
        Dim art2n As New ArrayList
        Dim art2t As New ArrayList
        Dim art2a As New ArrayList

        Dim tagz, tar2x, tar2y, tar2w, tar2h, tartype, tarname As String
        tagz = "" : tar2x = "" : tar2y = "" : tar2w = "" : tar2h = "" : tarname = "" : tartype = ""

        art2x = temp(0) 'Left_Locatiom
        ' With no controls an empty byte array is returned before the other lists are read.
        If art2x.Count = 0 Then
            Return System.Text.Encoding.ASCII.GetBytes("")
        End If

        arty2 = temp(1) 'Top_Location
        art2w = temp(2) 'Widths
        art2h = temp(3) 'Heights
        art2t = temp(4) 'Types
        art2n = temp(5) 'Name
        art2a = temp(6) 'Tag

        For i = 0 To art2x.Count - 1
            ' The last control gets no trailing Chr(3), so splitting a group yields exactly one
            ' entry per control.
            If i < art2x.Count - 1 Then
                tar2x = tar2x & art2x(i) & Chr(3) : tar2y = tar2y & arty2(i) & Chr(3) : tar2w = tar2w & art2w(i) & Chr(3) : tar2h = tar2h & art2h(i) & Chr(3) : tartype = tartype & art2t(i) & Chr(3) : tarname = tarname & art2n(i) & Chr(3) : tagz = tagz & art2a(i) & Chr(3)
            Else
                tar2x = tar2x & art2x(i) : tar2y = tar2y & arty2(i) : tar2w = tar2w & art2w(i) : tar2h = tar2h & art2h(i) : tartype = tartype & art2t(i) : tarname = tarname & art2n(i) : tagz = tagz & art2a(i)
            End If
        Next

        str = tar2x & Chr(2) & tar2y & Chr(2) & tar2w & Chr(2) & tar2h & Chr(2) & tartype & Chr(2) & tarname & Chr(2) & tagz

        Return System.Text.Encoding.UTF8.GetBytes(str)

    End Function

    ''' <summary>
    ''' Adds up the Location of each ancestor until it reaches the one named like Panelim; the
    ''' control's own Location is not included. Example: a control in a box at (20,30) inside a
    ''' panel at (5,5) inside Panelim yields (25,35), and a direct child of Panelim yields (0,0).
    ''' </summary>
    Public Function GetParentLocation(ByVal tmp As Control)
        Dim xx, yy As Integer
        On Error Resume Next
        While tmp.Parent.Name <> Panelim.Name
            xx = xx + tmp.Parent.Location.X
            yy = yy + tmp.Parent.Location.Y
            tmp = tmp.Parent
        End While

        Dim point As New System.Drawing.Point
        point.X = xx
        point.Y = yy
        Return point
    End Function

    ''' <summary>
    ''' Returns the caption height plus two border thicknesses plus 1, with one more pixel for the
    ''' two sizable styles. Example: Sizable with a caption height of 23 and a border height of 1
    ''' gives 23 + (1 + 2) + 1 = 27. A border style not listed leaves the caption height at 0.
    ''' </summary>
    Public Function TitleBarHeight() As Integer
        Dim Height As Integer
        Dim hasCaption As Boolean
        hasCaption = (FormBorderStyle = FormBorderStyle.SizableToolWindow OrElse FormBorderStyle = FormBorderStyle.Sizable)
        Height = 0
        If hasCaption Then
            Height = 1
        End If
        Dim captionHeight As Integer
        Select Case FormBorderStyle
            Case FormBorderStyle.Fixed3D
                captionHeight = SystemInformation.CaptionHeight
                Height += 2 * SystemInformation.Border3DSize.Height
            Case FormBorderStyle.FixedDialog,
                 FormBorderStyle.FixedSingle,
                 FormBorderStyle.Sizable
                captionHeight = SystemInformation.CaptionHeight
                Height += 2 * SystemInformation.BorderSize.Height
            Case FormBorderStyle.FixedToolWindow,
                 FormBorderStyle.SizableToolWindow
                captionHeight = SystemInformation.ToolWindowCaptionHeight
                Height += 2 * SystemInformation.BorderSize.Height
            ' A form with no border has no title bar, so the extra pixels are not added.
            Case FormBorderStyle.None
                Return 0
        End Select
        Return captionHeight + Height + 1
    End Function


End Class
