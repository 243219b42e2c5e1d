' Saves this alarm view's layout and settings to a text file, and reopens such a file for reading
' with an encoding chosen by testing its first line. ayar_gotur writes one line of ¶-separated
' fields taken from grid columns, toolbar items and combo selections. When RemoteAckEnb is true,
' it then writes a connection line and one line per RemoteAck entry. GetStreamReader splits the
' first line on ¶ and picks the encoding from the result. Each field's position comes from the
' order of concatenation, so inserting or removing a field shifts every later position.
Imports System.Runtime.InteropServices
Imports System.Globalization.CultureInfo
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms.ControlPaint
Imports System.IO.Directory
Partial Public Class AlarmView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' An empty path writes nothing. Passing False to OpenTextFileWriter overwrites any existing
    ''' file. Errors are shown in a message box, and the Finally block closes the writer even after
    ''' a failure.
    ''' </summary>
    Public Sub ayar_gotur(ByVal path As String)
        Dim dosya As IO.StreamWriter = Nothing
        Try
            If path = "" Then
                Exit Sub
            End If
            dosya = My.Computer.FileSystem.OpenTextFileWriter(path, False)
            Dim yaz As String
            yaz = DataGridView1.Columns(0).Width & "¶" & DataGridView1.Columns(1).Width & "¶" & _
                  DataGridView1.Columns(2).Width & "¶" & DataGridView1.Columns(3).Width & _
                  "¶" & DataGridView1.Columns(4).Width & "¶" & DataGridView1.Columns(5).Width & "¶" & _
                  DataGridView1.Columns(6).Width & "¶"
            ' Visibility is written for columns 0 and 2 through 6 only, which is six fields. So
            ' this block is one field shorter than the seven-width block above it.
            yaz = yaz & DataGridView1.Columns(0).Visible.ToString & "¶" & DataGridView1.Columns(2).Visible.ToString & "¶" & _
                  DataGridView1.Columns(3).Visible.ToString & "¶" & DataGridView1.Columns(4).Visible.ToString & _
                  "¶" & DataGridView1.Columns(5).Visible.ToString & "¶" & DataGridView1.Columns(6).Visible.ToString & "¶"
            yaz = yaz & StartTimeForSeç.SelectedItem & "¶" & EndDateTimeSeç.SelectedItem & "¶"
            yaz = yaz & "¶¶¶" & ToolStripSeparator1.Visible.ToString & "¶" & Acknowledge.Visible.ToString & "¶" & _
                  AcknowledgeAll.Visible.ToString & "¶" & ToolStripSeparator2.Visible.ToString & "¶" & _
                  Historical.Visible.ToString & "¶" & Active.Visible.ToString & "¶" & ToolStripSeparator3.Visible.ToString & _
                  "¶" & Export.Visible.ToString & "¶"
            yaz = yaz & "¶¶¶" & ToolStripSeparator1.Alignment.ToString & "¶" & Acknowledge.Alignment.ToString & "¶" & _
                 AcknowledgeAll.Alignment.ToString & "¶" & ToolStripSeparator2.Alignment.ToString & "¶" & _
                 Historical.Alignment.ToString & "¶" & Active.Alignment.ToString & "¶" & ToolStripSeparator3.Alignment.ToString & "¶" & _
                 Export.Alignment.ToString & "¶"

            ' The dock setting is stored as a SelectedIndex number while the other combos store
            ' SelectedItem. The toolbar back colour is stored as a signed ARGB integer.
            yaz = yaz & ToolStripDockSeç.SelectedIndex & "¶" & ButtonSizeSeç.SelectedItem & "¶" & ToolStrip1.BackColor.ToArgb & "¶" & _
            AckEnbSeç.SelectedItem & "¶" & AckAllEnbSeç.SelectedItem & "¶" & TextBSeç.SelectedItem & "¶" & TextAlgSeç.SelectedItem & "¶" & _
            ToolStripComboBox1.SelectedItem & "¶" & ToolStripComboBox2.SelectedItem & "¶" & ToolStripComboBox3.SelectedItem & "¶"


            yaz = yaz & DataGridView1.Columns(0).HeaderText & "¶" & DataGridView1.Columns(1).HeaderText & "¶" & _
            DataGridView1.Columns(2).HeaderText & "¶"
            yaz = yaz & DataGridView1.Columns(3).HeaderText & "¶" & DataGridView1.Columns(4).HeaderText & "¶" & _
            DataGridView1.Columns(5).HeaderText & "¶"
            yaz = yaz & FontSizeCombo.SelectedItem & "¶" & DataGridView1.Columns(6).HeaderText & "¶"

            yaz = yaz & GroupCombo.Visible.ToString & "¶" & PriorityCombo.Visible.ToString & "¶" & _
            GroupCombo.Alignment.ToString & "¶" & PriorityCombo.Alignment.ToString & "¶"

            yaz = yaz & GroupCombo.Text & "¶" & PriorityCombo.Text & "¶" & _
            DataGridView1.Columns(7).Width & "¶" & DataGridView1.Columns(8).Width & "¶" & _
            DataGridView1.Columns(9).Width & "¶"

            yaz = yaz & DataGridView1.Columns(7).Visible.ToString & "¶" & _
                DataGridView1.Columns(8).Visible.ToString & "¶" & DataGridView1.Columns(9).Visible.ToString & "¶" & _
                DataGridView1.Columns(7).HeaderText & "¶" & DataGridView1.Columns(8).HeaderText & "¶" & DataGridView1.Columns(9).HeaderText & "¶" & _
                GroupEnbSeç.SelectedItem & "¶" & PriorityEnbSeç.SelectedItem & "¶" & DtGridEnbSeç.SelectedItem & "¶" & MaxRowCntCombo.SelectedItem


            dosya.WriteLine(yaz)

            If RemoteAckEnb = True Then
                yaz = ServerName & "¶" & User & "¶" & Password & "¶" & TimeOut & "¶" & DbName
                dosya.WriteLine(yaz)
                Dim i As Integer
                ' Every parallel array is indexed with the same i up to RemoteAck.Length - 1. Each
                ' array must therefore hold at least that many elements, or the catch block
                ' reports the error.
                For i = 0 To RemoteAck.Length - 1
                    dosya.WriteLine(AlarmHelpText(i) & "¶" & RemoteAck(i) & "¶" & AlarmFColor(i).ToArgb & "¶" & AlarmBColor(i).ToArgb & "¶" & AckFColor(i).ToArgb & "¶" & _
                                    AckBColor(i).ToArgb & "¶" & NormalFColor(i).ToArgb & "¶" & NormalBColor(i).ToArgb)
                Next
            End If

            dosya.Close()




        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dosya IsNot Nothing Then
                dosya.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The return type is undeclared, so this returns Object. The caller owns the returned reader
    ''' and must close it.
    ''' </summary>
    Public Function GetStreamReader(ByVal path As String)
        Dim oku As StreamReader
        Dim RetStr As StreamReader
        ' Any error below jumps to eski. For example, a failed first open or read falls back to
        ' Encoding.Default.
        On Error GoTo eski
        oku = My.Computer.FileSystem.OpenTextFileReader(path)
        Dim gele As String = oku.ReadLine
        Dim split() As String
        ' If the file is empty, ReadLine gives Nothing, and the split yields one element. A line
        ' such as "120¶80¶..." yields many.
        split = Strings.Split(gele, "¶", , CompareMethod.Binary)
        ' The probe reader is closed so that the returned reader is a new one that starts at the
        ' first line again.
        oku.Close()
        If split.Length > 1 Then
            RetStr = My.Computer.FileSystem.OpenTextFileReader(path)
            Return RetStr
        End If
' This label is reached when the first line holds no ¶ under the first decoding, or when an error
' occurs above.
eski:

        RetStr = My.Computer.FileSystem.OpenTextFileReader(path, Encoding.Default)
        Return RetStr

    End Function


End Class
