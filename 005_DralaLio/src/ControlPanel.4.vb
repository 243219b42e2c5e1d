' Fills and checks the ControlPanel form's lists and grids, and tests and updates a SQL Server
' database. doldur rebuilds the tag, script, screen and template lists from the tag tables, the
' main form's screen grid and the project folder, and can keep the current choices. A timer
' started on grid entry checks the user list. The SQL handlers list the server's databases, and
' two functions bring the AlarmTable and EventTable columns up to the expected shape. Every
' connection string takes the server from TextBox6, the user from TextBox8 and the password from
' TextBox7, and the three SQL handlers run SQL_Test before they touch the server.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Threading
Imports System.IO
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every tag, script, screen and template list. When eski_yeni is True, the nine
    ''' current choices are saved first and selected again after the refill.
    ''' </summary>
    Friend Sub doldur(ByVal eski_yeni As Boolean)
        ' Any statement that raises an error is skipped and the method carries on, so a missing
        ' project folder still lets it reach panel2refresh.
        On Error Resume Next
        Dim eski_isim As String
        Dim satirno As Integer
        Dim dosya_name As String
        Dim baska_yer As Boolean
        Dim ikinci_secim As String
        Dim kactr As Integer
        Dim files() As String

        SelectTableCombo.Items.Clear()
        For satirno = 0 To SqlTableDataGrid.RowCount - 1
            SelectTableCombo.Items.Add(SqlTableDataGrid.Rows(satirno).Cells(0).Value)
        Next
        SelectTableCombo.SelectedItem = "Table1"

        If eski_yeni = True Then
            ' Each selection is packed with a trailing Chr(2). Nine values give a string that
            ' Split later turns into ten parts, the last one empty. An unset selection adds an
            ' empty part.
            eski_isim = ComboBox1.SelectedItem & Chr(2)
            eski_isim = eski_isim & ComboBox2.SelectedItem & Chr(2)
            eski_isim = eski_isim & ComboBox3.SelectedItem & Chr(2)
            eski_isim = eski_isim & ComboBox4.SelectedItem & Chr(2)
            eski_isim = eski_isim & ComboBox5.SelectedItem & Chr(2)
            eski_isim = eski_isim & ComboBox6.SelectedItem & Chr(2)
            eski_isim = eski_isim & ComboBox7.SelectedItem & Chr(2)
            eski_isim = eski_isim & ComboBox8.SelectedItem & Chr(2)
            eski_isim = eski_isim & BarcodeTag.SelectedItem & Chr(2)

        End If

        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        ComboBox5.Items.Clear()
        ComboBox6.Items.Clear()
        ComboBox7.Items.Clear()
        ComboBox8.Items.Clear()
        ComboBox18.Items.Clear()

        BarcodeTag.Items.Clear()

        ComboBox18.Text = ""

        ' The upper bound Length-6 gives Length-5 slots, and the loop copies indices 3 to
        ' Length-3. The first three and last two standard tags are therefore left out. For
        ' example, with 10 entries the code copies indices 3 to 7 into slots 0 to 4.
        Dim standarttag(Tag_Creator.standarttag.Length - 6) As String

        For kactr = 3 To Tag_Creator.standarttag.Length - 3

            standarttag(kactr - 3) = Tag_Creator.standarttag(kactr)
        Next

        ToolStripComboBox1.Items.Clear()
        ToolStripComboBox1.Items.Add("NotSet")
        ToolStripComboBox1.Items.AddRange(standarttag)

        ValueTagSec.Items.Clear()
        ValueTagSec.Items.Add("NotSet")
        ValueTagSec.Items.AddRange(standarttag)
        TextTagSec.Items.Clear()
        TextTagSec.Items.Add("NotSet")
        TextTagSec.Items.AddRange(standarttag)

        ComboBox1.Items.Add("NotSet")
        ComboBox2.Items.Add("NotSet")
        ComboBox3.Items.Add("NotSet")
        ComboBox4.Items.Add("NotSet")
        ComboBox5.Items.Add("NotSet")
        ComboBox6.Items.Add("NotSet")
        ComboBox7.Items.Add("NotSet")
        ComboBox8.Items.Add("NotSet")

        BarcodeTag.Items.Add("NotSet")

        ' reportgetirblok is True only while clear_report runs and is reset right after it.
        reportgetirblok = True
        Call clear_report()
        reportgetirblok = False
        ReportTemplate.SelectedIndex = -1
        ReportCross.SelectedIndex = -1
        ' The tag names are sorted in a copy, so the order of Tag_Creator.TagTableTagName itself
        ' is untouched.
        Dim sorttag(Tag_Creator.TagTableTagName.Length - 1) As String
        Array.Copy(Tag_Creator.TagTableTagName, sorttag, Tag_Creator.TagTableTagName.Length)
        If sorttag.Length > 0 Then Array.Sort(sorttag)


        ComboBox8.Items.AddRange(sorttag)

        ToolStripComboBox1.Items.AddRange(sorttag)

        ' This must run after ToolStripComboBox1 has received NotSet, the standard tags and the
        ' sorted tags, because it copies that combo's item list.
        Report_EndOfPage_Combo_Doldur()

        ValueTagSec.Items.AddRange(sorttag)
        TextTagSec.Items.AddRange(sorttag)

        BarcodeTag.Items.AddRange(sorttag)


        ReportSelectScreen.Items.Clear()
        ' Column 1 of each row in the main form's screen grid supplies the screen names for
        ' ComboBox7, ReportSelectScreen and ComboBox18.
        For satirno = 0 To AnaSayfa.DataGridView1.RowCount() - 1
            ComboBox7.Items.Add(AnaSayfa.DataGridView1.Rows(satirno).Cells(1).Value)
            ReportSelectScreen.Items.Add(AnaSayfa.DataGridView1.Rows(satirno).Cells(1).Value)


            ComboBox18.Items.Add(AnaSayfa.DataGridView1.Rows(satirno).Cells(1).Value)
        Next

        dosya_name = AnaSayfa.OpenFileDialog1.FileName
        If dosya_name = "" Then
        Else
            ' The last four characters of the opened file's path are dropped and a backslash is
            ' added to reach the folder of the same base name. For example, C:\p\site.abc becomes
            ' C:\p\site\.
            ikinci_secim = Mid(dosya_name, 1, dosya_name.Length - 4)
            ikinci_secim = ikinci_secim + "\"
            SelectTemplate.Items.Clear()
            files = Directory.GetFiles(ikinci_secim)

            For Each dosya_name In files
                If dosya_name.EndsWith("vbs") Or dosya_name.EndsWith("css") Then
                    baska_yer = False
                    ' The loop scans backwards for the last backslash. kactr is then the length of
                    ' the file name, and kactr-4 removes a three-letter extension with its dot.
                    ' For example, C:\p\site\a.vbs (15 characters) finds the backslash at kactr 5
                    ' and adds "a" to ComboBox1 to ComboBox6.
                    For kactr = 0 To dosya_name.Length
                        If Mid(dosya_name, dosya_name.Length - kactr, 1) = "\" Then
                            ComboBox1.Items.Add(Mid(dosya_name, dosya_name.Length - kactr + 1, kactr - 4))
                            ComboBox2.Items.Add(Mid(dosya_name, dosya_name.Length - kactr + 1, kactr - 4))
                            ComboBox3.Items.Add(Mid(dosya_name, dosya_name.Length - kactr + 1, kactr - 4))
                            ComboBox4.Items.Add(Mid(dosya_name, dosya_name.Length - kactr + 1, kactr - 4))
                            ComboBox5.Items.Add(Mid(dosya_name, dosya_name.Length - kactr + 1, kactr - 4))
                            ComboBox6.Items.Add(Mid(dosya_name, dosya_name.Length - kactr + 1, kactr - 4))
                            Exit For
                        End If
                    Next kactr
                End If
                ' Each file ending in Dat is listed as a template without its extension, except
                ' the three alarm files named below. The suffix test is case-sensitive.
                If dosya_name.EndsWith("Dat") Then
                    Dim str() As String = Split(dosya_name, "\")
                    Dim last As String

                    last = str(str.Length - 1)

                    If last = "ActAlr.Dat" Then Continue For
                    If last = "GrlAlr.Dat" Then Continue For
                    If last = "HstAlr.Dat" Then Continue For

                    SelectTemplate.Items.Add(Mid(last, 1, last.Length - 4))
                End If

            Next
        End If

        ' Setting NotSet first gives a fallback. Setting SelectedItem to a value that is not in
        ' the list leaves the selection unchanged, so a name that disappeared in the refill leaves
        ' that combo on NotSet.
        If eski_yeni = True Then
            ComboBox1.SelectedItem = "NotSet"
            ComboBox2.SelectedItem = "NotSet"
            ComboBox3.SelectedItem = "NotSet"
            ComboBox4.SelectedItem = "NotSet"
            ComboBox5.SelectedItem = "NotSet"
            ComboBox6.SelectedItem = "NotSet"
            ComboBox7.SelectedItem = "NotSet"
            ComboBox8.SelectedItem = "NotSet"

            BarcodeTag.SelectedItem = "NotSet"

            Dim str() As String = Split(eski_isim, Chr(2))

            ComboBox1.SelectedItem = str(0)
            ComboBox2.SelectedItem = str(1)
            ComboBox3.SelectedItem = str(2)
            ComboBox4.SelectedItem = str(3)
            ComboBox5.SelectedItem = str(4)
            ComboBox6.SelectedItem = str(5)
            ComboBox7.SelectedItem = str(6)
            ComboBox8.SelectedItem = str(7)

            ' The packed string always splits into ten parts, so this test passes and the barcode
            ' tag is restored as well.
            If str.Length > 9 Then
                BarcodeTag.SelectedItem = str(8)
            End If

        End If
        panel2refresh()
    End Sub
    ''' <summary>
    ''' Copies ToolStripComboBox1's items into the report start/end combos and the ten left/right
    ''' line combos. Each line combo is set to index 0, which is NotSet when called from doldur.
    ''' ToolStripComboBox1 then always holds at least that entry, so index 0 exists.
    ''' </summary>
    Private Sub Report_EndOfPage_Combo_Doldur()
        Dim temp(ToolStripComboBox1.Items.Count - 1) As String
        ToolStripComboBox1.Items.CopyTo(temp, 0)
        Report_comp_start.Items.Clear()
        Report_comp_start.Items.AddRange(temp)
        Report_compEnd.Items.Clear()
        Report_compEnd.Items.AddRange(temp)
        ReportComBox_L1.Items.Clear()
        ReportComBox_L1.Items.AddRange(temp)
        ReportComBox_L1.SelectedIndex = 0
        ReportComBox_L2.Items.Clear()
        ReportComBox_L2.Items.AddRange(temp)
        ReportComBox_L2.SelectedIndex = 0
        ReportComBox_L3.Items.Clear()
        ReportComBox_L3.Items.AddRange(temp)
        ReportComBox_L3.SelectedIndex = 0
        ReportComBox_L4.Items.Clear()
        ReportComBox_L4.Items.AddRange(temp)
        ReportComBox_L4.SelectedIndex = 0
        ReportComBox_L5.Items.Clear()
        ReportComBox_L5.Items.AddRange(temp)
        ReportComBox_L5.SelectedIndex = 0
        ReportComBox_R1.Items.Clear()
        ReportComBox_R1.Items.AddRange(temp)
        ReportComBox_R1.SelectedIndex = 0
        ReportComBox_R2.Items.Clear()
        ReportComBox_R2.Items.AddRange(temp)
        ReportComBox_R2.SelectedIndex = 0
        ReportComBox_R3.Items.Clear()
        ReportComBox_R3.Items.AddRange(temp)
        ReportComBox_R3.SelectedIndex = 0
        ReportComBox_R4.Items.Clear()
        ReportComBox_R4.Items.AddRange(temp)
        ReportComBox_R4.SelectedIndex = 0
        ReportComBox_R5.Items.Clear()
        ReportComBox_R5.Items.AddRange(temp)
        ReportComBox_R5.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Checking is deferred to Timer1 rather than done inside the event, and only while the form is
    ''' shown.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If Me.Visible = True Then
            Timer1.Enabled = True
        End If

    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer turns itself off, so each cell entry leads to one validation pass.
        Timer1.Enabled = False
        Dim myrow As Integer
        Dim myroww As Integer

        ' Row 0 is kept as the Administrator account with level 10. If row 0 holds any other name,
        ' a new row is inserted above it.
        If DataGridView1.Rows(0).Cells(0).Value <> "Administrator" Then
            DataGridView1.Rows.Insert(0)
            DataGridView1.Rows(0).Cells(0).Value = "Administrator"
            DataGridView1.Rows(0).Cells(2).Value = "10"
        End If

        ' The outer loop stops one row short of the end, so the grid's last row is not validated.
        ' The duplicate scan inside it still compares against every row.
        For myrow = 0 To DataGridView1.RowCount() - 2

            '''''''''''''''''''''''''''''''''' ilk hücre isim
            If AnaSayfa.karekter(DataGridView1.Rows(myrow).Cells(0).Value) = False Then
                DataGridView1.Rows(myrow).Cells(0).ErrorText = "Illegal Character!"

            ElseIf DataGridView1.Rows(myrow).Cells(0).Value = "" Or Mid(DataGridView1.Rows(myrow).Cells(0).Value, 1, 1) = " " Then
                DataGridView1.Rows(myrow).Cells(0).ErrorText = "UserName empty not possible!"

            Else
                DataGridView1.Rows(myrow).Cells(0).ErrorText = String.Empty
            End If

            '''''''''''''''''''''''''''''aynı olmaması gerekir

            For myroww = 0 To DataGridView1.RowCount() - 1
                ' The name is compared with every other row. A match overwrites the character or
                ' empty error set just above. Two rows both named op each get this error when the
                ' outer loop reaches them.
                If DataGridView1.Rows(myroww).Cells(0).Value = DataGridView1.Rows(myrow).Cells(0).Value Then
                    If myrow <> myroww Then
                        DataGridView1.Rows(myrow).Cells(0).ErrorText = "User Tag name not possible!"
                        Exit For
                    End If
                End If
            Next

            '''''''''''''''''''''''''''''''''' ikinci hücre password
            If DataGridView1.Rows(myrow).Cells(1).Value = "" Or Mid(DataGridView1.Rows(myrow).Cells(1).Value, 1, 1) = " " Then
                DataGridView1.Rows(myrow).Cells(1).ErrorText = "Password empty not possible!"

            ElseIf AnaSayfa.karekter(DataGridView1.Rows(myrow).Cells(1).Value) = False Then
                DataGridView1.Rows(myrow).Cells(1).ErrorText = "Illegal Character!"

            Else
                DataGridView1.Rows(myrow).Cells(1).ErrorText = String.Empty
            End If

            ' A blank level defaults to "10", the same value the Administrator row gets.
            If DataGridView1.Rows(myrow).Cells(2).Value = "" Then
                DataGridView1.Rows(myrow).Cells(2).Value = "10"
            End If

        Next

        ' Locking the name and level cells of row 0 stops edits from renaming or re-levelling the
        ' Administrator row.
        DataGridView1.Rows(0).Cells(0).ReadOnly = True
        DataGridView1.Rows(0).Cells(2).ReadOnly = True

    End Sub

    ''' <summary>
    ''' The form is docked in the main AnaSayfa window. Combos with no selection are set to NotSet,
    ''' which takes effect only if NotSet is already in their list.
    ''' </summary>
    Private Sub ControlPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = DralaLio.AnaSayfa

        If ComboBox1.SelectedIndex < 0 Then
            ComboBox1.SelectedItem = "NotSet"
        End If
        If ComboBox2.SelectedIndex < 0 Then
            ComboBox2.SelectedItem = "NotSet"
        End If
        If ComboBox3.SelectedIndex < 0 Then
            ComboBox3.SelectedItem = "NotSet"
        End If
        If ComboBox4.SelectedIndex < 0 Then
            ComboBox4.SelectedItem = "NotSet"
        End If
        If ComboBox5.SelectedIndex < 0 Then
            ComboBox5.SelectedItem = "NotSet"
        End If
        If ComboBox6.SelectedIndex < 0 Then
            ComboBox6.SelectedItem = "NotSet"
        End If
        If ComboBox7.SelectedIndex < 0 Then
            ComboBox7.SelectedItem = "NotSet"
        End If
        If ComboBox8.SelectedIndex < 0 Then
            ComboBox8.SelectedItem = "NotSet"
        End If

    End Sub


    ''' <summary>
    ''' Marks each empty connection field (server, password, user) salmon. All three are coloured
    ''' before any result is returned, so every empty field shows at once. The result is True only
    ''' when none is empty.
    ''' </summary>
    Public Function SQL_Test()



        If TextBox6.Text = "" Then
            TextBox6.BackColor = Color.Salmon
        Else
            TextBox6.BackColor = Color.White
        End If

        If TextBox7.Text = "" Then
            TextBox7.BackColor = Color.Salmon
        Else
            TextBox7.BackColor = Color.White
        End If

        If TextBox8.Text = "" Then
            TextBox8.BackColor = Color.Salmon
        Else
            TextBox8.BackColor = Color.White
        End If


        If TextBox6.BackColor = Color.Salmon Then Return False
        If TextBox7.BackColor = Color.Salmon Then Return False
        If TextBox8.BackColor = Color.Salmon Then Return False

        Return True

    End Function
    ''' <summary>
    ''' Checks the login by opening and closing a connection without a database name. Button32 is
    ''' enabled only after a successful open.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        If SQL_Test() = False Then Exit Sub

        Try

            Dim conn As SqlConnection = New SqlConnection
            conn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";Connection Timeout=" & SQLTimout.Value.ToString
            conn.Open()
            conn.Close()
            Button32.Enabled = True
            MsgBox("Connected")
        Catch ex As Exception
            MsgBox("Not Connected Message: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Lists the server's databases in DataGridView2 and ComboBox10 from the output of sp_helpdb
    ''' run in master.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If SQL_Test() = False Then Exit Sub

        Dim conn As SqlConnection = New SqlConnection
        Try
            Dim myreader As SqlDataReader
            Dim comando As SqlCommand
            Dim sorgu As String

            conn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";Connection Timeout=" & SQLTimout.Value.ToString
            conn.Open()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            DataGridView2.Rows.Clear()


            ComboBox10.Items.Clear()

            sorgu = "Use master; EXEC sp_helpdb"
            comando = New SqlCommand(sorgu, conn)
            myreader = comando.ExecuteReader

            Dim fieldcount As Integer
            Dim textcounter As Integer

            ' textcounter is kept across reader rows and wraps after 6, so every seven fields in a
            ' row form one grid row. With seven fields per result row, each database becomes one
            ' grid row with its name in cell 0 and in ComboBox10. An eighth field would start a
            ' new grid row.
            While myreader.Read

                For fieldcount = 0 To myreader.FieldCount - 1

                    If textcounter = 0 Then
                        DataGridView2.Rows.Add()
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = myreader.Item(fieldcount).ToString
                        ComboBox10.Items.Add(myreader.Item(fieldcount).ToString)
                    End If
                    If textcounter = 1 Then DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = myreader.Item(fieldcount).ToString
                    If textcounter = 2 Then DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = myreader.Item(fieldcount).ToString
                    If textcounter = 3 Then DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = myreader.Item(fieldcount).ToString
                    If textcounter = 4 Then DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = myreader.Item(fieldcount).ToString
                    If textcounter = 5 Then DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = myreader.Item(fieldcount).ToString
                    If textcounter = 6 Then DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = myreader.Item(fieldcount).ToString

                    textcounter = textcounter + 1
                    If textcounter > 6 Then textcounter = 0


                Next

            End While
            conn.Close()
            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' On any failure the connection is closed and the wait cursor reset before the message
            ' is shown.
            conn.Close()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Not Connected Message: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Choosing a database loads its tables. The -1 index that results from ComboBox10 being
    ''' cleared is ignored.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged

        If SQL_Test() = False Then Exit Sub
        If ComboBox10.SelectedIndex < 0 Then Exit Sub

        sql_table_getir(True)

    End Sub
    ''' <summary>
    ''' Reads AlarmTable's columns through sql_column_getir and exits with True when GroupNo,
    ''' PriorityNo, OperatorMessage and AckUserName are all present. Otherwise it rebuilds the
    ''' columns in the database chosen in ComboBox10.
    ''' </summary>
    Public Function ModifyAlarmTable()

        ' Any failing statement jumps to L0, which closes the connection, shows the error text and
        ' returns False.
        On Error GoTo L0
        Dim i As Integer
        Dim neweventtable As ComboBox = sql_column_getir("AlarmTable")
        Dim donuscount As Integer

        For i = 0 To neweventtable.Items.Count - 1
            If neweventtable.Items(i) = "GroupNo" Then donuscount = donuscount + 1
            If neweventtable.Items(i) = "PriorityNo" Then donuscount = donuscount + 1
            If neweventtable.Items(i) = "OperatorMessage" Then donuscount = donuscount + 1
            If neweventtable.Items(i) = "AckUserName" Then donuscount = donuscount + 1
        Next

        ' Only all four columns counts as done. A table with some but not all of them takes the
        ' same path, starting with the drop of Type.
        If donuscount = 4 Then Return True

        Dim conn As SqlConnection = New SqlConnection

        conn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value.ToString

        conn.Open()
        Dim komut As String

        ' Each ALTER and CREATE runs as its own command, so if one fails, the changes made before
        ' it stay in the database.
        komut = "ALTER TABLE AlarmTable DROP COLUMN Type"
        Dim comando As SqlCommand = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()

        komut = "ALTER TABLE AlarmTable ADD [GroupNo] smallint"
        comando = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()

        komut = "ALTER TABLE AlarmTable ADD [PriorityNo] smallint"
        comando = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()

        komut = "ALTER TABLE AlarmTable ADD [OperatorMessage] varchar(256)"
        comando = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()

        komut = "ALTER TABLE AlarmTable ADD [AckUserName] varchar(256)"
        comando = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()

        komut = "CREATE INDEX Group_index ON AlarmTable (GroupNo)"
        comando = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()

        komut = "CREATE INDEX Priority_index ON AlarmTable (PriorityNo)"
        comando = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()

        komut = "CREATE INDEX Acknowledge_index ON AlarmTable (Acknowledge)"
        comando = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()

        conn.Close()

        ' Returning here keeps the success path from falling through into the L0 handler.
        Return True

L0:
        ' conn may still be Nothing if the error happened before the connection was created, for
        ' example while reading the columns.
        If conn IsNot Nothing Then conn.Close()
        MessageBox.Show(Err.Description)
        Return False
    End Function
    ''' <summary>
    ''' Adds OperatorMessage to EventTable in the ComboBox10 database unless sql_column_getir
    ''' already lists it. Returns True when the column exists or was added.
    ''' </summary>
    Public Function ModifyEventTable()

        On Error GoTo L0
        Dim i As Integer
        Dim neweventtable As ComboBox = sql_column_getir("EventTable")

        For i = 0 To neweventtable.Items.Count - 1
            ' Finding the column ends the method at once, before any connection is opened.
            If neweventtable.Items(i) = "OperatorMessage" Then Return True
        Next

        Dim conn As SqlConnection = New SqlConnection

        conn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value.ToString

        conn.Open()
        Dim komut As String

        komut = "ALTER TABLE EventTable ADD [OperatorMessage] varchar(256)"
        Dim comando As SqlCommand = New SqlCommand(komut, conn)
        comando.ExecuteNonQuery()


        conn.Close()

        Return True
' Unlike ModifyAlarmTable, this handler reports nothing to the user and only returns False.
L0:
        If conn IsNot Nothing Then conn.Close()
        Return False
    End Function
End Class
