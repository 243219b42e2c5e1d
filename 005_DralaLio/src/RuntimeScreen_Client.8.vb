' Builds the HTML page that shows a runtime screen in a browser, formats tag values for display,
' and evaluates comparison conditions against tag values. make_html writes one page per form
' caption into WWWRoot under the project folder. The page's script polls 'images/<caption>.png' on
' a timer, passing a command, a name and a value as '?'-separated URL parts. Unless CheckBox15 is
' checked, the script also fetches clickable regions and turns clicks and mouse moves on the image
' into those commands. TextGetir and CompareResult read the object grid, Tag_Creator's grid and
' ValueObject.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math
Imports System.IO
Imports System.Web.HttpUtility
Imports System.IO.Ports
Imports System.Management
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.IO.Compression
Imports Microsoft.VisualBasic
Imports System.Security.AccessControl
Imports System.Timers
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The whole document is built as one string and is written only if
    ''' &lt;project_folder&gt;\WWWRoot already exists; otherwise nothing is written. Any error jumps
    ''' to hata and is shown in a message box.
    ''' </summary>
    Private Sub make_html()
        On Error GoTo hata
        ' The form caption names both the html file and the polled image 'images/<caption>.png',
        ' so both always use the same name.
        Dim first_name As String = Me.Text
        Dim myStringToWrite As String = "<html>" & vbNewLine
        myStringToWrite &= "<head>" & vbNewLine
        myStringToWrite &= "<meta http-equiv=" & Chr(34) & "content-type" & Chr(34) & " content=" & Chr(34) & "text/html; charset=utf-8" & Chr(34) & " />" & vbNewLine
        myStringToWrite &= "<script language='JavaScript' charset='utf-8'><!--" & vbNewLine

        ' ima is replaced by refreshIt on every poll; loadImageComplate copies its src into the
        ' visible 'cross' img.
        myStringToWrite &= "var ima = new Image();" & vbNewLine

        ' With CheckBox15 unchecked the page is interactive: GetCoor, get_komut and the mouse
        ' handlers are emitted. When it is checked, only the refresh loop is generated.
        If ControlPanel.CheckBox15.Checked = False Then

            ' The text returned by make_array goes in front of GetCoor, which later reassigns
            ' coor_x1 through coor_name.
            myStringToWrite &= make_array() & vbNewLine
            myStringToWrite &= "function GetCoor(){" & vbNewLine
            myStringToWrite &= "var StrSp = document.URL;" & vbNewLine
            myStringToWrite &= "var sURL = StrSp.split('?');" & vbNewLine
            myStringToWrite &= "StrSp = sURL[0];" & vbNewLine
            ' The URL is derived from the page's own address: anything after the first '?' is
            ' dropped, and the last four characters ('html') become 'png'. A random cache breaker
            ' and '?get_coor' are then appended, e.g. '.../Main.html?a' becomes
            ' '.../Main.png?0.37?get_coor'.
            myStringToWrite &= "var theUrl = StrSp.substring(0, StrSp.length - 4) + 'png?' + Math.random() + '?get_coor';" & vbNewLine

            myStringToWrite &= "xmlhttp = new XMLHttpRequest();" & vbNewLine
            ' The third argument false makes the request synchronous, so the region arrays are
            ' filled before the next statement runs.
            myStringToWrite &= "xmlhttp.open('GET',theUrl,false);" & vbNewLine
            myStringToWrite &= "xmlhttp.send(null);" & vbNewLine
            myStringToWrite &= "var fileContent = xmlhttp.responseText;" & vbNewLine

            ' The reply holds seven Chr(2)-separated fields, each a Chr(3)-separated list, in the
            ' order x1, x2, y1, y2, kind, title, name. The same index in every list describes one
            ' region.
            myStringToWrite &= "var ArrayList = fileContent.split('" & Chr(2) & "');" & vbNewLine

            myStringToWrite &= "coor_x1 = ArrayList[0].split('" & Chr(3) & "');" & vbNewLine
            myStringToWrite &= "coor_x2 = ArrayList[1].split('" & Chr(3) & "');" & vbNewLine
            myStringToWrite &= "coor_y1 = ArrayList[2].split('" & Chr(3) & "');" & vbNewLine
            myStringToWrite &= "coor_y2 = ArrayList[3].split('" & Chr(3) & "');" & vbNewLine
            myStringToWrite &= "coor_k = ArrayList[4].split('" & Chr(3) & "');" & vbNewLine
            myStringToWrite &= "coor_title = ArrayList[5].split('" & Chr(3) & "');" & vbNewLine
            myStringToWrite &= "coor_name = ArrayList[6].split('" & Chr(3) & "');" & vbNewLine

            myStringToWrite &= "}" & vbNewLine
        End If

        myStringToWrite &= "function ilk() {" & vbNewLine
        ' ilk runs on body load, requesting the first image and starting the poll loop with
        ' command "0".
        myStringToWrite &= "ima.src= 'images/" & first_name & ".png?' + Math.random(); + '?0?0?0'" & vbNewLine
        ' The delay is NumericUpDown13 plus 100 ms (e.g. 400 gives 500 ms). It is fixed into the
        ' page text, so a new value only takes effect after make_html runs again.
        myStringToWrite &= "refreshIt_timer=setTimeout('refreshIt(" & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & ")'," & ControlPanel.NumericUpDown13.Value + 100 & ");" & vbNewLine
        myStringToWrite &= "}" & vbNewLine
        ' The current ima.src is loaded into a fresh Image and swapped into 'cross' only in its
        ' onload handler, so the shown picture changes only once the new one has loaded. In
        ' interactive mode, each load also refreshes the regions through GetCoor.
        myStringToWrite &= "function loadImageComplate(){" & vbNewLine
        myStringToWrite &= "var image = new Image();" & vbNewLine
        myStringToWrite &= "image.src=ima.src;" & vbNewLine
        myStringToWrite &= "image.onload = function() { " & vbNewLine
        myStringToWrite &= "document.getElementById('cross').src=image.src;" & vbNewLine
        If ControlPanel.CheckBox15.Checked = False Then
            myStringToWrite &= "GetCoor();" & vbNewLine
        End If
        myStringToWrite &= "}" & vbNewLine
        myStringToWrite &= "}" & vbNewLine

        myStringToWrite &= "var refreshIt_timer;" & vbNewLine
        myStringToWrite &= "var refreshIt_2_timer;" & vbNewLine

        ' refreshIt_2 restarts the refreshIt poll after refreshIt_2_timer fires.
        myStringToWrite &= "function refreshIt_2() {" & vbNewLine

        myStringToWrite &= "clearTimeout(refreshIt_timer);" & vbNewLine
        myStringToWrite &= "refreshIt_timer=setTimeout('refreshIt(" & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & ")'," & ControlPanel.NumericUpDown13.Value + 100 & ");" & vbNewLine

        myStringToWrite &= "}" & vbNewLine

        myStringToWrite &= "function refreshIt(komut,isim,val) {" & vbNewLine

        ' Each command-0 poll pushes refreshIt_2 back to twice the poll delay (1000 ms for a 500
        ' ms poll). While polls keep arriving on time, it never fires.
        myStringToWrite &= "if(komut==0){clearTimeout(refreshIt_2_timer);" & vbNewLine
        myStringToWrite &= "refreshIt_2_timer=setTimeout('refreshIt_2()'," & (ControlPanel.NumericUpDown13.Value + 100) * 2 & ");" & vbNewLine
        myStringToWrite &= "}" & vbNewLine

        myStringToWrite &= "ima=new Image();" & vbNewLine
        ' The request carries a cache breaker, the command, a name and the URL-encoded value, e.g.
        ' 'images/Main.png?0.42?2?Tag1?12.5'.
        myStringToWrite &= "ima.src= 'images/" & first_name & ".png?' + Math.random() + '?' + komut + '?' + isim + '?' + encodeURIComponent(val);" & vbNewLine
        ' loadImageComplate is called right here; its own onload handler does the waiting for the
        ' image.
        myStringToWrite &= "ima.onloadcomplete=loadImageComplate();" & vbNewLine

        ' Only command 0 reschedules itself. Commands 2 and 3 sent from clicks are single
        ' requests.
        myStringToWrite &= "if(komut==0)refreshIt_timer=setTimeout('refreshIt(" & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & ")'," & ControlPanel.NumericUpDown13.Value + 100 & ");" & vbNewLine

        myStringToWrite &= "}" & vbNewLine

        If ControlPanel.CheckBox15.Checked = False Then
            ' get_komut scans regions in order, with inclusive bounds (x1<=x<=x2, y1<=y<=y2), and
            ' acts on the first match. tip 1 is a click; tip 0 is a move, which only sets the
            ' cursor.
            myStringToWrite &= "function get_komut(pos_x,pos_y,tip){" & vbNewLine
            myStringToWrite &= "for (index = 0; index < coor_x1.length; index++){" & vbNewLine
            myStringToWrite &= "if(coor_x1[index]<=pos_x && coor_x2[index]>=pos_x){" & vbNewLine
            myStringToWrite &= "if(coor_y1[index]<=pos_y && coor_y2[index]>=pos_y){" & vbNewLine
            ' Kind '1' is a button and kind '2' a text entry. A click on any other kind, or
            ' outside every region, sends command 3.
            myStringToWrite &= "switch(coor_k[index]){" & vbNewLine
            myStringToWrite &= "case '1':" & vbNewLine
            myStringToWrite &= "document.getElementById('cross').style.cursor='pointer';" & vbNewLine
            myStringToWrite &= "if(tip==1){" & vbNewLine
            ' CheckBox18 decides when the page is generated whether a button click first asks for
            ' confirmation, showing the region title.
            If ControlPanel.CheckBox18.Checked = True Then
                myStringToWrite &= "var r=confirm(coor_title[index]);" & vbNewLine
            Else
                myStringToWrite &= "var r=true;" & vbNewLine
            End If
            myStringToWrite &= "if(r==true){" & vbNewLine
            myStringToWrite &= "xmlHttp = new XMLHttpRequest();" & vbNewLine
            ' A button click sends command 1 with the region name and waits for the reply. Any
            ' reply other than 'DevamXxXDevam' is used as a URL to navigate to; that exact reply
            ' sends command 3 instead.
            myStringToWrite &= "xmlHttp.open( 'GET', 'images/" & first_name & ".png?' + Math.random() + '?1?' + coor_name[index] + '?0' , false);" & vbNewLine
            myStringToWrite &= "xmlHttp.send( null );" & vbNewLine
            myStringToWrite &= "var res = xmlHttp.responseText;" & vbNewLine
            myStringToWrite &= "if(res != 'DevamXxXDevam'){" & vbNewLine
            myStringToWrite &= "window.location.href = res" & vbNewLine
            myStringToWrite &= "}else refreshIt(" & Chr(34) & "3" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & ");" & vbNewLine
            myStringToWrite &= "}" & vbNewLine
            myStringToWrite &= "}" & vbNewLine
            myStringToWrite &= "return 0;" & vbNewLine
            myStringToWrite &= "break;" & vbNewLine

            myStringToWrite &= "case '2':" & vbNewLine
            myStringToWrite &= "document.getElementById('cross').style.cursor='text';" & vbNewLine
            myStringToWrite &= "if(tip==1){" & vbNewLine
            ' Cancel returns null and nothing is sent, while an empty entry still sends command 2
            ' with an empty value.
            myStringToWrite &= "var val = prompt(coor_title[index], '');" & vbNewLine

            myStringToWrite &= "if(val!= null)refreshIt(" & Chr(34) & "2" & Chr(34) & ",coor_name[index],val);" & vbNewLine

            myStringToWrite &= "}" & vbNewLine
            myStringToWrite &= "return 0;" & vbNewLine
            myStringToWrite &= "break;" & vbNewLine
            myStringToWrite &= "default:" & vbNewLine
            myStringToWrite &= "if(tip==1)refreshIt(" & Chr(34) & "3" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & ");" & vbNewLine
            myStringToWrite &= "return 0;" & vbNewLine
            myStringToWrite &= "}" & vbNewLine
            myStringToWrite &= "}" & vbNewLine
            myStringToWrite &= "}" & vbNewLine
            myStringToWrite &= "}" & vbNewLine
            myStringToWrite &= "document.getElementById('cross').style.cursor='default';" & vbNewLine
            myStringToWrite &= "if(tip==1)refreshIt(" & Chr(34) & "3" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & "," & Chr(34) & "0" & Chr(34) & ");" & vbNewLine
            myStringToWrite &= "}" & vbNewLine

            myStringToWrite &= "function point_click(event){" & vbNewLine
            ' The position comes from offsetX/offsetY when these are non-zero. Otherwise it is the
            ' page coordinate minus pointer_div's offset, so an exact 0 offset also takes this
            ' fallback.
            myStringToWrite &= "pos_x = event.offsetX?(event.offsetX):event.pageX-document.getElementById('pointer_div').offsetLeft;" & vbNewLine
            myStringToWrite &= "pos_y = event.offsetY?(event.offsetY):event.pageY-document.getElementById('pointer_div').offsetTop;" & vbNewLine
            myStringToWrite &= "get_komut(pos_x,pos_y,'1');" & vbNewLine
            ' No vbNewLine follows this brace, so point_move starts on the same line of the
            ' script.
            myStringToWrite &= "}"


            myStringToWrite &= "function point_move(event){" & vbNewLine
            myStringToWrite &= "pos_x = event.offsetX?(event.offsetX):event.pageX-document.getElementById('pointer_div').offsetLeft;" & vbNewLine
            myStringToWrite &= "pos_y = event.offsetY?(event.offsetY):event.pageY-document.getElementById('pointer_div').offsetTop;" & vbNewLine
            myStringToWrite &= "get_komut(pos_x,pos_y,'0');" & vbNewLine
            myStringToWrite &= "}" & vbNewLine
        End If
        myStringToWrite &= "</script>" & vbNewLine

        myStringToWrite &= "</head>" & vbNewLine
        myStringToWrite &= "<body onLoad='ilk()'>" & vbNewLine
        myStringToWrite &= "<form name='pointform' method='post'>" & vbNewLine
        ' Only the interactive variant attaches the click and move handlers to the img.
        If ControlPanel.CheckBox15.Checked = False Then
            myStringToWrite &= "<img  src='images/" & first_name & ".png?0' id='cross' name='image' onclick='point_click(event)' onmousemove='point_move(event)' onloadcomplete='loadImageComplate()'>" & vbNewLine
        Else
            myStringToWrite &= "<img  src='images/" & first_name & ".png?0' id='cross' name='image' onloadcomplete='loadImageComplate()'>" & vbNewLine
        End If

        myStringToWrite &= "</form>" & vbNewLine
        ' RuntimeScreen.WebNaviBut is added inside the body after the form.
        myStringToWrite &= RuntimeScreen.WebNaviBut

        myStringToWrite &= "</body></html>" & vbNewLine


        If System.IO.Directory.Exists(AnaSayfa.project_folder & "\WWWRoot") = True Then
            Dim myWriter As System.IO.StreamWriter
            ' Passing only a path to StreamWriter overwrites an existing file and writes UTF-8,
            ' matching the charset in the meta tag.
            myWriter = New System.IO.StreamWriter(AnaSayfa.project_folder & "\WWWRoot\" & first_name & ".html")

            myWriter.Write(myStringToWrite)
            myWriter.Close()
        End If

        Exit Sub
hata:
        MsgBox(Err.Description)
    End Sub


    ''' <summary>
    ''' An empty column 16 on the object row returns the tag's raw column 3 value. Otherwise column
    ''' 16 is a ';'-separated list: part 0 is the decimal count, part 1 is "1" for group separators,
    ''' and part 4 is a suffix added after a space. With fewer than five parts, arr(4) throws, since
    ''' nothing here handles errors.
    ''' </summary>
    Public Function TextGetir(ByVal obje_satır As Integer, ByVal tag_row As Integer)
        If DataGridView1.Rows(obje_satır).Cells(16).Value = "" Then
            Return Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value
        Else

            Dim ek As String = ""
            Dim arr() As String = Split(DataGridView1.Rows(obje_satır).Cells(16).Value, ";")

            If Not arr(4) = "" Then ek = " " & arr(4)

            Dim value As Single
            Dim value2 As UInt16
            Dim value3 As Int16
            Dim value4 As UInt32
            Dim value5 As Int32

            ' The type text in column 2 selects the format, so the strings, including the spelling
            ' "Usigned", must match the stored values exactly.
            Select Case Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value.ToString
                Case "Floatpoint"
                    ' Example: decimals "2", separators "1", suffix "bar" and a resulting value of
                    ' 1234.5 give "1,234.50 bar" with N2 in a culture that groups with commas.
                    ' With separators off, F2 gives "1234.50 bar".
                    value = Me.AnaSayfa.DecimalSeparatorCalc(Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value, CInt(arr(0)))
                    If arr(1) = "1" Then
                        Return value.ToString("N" & arr(0)) & ek
                    Else
                        Return value.ToString("F" & arr(0)) & ek
                    End If

                Case "Usigned int16"
                    ' Val parses the leading number as a Double. Assigning it to UInt16 rounds it
                    ' and throws OverflowException when it is out of range, e.g. -1 or 70000; the
                    ' integer cases below behave the same for their own ranges.
                    value2 = Val(Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value)
                    If arr(1) = "1" Then
                        Return value2.ToString("N0") & ek
                    Else
                        Return value2.ToString & ek
                    End If
                Case "Signed int16"
                    value3 = Val(Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value)
                    If arr(1) = "1" Then
                        Return value3.ToString("N0") & ek
                    Else
                        Return value3.ToString & ek
                    End If
                Case "Usigned int32"
                    value4 = Val(Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value)
                    If arr(1) = "1" Then
                        Return value4.ToString("N0") & ek
                    Else
                        Return value4.ToString & ek
                    End If
                Case "Signed int32"
                    value5 = Val(Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value)
                    If arr(1) = "1" Then
                        Return value5.ToString("N0") & ek
                    Else
                        Return value5.ToString & ek
                    End If
                ' Unlisted types return the raw value without the suffix.
                Case Else
                    Return Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value.ToString
            End Select

        End If
    End Function
    ''' <summary>
    ''' The query is "&lt;kind&gt;Chr(2)&lt;operand&gt;Chr(2)&lt;operator code&gt;", and fewer than
    ''' three parts give False. The result is True when the comparison does NOT hold, e.g. code 1
    ''' returns False when ValueObject(TagIndex) &gt; operand and True otherwise.
    ''' </summary>
    Public Function CompareResult(ByVal query As String, ByVal TagIndex As Integer)
        ' With Resume Next, no exception leaves this function.
        On Error Resume Next
        Dim arr_txt() As String = Split(query, Chr(2))
        If arr_txt.Length < 3 Then
            Return False
        End If
        If arr_txt(0) = "Tag" Then
            ' Kind "Tag" means the operand is a tag name, looked up in
            ' Tag_Creator.TagTableTagName; an unknown name gives False. The found position is used
            ' as an index into ValueObject.
            Dim tag_index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, arr_txt(1))
            If tag_index = -1 Then
                Return False
            End If

            ' The operator text is compared with numeric Case values, so it is converted to a
            ' number. The codes are 0 =, 1 >, 2 >=, 3 <, 4 <=, 5 <>, and any other code reaches
            ' the final Return False.
            Select Case arr_txt(2)
                Case 0
                    If ValueObject(TagIndex) = ValueObject(tag_index) Then
                        Return False
                    Else
                        Return True
                    End If

                Case 1
                    If ValueObject(TagIndex) > ValueObject(tag_index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case 2
                    If ValueObject(TagIndex) >= ValueObject(tag_index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case 3
                    If ValueObject(TagIndex) < ValueObject(tag_index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case 4
                    If ValueObject(TagIndex) <= ValueObject(tag_index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case 5
                    If ValueObject(TagIndex) <> ValueObject(tag_index) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
        Else
            ' Any other kind compares ValueObject(TagIndex) with the operand text itself. Example:
            ' operand "10", code 3 and a value of 5: 5 < 10 holds, so the result is False.
            Select Case arr_txt(2)
                Case 0
                    If ValueObject(TagIndex) = arr_txt(1) Then
                        Return False
                    Else
                        Return True
                    End If

                Case 1
                    If ValueObject(TagIndex) > arr_txt(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case 2
                    If ValueObject(TagIndex) >= arr_txt(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case 3
                    If ValueObject(TagIndex) < arr_txt(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case 4
                    If ValueObject(TagIndex) <= arr_txt(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case 5
                    If ValueObject(TagIndex) <> arr_txt(1) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
        End If
        Return False
    End Function
End Class
