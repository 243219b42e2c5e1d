' Builds the bitmap for one on-screen object, reading its settings from the DataGridView1 row at
' index obje_satır. A pen is set up from that row first. The row then chooses between two paths.
' One returns an image loaded from a file. The other fills and/or outlines a rectangle, line or
' circle, or draws an icon. The icon path writes the icon's size back into the row.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Function Drawing_yap(ByVal en As Integer, ByVal boy As Integer)
        Dim resim_nesne As Object = New Bitmap(en, boy)
        Dim g As Object = Graphics.FromImage(resim_nesne)
        Dim myPen As New Pen(Color.Black)
        Dim arkaplan As Object
        Dim inner_byte As Integer

        ' The fill colour comes from cell 1's style BackColor, while the pen colour comes from the
        ' same cell's ForeColor.
        arkaplan = DataGridView1.Item(1, obje_satır).Style.BackColor

        myPen.DashStyle = CInt(DataGridView1.Rows(obje_satır).Cells(1).Value)
        ' Cell 2 is stored one less than the pen width, so a value of 0 still gives a 1-pixel pen.
        myPen.Width = DataGridView1.Rows(obje_satır).Cells(2).Value + 1
        myPen.Color = DataGridView1.Item(1, obje_satır).Style.ForeColor

        ' Half the pen width, rounded down; it is the inset that keeps the stroke inside the
        ' bitmap.
        inner_byte = myPen.Width / 2
        ' Assigning a Double to Integer can round up, so this corrects it. Width 3 gives 1.5,
        ' which rounds to 2; 4 > 3, so the inset becomes 1.
        If inner_byte * 2 > myPen.Width Then inner_byte = inner_byte - 1

        ' A non-empty path in cell 14 makes the returned object the image loaded from that file,
        ' not the drawn bitmap.
        If DataGridView1.Rows(obje_satır).Cells(14).Value <> "" Then
            resim_nesne = Image.FromFile(DataGridView1.Rows(obje_satır).Cells(14).Value)
        ElseIf DataGridView1.Rows(obje_satır).Cells(3).Value > 0 Then
            If DataGridView1.Rows(obje_satır).Cells(9).Value = "Rectangle" Then
                If boy <= 1 Then
                    boy = 2
                End If

                If en <= 1 Then
                    en = 2
                End If

                Using pinsel As New SolidBrush(arkaplan)
                    g.FillRectangle(pinsel, New Rectangle(0, 0, en - 1, boy - 1))
                End Using
            End If

            If DataGridView1.Rows(obje_satır).Cells(9).Value = "Line" Then
                Using pinsel As New SolidBrush(arkaplan)
                    g.FillRectangle(pinsel, New Rectangle(0, 0, en - 1, boy - 1))
                End Using
            End If

            If DataGridView1.Rows(obje_satır).Cells(9).Value = "Circle" Then
                Using pinsel As New SolidBrush(arkaplan)
                    g.FillEllipse(pinsel, New Rectangle(0, 0, en - 1, boy - 1))
                End Using
            End If
        End If

        Select Case DataGridView1.Rows(obje_satır).Cells(9).Value
            Case "Rectangle"
                If DataGridView1.Rows(obje_satır).Cells(3).Value < 2 Then
                    If boy <= myPen.Width Then
                        boy = myPen.Width + 1
                    End If

                    If en <= myPen.Width Then
                        en = myPen.Width + 1
                    End If

                    ' Example: a 20x10 bitmap with a 3-pixel pen draws the rectangle at (1,1) with
                    ' size 17x7.
                    g.DrawRectangle(myPen, inner_byte, inner_byte, en - myPen.Width, boy - myPen.Width)
                End If

            Case "Line"
                If DataGridView1.Rows(obje_satır).Cells(3).Value < 2 Then
                    ' Cell 10 picks the diagonal: 0 runs top-left to bottom-right, and 1 runs
                    ' bottom-left to top-right.
                    If DataGridView1.Rows(obje_satır).Cells(10).Value = 0 Then
                        g.DrawLine(myPen, inner_byte, inner_byte, en - inner_byte - 1, boy - inner_byte - 1)
                    End If

                    If DataGridView1.Rows(obje_satır).Cells(10).Value = 1 Then
                        g.DrawLine(myPen, inner_byte, boy - inner_byte - 1, en - inner_byte - 1, inner_byte)
                    End If
                End If

            Case "Circle"
                If DataGridView1.Rows(obje_satır).Cells(3).Value < 2 Then
                    If boy <= myPen.Width Then
                        boy = myPen.Width + 1
                    End If

                    If en <= myPen.Width Then
                        en = myPen.Width + 1
                    End If

                    g.DrawEllipse(myPen, inner_byte, inner_byte, en - myPen.Width, boy - myPen.Width)
                End If

            Case "Icon"
                If DataGridView1.Rows(obje_satır).Cells(3).Value < 2 Then
                    ' For icons, cell 10 holds the icon's file path rather than a line direction.
                    Dim dosyayeri As String = DataGridView1.Rows(obje_satır).Cells(10).Value
                    Dim hedef_icon As New System.Drawing.Icon(dosyayeri)
                    Dim iconRect As New System.Drawing.Rectangle(0, 0, hedef_icon.Width, hedef_icon.Height)

                    g.DrawIconUnstretched(hedef_icon, iconRect)
                    ' Cells 4 and 5 receive the icon's height and width, so the row matches its
                    ' natural size.
                    DataGridView1.Rows(obje_satır).Cells(4).Value = hedef_icon.Height
                    DataGridView1.Rows(obje_satır).Cells(5).Value = hedef_icon.Width
                    hedef_icon.Dispose()
                End If

            ' Nothing is drawn here, so the bitmap stays transparent.
            Case "InvisibleButton"

        End Select

        myPen.Dispose()
        g.Dispose()
        Return resim_nesne
    End Function

End Class
