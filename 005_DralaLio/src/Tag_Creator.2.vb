' Holds the tag tables that other code reads and fills, and the grid-editing and F1-help handlers
' of the tag editor form. The tables are Shared, so every instance of the form and any other code
' see one copy. The grid handlers write values into column 4 from the Historical_Settings dialog,
' which exchanges its value through the shared selected_histori_type variable. They also write the
' tag-type combo's choice into column 2. After an edit, Tag_table_test runs only while no
' connection indicator is shown and no RuntimeScreen is open.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Fenvovo.ClientAce.OpcDaClient
Imports DralaLio.Modbus_com_settings
Imports System.Runtime.InteropServices

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Friend Shared TagTableTagName(0) As String
    Friend Shared TagTableTagValue(0) As String
    ''' <summary>
    ''' A bound of -1 declares an empty array with zero elements, unlike the one-element arrays
    ''' above.
    ''' </summary>
    Friend Shared TagTableTimeStamp(-1) As DateTime
    Friend Shared ServerTimeStamp(-1) As DateTime
    ''' <summary>
    ''' An upper bound of 105536 gives 105537 slots, indices 0 through 105536; the next two arrays
    ''' use the same bound.
    ''' </summary>
    Public Shared TagTableModbus(105536) As Integer
    Public Shared TagTableModbusType(105536) As String
    Public Shared TagTableModbusSetValue(105536) As String
    Public Shared TagTableModbusSetIndex As New ArrayList

#Region "Helps"
    ''' <summary>
    ''' Shadows the VB Chr with a version that uses the system default code page; CType throws
    ''' OverflowException for values outside 0–255.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim b(0) As Byte
        b(0) = CType(i, Byte)
        Return System.Text.Encoding.Default.GetString(b, 0, 1)
    End Function
    ''' <summary>
    ''' Returns only the first byte of the encoded character, so a character that encodes to several
    ''' bytes yields just its lead byte.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim b() As Byte = System.Text.Encoding.Default.GetBytes(c)
        Return b(0)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            ' Case 0 has no Exit Do, so the language dialog is shown again and again until
            ' HelpLanguages becomes 1, 2 or another value.
            Do
                Select Case AnaSayfa.HelpLanguages
                    Case 0
                        Languages_.ShowDialog()
                    Case 1
                        ' The selected tab picks the help page; -1 means no tab is selected, and
                        ' an index above 8 opens nothing.
                        Select Case TabControl1.SelectedIndex
                            Case -1
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Connection_Manager_En.html")
                            Case 0
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Tag_List_En.html")
                            Case 1
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "OPC_Client_En.html")
                            Case 2
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "S7-300-400_MPI_En.html")
                            Case 3
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "S7-200_PPI_En.html")
                            Case 4
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Modbus_RTU-TCP_Master_En.html")
                            Case 5
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Modbus_RTU_Slave_En.html")
                            Case 6
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Profinet_En.html")
                            Case 7
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Host-Link_En.html")
                            Case 8
                                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Mewtocol_En.html")
                        End Select
                        Exit Do
                    Case 2
                        Select Case TabControl1.SelectedIndex
                            Case -1
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Connection_Manager.html")
                            Case 0
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Tag_List.html")
                            Case 1
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "OPC_Client.html")
                            Case 2
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "S7-300-400_MPI.html")
                            Case 3
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "S7-200_PPI.html")
                            Case 4
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Modbus_RTU-TCP_Master.html")
                            Case 5
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Modbus_RTU_Slave.html")
                            Case 6
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Profinet.html")
                            Case 7
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Host-Link.html")
                            Case 8
                                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Mewtocol.html")
                        End Select
                        Exit Do
                    Case Else
                        Exit Do
                End Select
            Loop
        End If

        ' F1 is not consumed here; the key always goes on to the base handling after help is
        ' shown.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region


    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' RowIndex -1 is the header row, so header clicks are ignored.
        If e.ColumnIndex = 4 And e.RowIndex > -1 Then
            ' The cell's current value is passed to the dialog through the shared variable and
            ' written back only if the dialog returns OK.
            selected_histori_type = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Historical_Settings.CurrentRowIndex = e.RowIndex
            If Historical_Settings.ShowDialog = Windows.Forms.DialogResult.OK Then
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = selected_histori_type
            End If
        End If
    End Sub


    Private Sub SetHistoricalMultiLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetHistoricalMultiLine.Click
        ' Any runtime error in this handler is swallowed and execution continues with the next
        ' statement.
        On Error Resume Next
        If DataGridView1.CurrentRow.Index = -1 Then

            Exit Sub

        End If
        Historical_Settings.CurrentRowIndex = DataGridView1.CurrentRow.Index
        ' The current row's value seeds the dialog, and on OK the result goes to column 4 of every
        ' row that has a selected cell. A row with several selected cells is written once per
        ' cell, each time with the same value.
        selected_histori_type = DataGridView1.CurrentRow.Cells(4).Value
        If Historical_Settings.ShowDialog = Windows.Forms.DialogResult.OK Then
            For i As Integer = 0 To DataGridView1.SelectedCells.Count - 1 Step 1
                DataGridView1.Rows(DataGridView1.SelectedCells.Item(i).RowIndex).Cells(4).Value = selected_histori_type
            Next
        End If
    End Sub

    Private Sub TagTypeMultiLineCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TagTypeMultiLineCombo.SelectedIndexChanged
        On Error Resume Next
        ' Every row that has at least one selected cell gets the combo's item in column 2,
        ' whichever column the selection is in.
        For i As Integer = 0 To DataGridView1.SelectedCells.Count - 1 Step 1
            DataGridView1.Rows(DataGridView1.SelectedCells.Item(i).RowIndex).Cells(2).Value = TagTypeMultiLineCombo.SelectedItem
        Next

    End Sub
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' The table check is skipped while the connection indicator is visible or a RuntimeScreen
        ' form is open.
        If AnaSayfa.Connection_On.Visible = True Then
            Exit Sub
        End If
        Dim frmCollection = From RuntimeScreen In Application.OpenForms.OfType(Of RuntimeScreen)()
        If frmCollection.Any = True Then
            Exit Sub
        Else
            Tag_table_test()
        End If
    End Sub


End Class
