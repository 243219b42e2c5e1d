' Pushes one tag value onto one tool strip item on the runtime screen, with ObjeCell choosing
' which property of the item the value drives. toolstrip_refresh first checks obje_sec on the
' DataGridView2 row, then finds the item in obje whose name matches the TSDatagrid row. It then
' sets the item's text, progress value, combo selection, enabled state, visibility, colours,
' background or image from column 3 of the Tag_Creator grid row. The refresh_blok flag is True for
' the whole update and is cleared on every exit path, including errors. ArkaPlanResmiDegistir
' swaps background images for the background-colour case.
Option Strict Off
Option Explicit On

Imports Fenvovo.ClientAce.OpcDaClient
Imports System.Drawing.Drawing2D
Imports System.Net.Sockets

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form
#Region "Move Panel"

#End Region

#Region "Client Report previouse log Post show"

#End Region

    Private Sub toolstrip_refresh(ByVal TagIndex As Integer, ByVal ObjeIndex As Integer, ByVal TsObjeIndex As Integer, ByVal ObjeCell As Integer)
        ' Any runtime error jumps to the handler at the end, which reports it and still clears
        ' refresh_blok.
        On Error GoTo ToolStripstatu_Hata
        refresh_blok = True
        ' Single-line If: when obje_sec returns False, the flag is cleared before leaving, so it
        ' never stays set.
        If obje_sec(AnaSayfa.DataGridView2.Rows(ObjeIndex).Cells(1).Value) = False Then refresh_blok = False : Exit Sub
        Dim i As Integer = 0
        Dim ObjeAd As String
        ' The first item whose name equals TSDatagrid column 0 wins; after the GoTo, i still holds
        ' its index.
        For i = 0 To obje.Items.Count - 1
            If obje.Items(i).name = TSDatagrid.Rows(TsObjeIndex).Cells(0).Value Then
                GoTo ObjeBulundu
            End If
        Next i
        ' No matching item was found, so nothing is changed.
        refresh_blok = False
        Exit Sub

ObjeBulundu:
        ' The first six characters of the name give the item kind, for example "TS_Progress1"
        ' gives "TS_Pro".
        ObjeAd = Mid(obje.Items(i).name, 1, 6)
        Select Case ObjeCell
            Case 20
                ' The text is only written when that six-character prefix differs from aktif_obje.
                If ObjeAd = "TS_Tex" And ObjeAd <> aktif_obje Then obje.Items(i).Text = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                If ObjeAd = "TS_Pro" Then
                    ' The value is clamped to the item's range: with Minimum 0 and Maximum 100,
                    ' "150" gives 100, "-5" gives 0 and "40" gives 40.
                    If obje.Items(i).Maximum < Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) Then
                        obje.Items(i).Value = obje.Items(i).Maximum
                    ElseIf obje.Items(i).Minimum > Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) Then
                        obje.Items(i).Value = obje.Items(i).Minimum
                    Else
                        obje.Items(i).Value = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                    End If
                End If
                If ObjeAd = "TS_Com" Then
                    ' Numeric tags select by index, clamped to the item list: with 5 items, 7
                    ' gives 4, -2 gives 0 and 3 gives 3. String tags select by matching item text.
                    If Tag_Creator.DataGridView1.Rows(TagIndex).Cells(2).Value <> "String" Then
                        If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) > obje.Items(i).Items.Count - 1 Then
                            obje.Items(i).SelectedIndex = obje.Items(i).Items.Count - 1
                        Else
                            If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) > 0 Then
                                obje.Items(i).SelectedIndex = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                            Else
                                obje.Items(i).SelectedIndex = 0
                            End If
                        End If

                    Else
                        obje.Items(i).SelectedItem = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                    End If
                End If


            Case 21
                ' Val returns 0 for text that does not start with a number, so such text counts as
                ' off in cases 21 to 26.
                If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                    obje.Items(i).Enabled = False
                Else
                    obje.Items(i).Enabled = True
                End If
            Case 22
                If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                    obje.Items(i).Visible = False
                Else
                    obje.Items(i).Visible = True
                End If
            Case 23
                If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                    ' A value of 0 or less takes the style of TSDatagrid column 1; any positive
                    ' value takes the style of column 0.
                    obje.Items(i).ForeColor = TSDatagrid.Item(1, TsObjeIndex).Style.ForeColor
                Else
                    obje.Items(i).ForeColor = TSDatagrid.Item(0, TsObjeIndex).Style.ForeColor
                End If

            Case 24
                If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                    ' Column 9 (off) or column 8 (on) holds an image path. When that path is
                    ' empty, the plain colour from the grid style is used instead.
                    If TSDatagrid.Rows(TsObjeIndex).Cells(9).Value = "" Then
                        obje.Items(i).BackColor = TSDatagrid.Item(1, TsObjeIndex).Style.BackColor
                    Else
                        ' The image is drawn over a transparent back colour, so it is not laid
                        ' over the previous colour.
                        obje.Items(i).BackColor = Color.Transparent
                        ArkaPlanResmiDegistir(obje.Items(i), TSDatagrid.Rows(TsObjeIndex).Cells(9).Value)
                    End If
                Else
                    If TSDatagrid.Rows(TsObjeIndex).Cells(8).Value = "" Then
                        obje.Items(i).BackColor = TSDatagrid.Item(0, TsObjeIndex).Style.BackColor
                    Else
                        obje.Items(i).BackColor = Color.Transparent
                        ArkaPlanResmiDegistir(obje.Items(i), TSDatagrid.Rows(TsObjeIndex).Cells(8).Value)
                    End If
                End If
            Case 25
                If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                    ' Off text comes from column 2 and on text from column 1.
                    obje.Items(i).Text = TSDatagrid.Rows(TsObjeIndex).Cells(2).Value
                Else
                    obje.Items(i).Text = TSDatagrid.Rows(TsObjeIndex).Cells(1).Value

                End If

            Case 26
                If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                    ' An empty path in column 7 (off) or column 6 (on) leaves the current image in
                    ' place.
                    If TSDatagrid.Rows(TsObjeIndex).Cells(7).Value <> "" Then
                        obje.Items(i).Image = Image.FromFile(TSDatagrid.Rows(TsObjeIndex).Cells(7).Value)
                    End If
                Else
                    If TSDatagrid.Rows(TsObjeIndex).Cells(6).Value <> "" Then
                        obje.Items(i).Image = Image.FromFile(TSDatagrid.Rows(TsObjeIndex).Cells(6).Value)
                    End If
                End If

            Case 27

            End Select

        refresh_blok = False

        Exit Sub
ToolStripstatu_Hata:
        MsgBox(Err.Description)

        refresh_blok = False
    End Sub

    ' Loads a copy of the image so the file is not held open, and releases the previous one.
    Private Sub ArkaPlanResmiDegistir(ByVal nesne As Object, ByVal yol As String)
        ' The old image is read before it is replaced so that it can be disposed after the new one
        ' is assigned. It may be Nothing the first time.
        Dim eskiResim As Image = nesne.BackgroundImage
        Using kaynak As Image = Image.FromFile(yol)
            nesne.BackgroundImage = New Bitmap(kaynak)
        End Using
        If eskiResim IsNot Nothing Then eskiResim.Dispose()
    End Sub
End Class
