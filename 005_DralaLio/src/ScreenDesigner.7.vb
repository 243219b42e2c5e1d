' Shows the selected object's text settings in the designer's property panel and writes the user's
' edits back to the active Screen. TextGetir reads the object's row in the Screen's grid into the
' panel, and it calls CompareMethodGet to unpack the trigger expression kept in the Tag of cell
' 28. The edit handlers copy each value into the Screen's matching control, run that Screen's own
' KeyDown handler with a synthetic Enter key, and read the result back. A trigger expression is
' three parts joined by Chr(2): the kind (Con or Tag), a constant or a tag name, and the compare
' code that CompareType reads from the Exp buttons. Before any Con expression is stored,
' ConstantTextCheck checks the constant against the trigger tag's type. Every handler works on
' whatever Screen is the active MDI child, at its row obje_satır.
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits CompStr on Chr(2) and loads the page chosen by PropertyName, which must be Text, Fore
    ''' Color, Back Color, Image, Animation or Enable; any other name changes nothing. Example:
    ''' "Con" &amp; Chr(2) &amp; "25" &amp; Chr(2) &amp; "3" puts 25 in the constant box, checks the
    ''' constant choice and checks Exp_3. The return value is always an empty string, and TextGetir
    ''' ignores it.
    ''' </summary>
    Function CompareMethodGet(ByVal CompStr As String, ByVal PropertyName As String)
        ' Yeni sisteme göre epxresionları kontrol eden ve gerekli değerleri ayarlayan kısım
        On Error Resume Next
        Dim Constant As Boolean
        Dim ConstantStr As String
        Dim TagStr As String
        Dim value As String()
        Dim TypeInteger As Integer
        Dim Tag As Boolean
        ' Constant and Tag both start False, so the branches below set exactly one of them to
        ' True.
        value = Split(CompStr, Chr(2))

        ConstantStr = ""
        TagStr = ""
        ' Input that does not split into exactly three parts, such as an empty string, falls back
        ' to constant 0 with compare code 1.
        If value.Length = 3 Then
            ' Only the exact text Con selects constant mode; any other first part is read as a
            ' tag-name expression.
            If value(0) = "Con" Then
                Constant = True
                ConstantStr = value(1)
                ' If value(2) is not numeric, the conversion error is skipped, TypeInteger stays 0
                ' and Exp_0 is checked.
                TypeInteger = value(2)
            Else
                Tag = True
                TagStr = value(1)
                TypeInteger = value(2)
            End If
        Else
            Constant = True
            ConstantStr = "0"
            TypeInteger = 1

        End If

        Select Case PropertyName

            Case "Text"
                TextTriggerTag2.Text = TagStr
                TextConstantText.Text = ConstantStr
                TextConstant.Checked = Constant
                TextTag.Checked = Tag

                ' The constant box can be edited only in constant mode, and the tag picker button
                ' works only in tag mode. TextConstant_CheckedChanged applies the same pairing
                ' when the user switches modes.
                TextConstantText.Enabled = Constant
                TextTriggerTag2Set.Enabled = Tag

                ' A code outside 0 to 5 checks no compare button, so whatever was checked before
                ' stays checked.
                Select Case TypeInteger
                    Case 0
                        TextExp_0.Checked = True
                    Case 1
                        TextExp_1.Checked = True
                    Case 2
                        TextExp_2.Checked = True
                    Case 3
                        TextExp_3.Checked = True
                    Case 4
                        TextExp_4.Checked = True
                    Case 5
                        TextExp_5.Checked = True

                End Select

            ' Fore Color, Back Color, Image, Animation and Enable repeat the Text case, each on
            ' its own set of controls.
            Case "Fore Color"
                ForeTriggerTag2.Text = TagStr
                ForeConstantText.Text = ConstantStr
                ForeConstant.Checked = Constant
                ForeTag.Checked = Tag

                ForeConstantText.Enabled = Constant
                ForeTriggerTag2Set.Enabled = Tag

                Select Case TypeInteger
                    Case 0
                        ForeExp_0.Checked = True
                    Case 1
                        ForeExp_1.Checked = True
                    Case 2
                        ForeExp_2.Checked = True
                    Case 3
                        ForeExp_3.Checked = True
                    Case 4
                        ForeExp_4.Checked = True
                    Case 5
                        ForeExp_5.Checked = True

                End Select

            Case "Back Color"
                BackTriggerTag2.Text = TagStr
                BackConstantText.Text = ConstantStr
                BackConstant.Checked = Constant
                BackTag.Checked = Tag

                BackConstantText.Enabled = Constant
                BackTriggerTag2Set.Enabled = Tag

                Select Case TypeInteger
                    Case 0
                        BackExp_0.Checked = True
                    Case 1
                        BackExp_1.Checked = True
                    Case 2
                        BackExp_2.Checked = True
                    Case 3
                        BackExp_3.Checked = True
                    Case 4
                        BackExp_4.Checked = True
                    Case 5
                        BackExp_5.Checked = True

                End Select

            Case "Image"
                ImageTriggerTag2.Text = TagStr
                ImageConstantText.Text = ConstantStr
                ImageConstant.Checked = Constant
                ImageTag.Checked = Tag

                ImageConstantText.Enabled = Constant
                ImageTriggerTag2Set.Enabled = Tag

                Select Case TypeInteger
                    Case 0
                        ImageExp_0.Checked = True
                    Case 1
                        ImageExp_1.Checked = True
                    Case 2
                        ImageExp_2.Checked = True
                    Case 3
                        ImageExp_3.Checked = True
                    Case 4
                        ImageExp_4.Checked = True
                    Case 5
                        ImageExp_5.Checked = True

                End Select

            Case "Animation"
                AnimationTriggerTag2.Text = TagStr
                AnimationConstantText.Text = ConstantStr
                AnimationConstant.Checked = Constant
                AnimationTag.Checked = Tag

                AnimationConstantText.Enabled = Constant
                AnimationTriggerTag2Set.Enabled = Tag

                Select Case TypeInteger
                    Case 0
                        AnimationExp_0.Checked = True
                    Case 1
                        AnimationExp_1.Checked = True
                    Case 2
                        AnimationExp_2.Checked = True
                    Case 3
                        AnimationExp_3.Checked = True
                    Case 4
                        AnimationExp_4.Checked = True
                    Case 5
                        AnimationExp_5.Checked = True

                End Select

            Case "Enable"
                EnableTriggerTag2.Text = TagStr
                EnableConstantText.Text = ConstantStr
                EnableConstant.Checked = Constant
                EnableTag.Checked = Tag

                EnableConstantText.Enabled = Constant
                EnableTriggerTag2Set.Enabled = Tag

                Select Case TypeInteger
                    Case 0
                        EnableExp_0.Checked = True
                    Case 1
                        EnableExp_1.Checked = True
                    Case 2
                        EnableExp_2.Checked = True
                    Case 3
                        EnableExp_3.Checked = True
                    Case 4
                        EnableExp_4.Checked = True
                    Case 5
                        EnableExp_5.Checked = True

                End Select


        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Returns the code of the first checked compare button on the named page. The names accepted
    ''' here are Text, Fore, Back, Image, Animation and Enable. If no button is checked or the name
    ''' is unknown, the result is 0, which is the same as the first button's code.
    ''' </summary>
    Function CompareType(ByVal PropertyName As String)
        ' Hangi expression daha sonra bunlar manage veritabanına kaydediliyor.
        '0 = TagEqualConst; 1 = TagNotEqualConst; 2 = TagGreaterConst 3 = TagGreaterEqConst; 4 = TagSmallerConst; 5 = TagSmallerEqConst;
        On Error Resume Next

        Select Case PropertyName
            Case "Text"
                If TextExp_0.Checked Then Return 0
                If TextExp_1.Checked Then Return 1
                If TextExp_2.Checked Then Return 2
                If TextExp_3.Checked Then Return 3
                If TextExp_4.Checked Then Return 4
                If TextExp_5.Checked Then Return 5
            Case "Fore"
                If ForeExp_0.Checked Then Return 0
                If ForeExp_1.Checked Then Return 1
                If ForeExp_2.Checked Then Return 2
                If ForeExp_3.Checked Then Return 3
                If ForeExp_4.Checked Then Return 4
                If ForeExp_5.Checked Then Return 5
            Case "Back"
                If BackExp_0.Checked Then Return 0
                If BackExp_1.Checked Then Return 1
                If BackExp_2.Checked Then Return 2
                If BackExp_3.Checked Then Return 3
                If BackExp_4.Checked Then Return 4
                If BackExp_5.Checked Then Return 5
            Case "Image"
                If ImageExp_0.Checked Then Return 0
                If ImageExp_1.Checked Then Return 1
                If ImageExp_2.Checked Then Return 2
                If ImageExp_3.Checked Then Return 3
                If ImageExp_4.Checked Then Return 4
                If ImageExp_5.Checked Then Return 5
            Case "Animation"
                If AnimationExp_0.Checked Then Return 0
                If AnimationExp_1.Checked Then Return 1
                If AnimationExp_2.Checked Then Return 2
                If AnimationExp_3.Checked Then Return 3
                If AnimationExp_4.Checked Then Return 4
                If AnimationExp_5.Checked Then Return 5
            Case "Enable"
                If EnableExp_0.Checked Then Return 0
                If EnableExp_1.Checked Then Return 1
                If EnableExp_2.Checked Then Return 2
                If EnableExp_3.Checked Then Return 3
                If EnableExp_4.Checked Then Return 4
                If EnableExp_5.Checked Then Return 5

        End Select
        Return 0
    End Function
    ''' <summary>
    ''' Returns 0 when the trigger tag is unknown or the constant fails Tag_Creator.integer_kontrol
    ''' for that tag's type. Otherwise it returns Tag_Creator.Ret_Sayi. Callers put the result back
    ''' into the constant box, so a rejected entry is shown as 0.
    ''' </summary>
    Function ConstantTextCheck(ByVal TriggerTageName As String, ByVal ConsStr As String)
        ' Buradaki trigger tagin associated olduğu tagin tipine göre girilen constant değerin uygunluğu kontrol ediliyor.
        On Error Resume Next
        'önce tagname buluyor standart nettene göre.
        Dim myIndex1 = Array.IndexOf(Tag_Creator.TagTableTagName, TriggerTageName)
        'Eğer bulunamıyorsa o isimdeki tagin olma ihtimali yoktur.O yüzden biz yinede bakıyoruz.
        If myIndex1 = -1 Then
            ' The tag is not in the user tag table, so the built-in tag list is searched next; the
            ' index found there picks the type from StandartTagTip.
            myIndex1 = Array.IndexOf(Tag_Creator.standarttag, TriggerTageName)
            'şimdi standart tagların arasından bakıyoruz eğer onlar arasındaysa.
            If myIndex1 = -1 Then
                Return 0
                'burada tag diye bir şey yok
            Else
                'internal tagın sınırınamısına bakıyor.
                Dim yenivalue As String = ConsStr
                If Tag_Creator.integer_kontrol(Tag_Creator.StandartTagTip(myIndex1), yenivalue) = False Then
                    Return 0
                    '2 yani int16 daha büyükse bu değer uygun değil.Ve Direk 0 veriyor
                Else
                    ' The result comes from Tag_Creator.Ret_Sayi as it stands after the check, not
                    ' from ConsStr directly.
                    Return Tag_Creator.Ret_Sayi
                    'uyuyorsa olduğu gibi veriyor.

                End If
            End If
        Else
            'buraya geliyorsa standart tagların arasında yok demektir sadece birde burada arıyor.
            If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(myIndex1).Cells(2).Value, ConsStr) = False Then
                Return 0
                '2 yani int16 daha büyükse bu değer uygun değil.Ve Direk 0 veriyor
            Else
                ' For a user tag, the type is taken from cell 2 of the row at the same index in
                ' Tag_Creator.DataGridView1. TagTableTagName and that grid's rows must therefore
                ' stay in the same order.
                Return Tag_Creator.Ret_Sayi
                '2 yani int 16 uyuyorsa olduğu gibi veriyor.

            End If
        End If

        Return ConsStr

    End Function
    ''' <summary>
    ''' Loads the Text page for the selected object of Screen s. The prefix of s.obje.Name decides
    ''' which fields are shown. Values come from row s.obje_satır of s.DataGridView1: cell 1 is the
    ''' on text, cell 2 the off text, 28 the trigger tag, 18 the tooltip, 9 the alignment, 11 the
    ''' maximum length and 12 the multiline or auto size flag. The font comes from column 0's cell
    ''' style.
    ''' </summary>
    Sub TextGetir(ByVal s As Screen)
        'text için location ve nameguncelleme_
        On Error Resume Next

        TextGroupBox.Visible = True

        Dim KontrolTip As String

        KontrolTip = s.obje.Name

        ' Only buttons, check boxes, radio buttons, text boxes, group boxes, tab pages and labels
        ' get the on, off and trigger text fields. The match is on the name prefix, so an object
        ' whose name lacks one of these prefixes loses the fields.
        If KontrolTip.StartsWith("Button") Or KontrolTip.StartsWith("CheckB") Or KontrolTip.StartsWith("RadioB") Or KontrolTip.StartsWith("TextBo") Or KontrolTip.StartsWith("GroupB") Or KontrolTip.StartsWith("TabPag") Or KontrolTip.StartsWith("Label") Then
            'Form deki seçili nesnenin text propertysi tabloya aktarılıyor.

            OffText.Visible = True

            OffText.Text = s.DataGridView1.Rows(s.obje_satır).Cells(2).Value

            OnText.Visible = True

            OnText.Text = s.DataGridView1.Rows(s.obje_satır).Cells(1).Value

            TextTriggerTag.Visible = True

            TextTriggerTag.Text = s.DataGridView1.Rows(s.obje_satır).Cells(28).Value

            ' With no real trigger tag (empty or NotSet), the compare method box is disabled, so
            ' no comparison can be edited.
            If TextTriggerTag.Text = "" Or TextTriggerTag.Text = "NotSet" Then
                TextCompareMethod.Enabled = False
            Else
                TextCompareMethod.Enabled = True
            End If

            ' The tag name is the cell's Value, and the expression is kept in the cell's Tag;
            ' CompareMethodGet unpacks that expression into the Text page controls.
            CompareMethodGet(s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag, "Text")
        Else

            OffText.Visible = False

            OnText.Visible = False

            TextTriggerTag.Visible = False

        End If

        ' Each caption label and trigger button copies the visibility of its field, so every line
        ' of the page appears or hides as a unit.
        Label18.Visible = OffText.Visible
        Label17.Visible = OnText.Visible
        Label21.Visible = TextTriggerTag.Visible
        TextCompareMethod.Visible = TextTriggerTag.Visible
        TextTriggerTagSet.Visible = TextTriggerTag.Visible


        TextToolTip.Visible = True

        ' The tooltip is loaded for every object type, whatever its prefix.
        TextToolTip.Text = s.DataGridView1.Rows(s.obje_satır).Cells(18).Value

        If KontrolTip.StartsWith("Button") Or KontrolTip.StartsWith("CheckB") Or KontrolTip.StartsWith("RadioB") Or KontrolTip.StartsWith("TextBo") Or KontrolTip.StartsWith("GroupB") Or KontrolTip.StartsWith("TabCon") Or KontrolTip.StartsWith("DataGr") Or KontrolTip.StartsWith("DateTi") Or KontrolTip.StartsWith("ComboB") Or KontrolTip.StartsWith("Numeri") Or KontrolTip.StartsWith("Label") Then
            'font için location ve name güncellemesi
            TextFont.Visible = True

            TextFontSet.Visible = True

            ' Shown as the font name, then a comma, then the point size, both taken from the style
            ' of the object's cell in column 0.
            TextFont.Text = s.DataGridView1(0, s.obje_satır).Style.Font.Name.ToString + ", " + s.DataGridView1(0, s.obje_satır).Style.Font.Size.ToString

            If ZoomCombo.SelectedIndex <> 4 Then
                TextFontSet.Enabled = False
            Else
                TextFontSet.Enabled = True
            End If

        Else

            TextFont.Visible = False

            TextFontSet.Visible = False

        End If

        Label19.Visible = TextFont.Visible


        ' Buttons, check boxes, radio buttons and labels store a ContentAlignment value in cell 9.
        ' The nine items follow that enum's order, so 1, 2, 4, 16, 32, 64, 256, 512 and 1024 map
        ' to indexes 0 to 8; for example, 32 is MiddleCenter at index 4.
        If KontrolTip.StartsWith("Button") Or KontrolTip.StartsWith("CheckB") Or KontrolTip.StartsWith("RadioB") Or KontrolTip.StartsWith("Label") Then

            ' Clearing the items also clears the selection, so a cell 9 value that matches none of
            ' the checks below leaves nothing selected.
            TextAlign.Items.Clear()

            TextAlign.Items.Add("TopLeft")
            TextAlign.Items.Add("TopCenter")
            TextAlign.Items.Add("TopRight")
            TextAlign.Items.Add("MiddleLeft")
            TextAlign.Items.Add("MiddleCenter")
            TextAlign.Items.Add("MiddleRight")
            TextAlign.Items.Add("BottomLeft")
            TextAlign.Items.Add("BottomCenter")
            TextAlign.Items.Add("BottomRight")

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 1 Then
                TextAlign.SelectedIndex = 0
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 2 Then
                TextAlign.SelectedIndex = 1
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 4 Then
                TextAlign.SelectedIndex = 2
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 16 Then
                TextAlign.SelectedIndex = 3
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 32 Then
                TextAlign.SelectedIndex = 4
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 64 Then
                TextAlign.SelectedIndex = 5
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 256 Then
                TextAlign.SelectedIndex = 6
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 512 Then
                TextAlign.SelectedIndex = 7
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 1024 Then
                TextAlign.SelectedIndex = 8
            End If

        End If

        ' Text boxes and numeric boxes store a HorizontalAlignment value instead: Left is 0, Right
        ' is 1 and Center is 2. Because the list order is Left, Center, Right, 2 maps to index 1
        ' and 1 maps to index 2.
        If KontrolTip.StartsWith("TextBo") Or KontrolTip.StartsWith("Numeri") Then

            TextAlign.Items.Clear()

            TextAlign.Items.Add("Left")
            TextAlign.Items.Add("Center")
            TextAlign.Items.Add("Right")

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 0 Then
                TextAlign.SelectedIndex = 0
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 2 Then
                TextAlign.SelectedIndex = 1
            End If

            If s.DataGridView1.Rows(s.obje_satır).Cells(9).Value = 1 Then
                TextAlign.SelectedIndex = 2
            End If

        End If


        If KontrolTip.StartsWith("Button") Or KontrolTip.StartsWith("CheckB") Or KontrolTip.StartsWith("RadioB") Or KontrolTip.StartsWith("TextBo") Or KontrolTip.StartsWith("Numeri") Or KontrolTip.StartsWith("Label") Then
            TextAlign.Visible = True
        Else
            TextAlign.Visible = False
        End If

        Label22.Visible = TextAlign.Visible


        ' One checkbox serves two settings. For text boxes, cell 12 means Multiline; for labels,
        ' it means Auto Size. The caption is switched to match.
        If KontrolTip.StartsWith("TextBo") Then
            TextLength.Visible = True
            ' Setting Value here raises TextLength_ValueChanged. That handler returns early while
            ' BlokValueChange is set, and otherwise writes only when the value differs from cell
            ' 11.
            TextLength.Value = s.DataGridView1.Rows(s.obje_satır).Cells(11).Value

            TextMultiLine.Text = "Multiline"
            TextMultiLine.Visible = True
            TextMultiLine.Checked = s.DataGridView1.Rows(s.obje_satır).Cells(12).Value
        Else
            If KontrolTip.StartsWith("Label") Then
                TextLength.Visible = False
                TextMultiLine.Text = "Auto Size"
                TextMultiLine.Visible = True
                TextMultiLine.Checked = s.DataGridView1.Rows(s.obje_satır).Cells(12).Value
            Else
                TextLength.Visible = False
                TextMultiLine.Visible = False
            End If
        End If

        Label23.Visible = TextLength.Visible

        ' A collapsed property panel (height 0) is opened so the page just loaded can be seen.
        If Panel3.Height = 0 Then
            ObjectPropertiesVisible()
        End If


    End Sub
    ''' <summary>
    ''' Copies the typed text into the active Screen's OffText and runs that Screen's own Enter
    ''' handler on it. The text is then read back, so any change made there shows here too.
    ''' </summary>
    Private Sub OffText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OffText.KeyDown
        'offtext değiştiğinde buradaki değer form3 e yansır.

        If e.KeyCode = Keys.Enter Then
            ' If no Screen is the active child, the cast and every later step fail, the errors are
            ' skipped, and nothing is copied.
            On Error Resume Next
            Dim s As Screen = ActiveMdiChild
            Dim ekey = New KeyEventArgs(Keys.Enter)
            s.OffText.Text = OffText.Text
            s.OffText_KeyDown(s.OffText, ekey)
            OffText.Text = s.OffText.Text
        End If

    End Sub

    ''' <summary>
    ''' Leaving the box commits the text along the same path as Enter. Pressing Enter and then
    ''' leaving sends the text twice.
    ''' </summary>
    Private Sub OffText_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles OffText.Validated
        'offtext değiştiğinde buradaki değer form3 e yansır.

        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        Dim ekey = New KeyEventArgs(Keys.Enter)
        s.OffText.Text = OffText.Text
        s.OffText_KeyDown(s.OffText, ekey)
        OffText.Text = s.OffText.Text

    End Sub

    ''' <summary>
    ''' Works the same way as the OffText round trip, for the on text and the Screen's OnText
    ''' handler.
    ''' </summary>
    Private Sub OnText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OnText.KeyDown
        'ontext değiştiğinde buradaki değer form3 e yansır.

        If e.KeyCode = Keys.Enter Then
            On Error Resume Next
            Dim s As Screen = ActiveMdiChild
            Dim ekey = New KeyEventArgs(Keys.Enter)
            s.OnText.Text = OnText.Text
            s.OnText_KeyDown(s.OnText, ekey)
            OnText.Text = s.OnText.Text
        End If

    End Sub

    ''' <summary>
    ''' Commits the on text when focus leaves, in the same way as OffText_Validated.
    ''' </summary>
    Private Sub OnText_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles OnText.Validated
        'ontext değiştiğinde buradaki değer form3 e yansır.

        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        Dim ekey = New KeyEventArgs(Keys.Enter)
        s.OnText.Text = OnText.Text
        s.OnText_KeyDown(s.OnText, ekey)
        OnText.Text = s.OnText.Text

    End Sub
    ''' <summary>
    ''' Tooltip edits go to the Screen's Obje_ToolTipSeç box and its KeyDown handler, and the text
    ''' is read back afterwards.
    ''' </summary>
    Private Sub TextToolTip_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextToolTip.KeyDown

        If e.KeyCode = Keys.Enter Then
            On Error Resume Next
            Dim s As Screen = ActiveMdiChild
            Dim ekey = New KeyEventArgs(Keys.Enter)
            s.Obje_ToolTipSeç.Text = TextToolTip.Text
            s.Obje_ToolTipSec_KeyDown(s.Obje_ToolTipSeç, ekey)
            TextToolTip.Text = s.Obje_ToolTipSeç.Text
        End If
    End Sub

    Private Sub TextToolTip_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextToolTip.Validated

        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        Dim ekey = New KeyEventArgs(Keys.Enter)
        s.Obje_ToolTipSeç.Text = TextToolTip.Text
        s.Obje_ToolTipSec_KeyDown(s.Obje_ToolTipSeç, ekey)
        TextToolTip.Text = s.Obje_ToolTipSeç.Text
    End Sub

    ''' <summary>
    ''' Clicks the Screen's own font button, which runs its font choice. The label is then refreshed
    ''' from column 0's cell style, so it shows the font the Screen stored.
    ''' </summary>
    Private Sub TextFontSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFontSet.Click
        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        s.Font_seç.PerformClick()
        TextFont.Text = s.DataGridView1(0, s.obje_satır).Style.Font.Name.ToString + ", " + s.DataGridView1(0, s.obje_satır).Style.Font.Size.ToString

    End Sub

    ''' <summary>
    ''' The selected item is handed over as SelectedItem, so the Screen's TextAlignSeç must hold the
    ''' same item strings that TextGetir added.
    ''' </summary>
    Private Sub TextAlign_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextAlign.DropDownClosed
        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        s.TextAlignSeç.SelectedItem = TextAlign.SelectedItem

    End Sub

    ''' <summary>
    ''' Returns at once while BlokValueChange is set. Otherwise it writes only when the value
    ''' differs from cell 11, so loading the same number in TextGetir triggers no write.
    ''' </summary>
    Private Sub TextLength_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLength.ValueChanged
        On Error Resume Next
        If BlokValueChange = True Then Exit Sub
        Dim s As Screen = ActiveMdiChild

        If s.DataGridView1.Rows(s.obje_satır).Cells(11).Value <> TextLength.Value Then

            Dim key As New KeyEventArgs(Keys.Enter)
            s.MaximumLeghtSeç.Text = TextLength.Value
            s.MaximumLeghtSec_KeyDown(s.MaximumLeghtSeç, key)
            ' The Screen's box text is read back into TextLength, so whatever the Screen's handler
            ' left there is shown.
            TextLength.Text = s.MaximumLeghtSeç.Text

        End If


    End Sub

    ''' <summary>
    ''' Cell 12 is compared with Checked.ToString, which is the text True or False. On the Screen's
    ''' MultiLineSeç, index 1 means checked and index 0 means unchecked.
    ''' </summary>
    Private Sub TextMultiLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextMultiLine.CheckedChanged
        On Error Resume Next
        If BlokValueChange = True Then Exit Sub

        Dim s As Screen = ActiveMdiChild

        If s.DataGridView1.Rows(s.obje_satır).Cells(12).Value <> TextMultiLine.Checked.ToString Then

            If TextMultiLine.Checked Then
                s.MultiLineSeç.SelectedIndex = 1
            Else
                s.MultiLineSeç.SelectedIndex = 0
            End If


        End If

    End Sub

    ''' <summary>
    ''' Fills TagDialog with the Screen's TextTag items and preselects the current trigger tag from
    ''' cell 28. Closing the dialog with anything but OK changes nothing.
    ''' </summary>
    Private Sub TextTriggerTagSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextTriggerTagSet.Click
        'Biden fazla alan bulunduğundan diğer nesnelerden farklı olarak TagDialog kullanarak formda belirliyorum.

        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        ' The upper bound is Count - 1, so an empty item list gives an empty array and the dialog
        ' opens with no choices.
        Dim tagler(s.TextTag.Items.Count - 1) As String
        s.TextTag.Items.CopyTo(tagler, 0)
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(tagler)

        TagDialog.ComboBox1.SelectedItem = s.DataGridView1.Rows(s.obje_satır).Cells(28).Value


        If TagDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The chosen tag name replaces the Value of cell 28. The expression in its Tag is kept,
            ' except that a constant rechecked below is stored again.
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Value = TagDialog.ComboBox1.Text
            TextTriggerTag.Text = TagDialog.ComboBox1.Text
            ' When a real tag is chosen and constant mode is on, the constant is checked again
            ' against the new tag's type, and the Con expression is rebuilt with the current
            ' compare code.
            If TextTriggerTag.Text <> "" And TextTriggerTag.Text <> "NotSet" Then

                TextCompareMethod.Enabled = True
                If TextConstant.Checked = True Then
                    TextConstantText.Text = ConstantTextCheck(TextTriggerTag.Text, TextConstantText.Text)
                    s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = ("Con" + Chr(2) + TextConstantText.Text + Chr(2) & CompareType("Text"))
                End If
            Else
                TextCompareMethod.Enabled = False

            End If


        End If

    End Sub

    ''' <summary>
    ''' This handler writes straight into cell 28's Tag; it does not go through a Screen handler.
    ''' </summary>
    Private Sub TextConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextConstant.CheckedChanged
        'Burada constant seçili ise constant değer alınıyor ve expressionun tagı kaydediliyor.
        'tag seçili ise de tagın kendisi etikete ekleniyor burada.

        On Error Resume Next
        If BlokValueChange = True Then Exit Sub

        Dim s As Screen = ActiveMdiChild

        If TextConstant.Checked = True Then
            TextConstantText.Enabled = True
            ' Switching to constant mode checks the current constant against the trigger tag in
            ' cell 28, then stores Con, the value and the code. For example, if the check returns
            ' 7 and Exp_2 is checked, Con, 7 and 2 are stored, joined by Chr(2).
            TextConstantText.Text = ConstantTextCheck(s.DataGridView1.Rows(s.obje_satır).Cells(28).Value, TextConstantText.Text)
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = ("Con" + Chr(2) + TextConstantText.Text + Chr(2) & CompareType("Text"))
            TextTriggerTag2Set.Enabled = False
        Else
            TextConstantText.Enabled = False
            TextTriggerTag2Set.Enabled = True
            ' Switching to tag mode stores Tag, the second tag name from TextTriggerTag2, and the
            ' code. The constant box keeps its text, but that text is no longer saved.
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = ("Tag" + Chr(2) + TextTriggerTag2.Text + Chr(2) & CompareType("Text"))

        End If


    End Sub

    ''' <summary>
    ''' If the trigger tag is in neither tag list, ConstantTextCheck returns 0, so the box is reset
    ''' to 0 and 0 is stored as the constant.
    ''' </summary>
    Private Sub TextConstantText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextConstantText.KeyDown
        'Burada constant değer kaydediliyor.expression düzeni ile
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Dim s As Screen = ActiveMdiChild
            TextConstantText.Text = ConstantTextCheck(s.DataGridView1.Rows(s.obje_satır).Cells(28).Value, TextConstantText.Text)
            s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = ("Con" + Chr(2) + TextConstantText.Text + Chr(2) & CompareType("Text"))

        End If


    End Sub

    ''' <summary>
    ''' Enter followed by a focus change runs the check and the store twice, once from each handler.
    ''' </summary>
    Private Sub TextConstantText_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextConstantText.Validated
        'Burada da constant değer kaydediliyor
        On Error Resume Next
        Dim s As Screen = ActiveMdiChild
        TextConstantText.Text = ConstantTextCheck(s.DataGridView1.Rows(s.obje_satır).Cells(28).Value, TextConstantText.Text)
        s.DataGridView1.Rows(s.obje_satır).Cells(28).Tag = ("Con" + Chr(2) + TextConstantText.Text + Chr(2) & CompareType("Text"))

    End Sub
End Class
