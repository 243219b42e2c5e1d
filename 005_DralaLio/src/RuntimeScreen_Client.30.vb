' Code for a runtime client screen form that does four jobs. It rewrites Chr(2)-separated tag and
' script strings so that tag references go through tag_satır_ilk or become indexes into
' Tag_Creator.TagTableTagName. When the form closes it runs the screen's closing script, saves
' every nested DataGr grid to its text file, empties the per-screen lists and disposes the panel.
' It then removes itself from the shared RuntimeScreen.RemoteScreen_Arr registry and renumbers the
' remaining clients. It can also export Last_obje's rows to an .xlsx file through EPPlus.
Imports System.Drawing.Bitmap
Imports Ionic.Zip
Imports System.IO
Imports System.Net.Mail
#Region "Imports"
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading
Imports System.Deployment.Internal.CodeSigning
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Discovery
Imports System.Web.Services.Description
Imports System.Xml.Serialization
Imports Microsoft.Office.Interop
Imports OfficeOpenXml

#End Region


Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

#Region "Değişkenler"
    ''' <summary>
    ''' These per-screen lists are emptied and trimmed in sayfa_kapat when the screen closes.
    ''' </summary>
    Dim ZoomInfoArr As ArrayList
    Dim ActiveXTagRowIndex As ArrayList
    Dim ActiveXTagQueryTable As ArrayList
    Dim ActiveXObject As ArrayList
    Dim Web_CtrObjList As ArrayList
    Dim SymbolNameList As ArrayList

    Friend MyUsersListForWeb As ArrayList

    Friend ScriptBlocked As ArrayList 'bu 2 list ekranda aynı objelerin script kilidi acık mı
#End Region

    Friend WithEvents ZoomInTimer As System.Windows.Forms.Timer
    Friend WithEvents ZoomOutTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' With fonksiyon False every entry is a plain tag reference. With fonksiyon True every entry
    ''' is an action of the form "Action/arg\arg\...". Each entry in the result is again followed by
    ''' Chr(2).
    ''' </summary>
    Public Function grup_tag(ByVal input As String, ByVal fonksiyon As Boolean, ByVal ObjeStrIndex As Integer, ByVal TsObjeStrIndex As Integer, ByVal ObjeCell As Integer)
        Dim cikti As String
        Dim input_dizi = Split(input, Chr(2))
        Dim i As Integer
        If fonksiyon = False Then
            ' The loop stops at Length - 2, so the text after the final Chr(2) is dropped. Input
            ' is therefore expected to end with Chr(2).
            For i = 0 To input_dizi.Length - 2
                If input_dizi(i) <> "NotSet" Then
                    input_dizi(i) = tag_satır_ilk(input_dizi(i), ObjeStrIndex, TsObjeStrIndex, ObjeCell)
                Else
                    ' Unset slots are stored as -1, the same form as a missing index.
                    input_dizi(i) = -1
                End If
                cikti = cikti & input_dizi(i) & Chr(2)
            Next
        Else
            ' Without any Chr(2) separator there is no entry to rewrite, so the input comes back
            ' unchanged.
            If input_dizi.Length < 2 Then
                Return input
            End If
            For i = 0 To input_dizi.Length - 2
                ' MouseUp, ActiveX Method and PrintScreen entries are passed through untouched by
                ' the Else branch.
                If input_dizi(i) <> "MouseUp" And input_dizi(i).StartsWith("ActiveX Method") = False And input_dizi(i).StartsWith("PrintScreen") = False Then
                    Dim rowsinput = Split(input_dizi(i), "/")
                    ' Only the action name and the first "/" argument are kept. An entry with no
                    ' "/" still gets a trailing "/", so "Beep" becomes "Beep/".
                    cikti = rowsinput(0) & "/"
                    Dim SonKisim As String = ""
                    If rowsinput.Length > 1 Then
                        rowsinput = Split(input_dizi(i), "/")
                        cikti = rowsinput(0) & "/"
                        If rowsinput.Length > 1 Then
                            ' OpenScreen arguments are a screen name, not tags, so they are copied
                            ' verbatim.
                            If rowsinput(0) = "OpenScreen" Then
                                SonKisim = rowsinput(1)
                            Else
                                Dim rowsinput1 = Split(rowsinput(1), "\")
                                ' An argument without "\" is copied as is and gets no tag lookup.
                                If rowsinput1.Length = 1 Then
                                    SonKisim = SonKisim & rowsinput1(0)
                                Else
                                    Dim k As Integer
                                    ' Every part but the last is converted. ConsToTag keeps them
                                    ' literally, while the others go through tag_satır_ilk.
                                    For k = 0 To rowsinput1.Length - 2
                                        If rowsinput(0) = "ConsToTag" Then
                                            SonKisim = SonKisim & rowsinput1(k) & "\"
                                        ElseIf rowsinput(0) <> "PrintScreen" Then
                                            SonKisim = SonKisim & tag_satır_ilk(rowsinput1(k), ObjeStrIndex, TsObjeStrIndex, ObjeCell) & "\"
                                        End If
                                    Next
                                    ' After the For loop, k equals rowsinput1.Length - 1, the last
                                    ' part. For example, "SetTag/A\B" becomes "SetTag/" &
                                    ' tag_satır_ilk("A") & "\" & the index of "B".
                                    If rowsinput1.Length > 1 Then
                                        If rowsinput(0) = "E-mail" Or rowsinput(0) = "Sms" Then
                                            SonKisim = SonKisim & rowsinput1(k)
                                        Else
                                            ' Array.IndexOf yields -1 when the name is not in the
                                            ' tag table. E-mail and Sms keep their last part as
                                            ' literal text.
                                            SonKisim = SonKisim & Array.IndexOf(Tag_Creator.TagTableTagName, rowsinput1(k))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    input_dizi(i) = cikti & SonKisim
                Else
                    input_dizi(i) = input_dizi(i)
                End If
            Next
            ' The result is rebuilt from all entries, both rewritten and passed-through ones, so
            ' cikti must be reset here.
            cikti = ""
            For i = 0 To input_dizi.Length - 2
                cikti = cikti & input_dizi(i) & Chr(2)
            Next

        End If
        Return cikti
    End Function

    Private Sub RuntimeScreen_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any failing step is skipped, so unregistering and disposing still happen even if cleanup
        ' throws.
        On Error Resume Next
        ' When ReportAfterClose is set, the page cleanup is skipped for this one close and the
        ' flag is then reset.
        If ReportAfterClose = False Then
            Me.Visible = False
            sayfa_kapat()
        End If
        ReportAfterClose = False

        ' Remote screen numbers start at 9, so screen number n sits at index n - 9 in both
        ' parallel lists. Both lists must be removed at the same index to stay aligned.
        RuntimeScreen.RemoteScreen_Arr.RemoveAt(me_remote_screen_no - 9)
        RuntimeScreen.RemoteScreenName_Arr.RemoveAt(me_remote_screen_no - 9)


        RuntimeScreen.RemoteScreen_Arr.TrimToSize()
        RuntimeScreen.RemoteScreenName_Arr.TrimToSize()

        ' Clients numbered above this one shift down by one, so their n - 9 index still matches
        ' their new list position.
        For Each child As RuntimeScreen_Client In RuntimeScreen.RemoteScreen_Arr
            If child.me_remote_screen_no > me_remote_screen_no Then
                child.me_remote_screen_no -= 1
            End If
        Next

        ' The Tag_Creator column index equals the screen number. The decrement above keeps later
        ' clients pointing at their shifted columns.
        Me.Tag_Creator.DataGridView1.Columns.RemoveAt(me_remote_screen_no) 'bunu kaldırmamamız lazım Locations sorgusu için lazım 
        Dispose()

    End Sub

    Private Sub sayfa_kapat()
        On Error Resume Next
        ' The timers are stopped first so no tick touches the lists or the panel while they are
        ' being cleared and disposed.
        RefreshTimer.Enabled = False
        ZoomInTimer.Enabled = False
        ZoomOutTimer.Enabled = False

        ' Cell 13 of this screen's row holds an optional script that must run before the objects
        ' are torn down.
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(13).Value <> "NotSet" Then 'Bu alana yazılan scriptle ekran kapanmadan scriptler calıstırılır.
            script_run(AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(13).Value)

        End If

        ' Grids are found by a "DataGr" name prefix down to ten levels of nesting inside Panelim.
        ' A grid nested deeper is not saved.
        For Each grids As Control In Panelim.Controls
            If grids.Name.StartsWith("DataGr") Then
                grid_kaydet(grids)
            End If
            For Each grids2 As Control In grids.Controls
                If grids2.Name.StartsWith("DataGr") Then
                    grid_kaydet(grids2)
                End If
                For Each grids3 As Control In grids2.Controls
                    If grids3.Name.StartsWith("DataGr") Then
                        grid_kaydet(grids3)
                    End If
                    For Each grids4 As Control In grids3.Controls
                        If grids4.Name.StartsWith("DataGr") Then
                            grid_kaydet(grids4)
                        End If
                        For Each grids5 As Control In grids4.Controls
                            If grids5.Name.StartsWith("DataGr") Then
                                grid_kaydet(grids5)
                            End If
                            For Each grids6 As Control In grids5.Controls
                                If grids6.Name.StartsWith("DataGr") Then
                                    grid_kaydet(grids6)
                                End If
                                For Each grids7 As Control In grids6.Controls
                                    If grids7.Name.StartsWith("DataGr") Then
                                        grid_kaydet(grids7)
                                    End If
                                    For Each grids8 As Control In grids7.Controls
                                        If grids8.Name.StartsWith("DataGr") Then
                                            grid_kaydet(grids8)
                                        End If
                                        For Each grids9 As Control In grids8.Controls
                                            If grids9.Name.StartsWith("DataGr") Then
                                                grid_kaydet(grids9)
                                            End If
                                            For Each grids10 As Control In grids9.Controls
                                                If grids10.Name.StartsWith("DataGr") Then
                                                    grid_kaydet(grids10)
                                                End If
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        Next

        RuntimeAçık = False

        ' The lists are cleared and trimmed only after all grids are saved, because grid_kaydet
        ' still reads DataGridView1.
        ScriptBlocked.Clear()
        ScriptBlocked.TrimToSize()

        MyUsersListForWeb.Clear()
        MyUsersListForWeb.TrimToSize()

        ScreenObjectList.Clear()
        ScreenObjectList.TrimToSize()

        ObjeNameList.Clear()
        ObjeNameList.TrimToSize()

        WebVisibleObject.Clear()
        WebVisibleObject.TrimToSize()

        ZoomInfoArr.Clear()
        ZoomInfoArr.TrimToSize()

        SymbolObjeList.Clear()
        SymbolObjeList.TrimToSize()

        SymbolNameList.Clear()
        SymbolNameList.TrimToSize()

        SymbolVisibleList.Clear()
        SymbolVisibleList.TrimToSize()

        Web_CtrObjList.Clear()
        Web_CtrObjList.TrimToSize()


        ActiveXTagRowIndex.Clear()
        ActiveXTagRowIndex.TrimToSize()

        ActiveXTagQueryTable.Clear()
        ActiveXTagQueryTable.TrimToSize()

        ActiveXObject.Clear()
        ActiveXObject.TrimToSize()
        invisibleObje.Clear()
        invisibleObje.TrimToSize()
        DataGridView1.Rows.Clear()
        TSDatagrid.Rows.Clear()
        ToolTip1.Dispose()

        Panelim.Visible = False
        Panelim.Dispose()

        MemoryManagement.FlushMemory() 'ÇOK ÖNEMLİ YÖNETİMSİZ KULLANIRSAK PROGRAM HAFIZAYI ŞİŞİRİYOR


    End Sub
    ''' <summary>
    ''' Writes the grid's rows to the file named in cell 12 of its object row. Each row becomes one
    ''' line of "¶"-separated values followed by a color flag, and the file is overwritten each
    ''' time.
    ''' </summary>
    Private Sub grid_kaydet(ByVal sender As Object)
        Try
            obje_satır = obje_satır_bul(sender.name)
            ' obje_satır_bul gives the object row for the grid name. A row past the end of
            ' DataGridView1 means there is no entry, so nothing is written.
            If obje_satır > DataGridView1.Rows.Count - 1 Then Exit Sub 'Cünkü şuan obje ekleme sorunu oldugu için bazen burada sorun oluyor.
            Dim yazma As System.IO.StreamWriter
            Dim dosya_ismi As String = DataGridView1.Rows(obje_satır).Cells(12).Value
            Dim kayıt_sayısı As Integer
            ' When user-added rows are allowed, the last row is the empty new-row placeholder and
            ' is left out. An empty grid then gives -1, and the file is written empty.
            If sender.AllowUserToAddRows = True Then
                kayıt_sayısı = sender.RowCount - 2
            Else
                kayıt_sayısı = sender.RowCount - 1
            End If
            ' Indexes 0 to 4096 are written, so at most 4097 rows are saved.
            If kayıt_sayısı > 4096 Then kayıt_sayısı = 4096
            yazma = My.Computer.FileSystem.OpenTextFileWriter(dosya_ismi, False)
            Dim satır, kolon As Integer
            For satır = 0 To kayıt_sayısı
                Dim text As String = ""
                For kolon = 0 To sender.ColumnCount - 1
                    text = text & sender.Rows(satır).Cells(kolon).Value & "¶"
                Next
                ' The flag is "0¶" only when both the row's fore and back colors equal the
                ' template cell's style in column 1. For example, a plain row a, b, c gives
                ' "a¶b¶c¶0¶", and a recolored row ends in "1¶".
                If CType(sender.Rows(satır).DefaultCellStyle.ForeColor, Color) = DataGridView1.Item(1, obje_satır).Style.ForeColor Then    'buradaki Gridcontrol bize özellikleri aktarıp Datagridview yaratacgımız obje numarasını verir.
                    If CType(sender.Rows(satır).DefaultCellStyle.BackColor, Color) = DataGridView1.Item(1, obje_satır).Style.BackColor Then
                        text = text & "0¶"
                    Else
                        text = text & "1¶"
                    End If
                Else
                    text = text & "1¶"
                End If
                yazma.WriteLine(text)
            Next
            yazma.Close()
            ' In fast runtime mode of type 0, the file is also copied one folder up.
            If AnaSayfa.fast_runtime <> "" And AnaSayfa.fast_runtime_type = 0 Then
                Dim yolSource As String = "" 'verinin yazıldığı yer
                Dim text2 As String()
                Dim kayıt2 As Integer
                text2 = Split(dosya_ismi, "\")

                ' The path is rebuilt without its parent folder. "C:\P\D\g.txt" splits into 4
                ' parts, the loop keeps "C:\P\", and kayıt2 ends at 2, so the copy goes to
                ' "C:\P\g.txt".
                For kayıt2 = 0 To text2.Length - 3
                    yolSource = yolSource & text2(kayıt2) & "\"
                Next
                ' A path with no "\" gives a single part, so this test fails and nothing is
                ' copied.
                If text2.Length > kayıt2 + 1 Then
                    yolSource = yolSource & text2(kayıt2 + 1)
                    FileCopy(dosya_ismi, yolSource)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub ExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportExcel.Click
        ' The export needs a professional license and at least one row in Last_obje.
        If AnaSayfa.Professional = False Then 'Profesyonel sürüm değilse
            MsgBox("You have not professional license! You can not using this feature.")
            Exit Sub
        End If
        If Last_obje.RowCount = 0 Then Exit Sub

        ExportExcelExcellYokmus()


    End Sub

    Private Sub ExportExcelExcellYokmus()
        Dim savefile As System.Windows.Forms.SaveFileDialog
        Dim progressbar1 As System.Windows.Forms.ProgressBar
        Dim r As Integer
        Dim c As Integer
        Try

            savefile = New SaveFileDialog
            savefile.Filter = "Excel files (*.xlsx)|*.xlsx"
            If savefile.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' The progress bar is laid over the grid being exported, and its Maximum is the
                ' row count.
                progressbar1 = New ProgressBar
                progressbar1.Name = "progressbar1"
                Me.Controls.Add(progressbar1)
                progressbar1.Location = Last_obje.Location
                progressbar1.Width = Last_obje.Width
                progressbar1.Maximum = Last_obje.RowCount
                progressbar1.BringToFront()
                ' The header texts fill row 1 and the data starts at row 2, because EPPlus cell
                ' addresses are 1-based.
                Using excel As New ExcelPackage

                excel.Workbook.Worksheets.Add("Sheet 1")
                For c = 0 To Last_obje.ColumnCount - 1
                    excel.Workbook.Worksheets(1).Cells(1, c + 1).Value = Last_obje.Columns(c).HeaderText()
                Next


                ' Values are written cell by cell. Value runs from 0 to RowCount - 1, so the bar
                ' stops one step short of Maximum.
                For r = 0 To Last_obje.RowCount - 1
                    progressbar1.Value = r

                    For c = 0 To Last_obje.ColumnCount - 1
                        excel.Workbook.Worksheets(1).Cells(r + 2, c + 1).Value = Last_obje.Rows(r).Cells(c).Value()
                    Next

                Next
                progressbar1.Dispose()
                Dim fi As New System.IO.FileInfo(savefile.FileName)

                ' The file is written only here, after all cells are filled. Any exception in the
                ' export is shown in a message box.
                excel.SaveAs(fi)
                End Using
            End If
        Catch exceLHata As Exception
            MsgBox(exceLHata.Message)
        End Try
    End Sub
End Class
