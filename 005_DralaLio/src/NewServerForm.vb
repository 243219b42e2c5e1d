' Lets the user pick an OPC server from the browse control, connect to it and register it. OK
' stays disabled until the browser reports a selection. On OK, a key from GenerateServerTableKey
' serves as both the table key and the server address. The server is added to opcServerTable and
' Tag_Creator only after Connect returns True. Cancel closes with DialogResult.Cancel.
Imports Fenvovo.ClientAce.BrowseControls

Public Class NewServerForm
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            Dim url As String
            Dim ProgID As String
            Dim svrUrl As OpcUrl = ServerBrowser.GetSelectedServer

            url = svrUrl.Url
            ProgID = svrUrl.ProgID

            ' The table key and the address handed to OPCServer are the same number.
            Dim tableKey As Integer = GenerateServerTableKey()
            Dim serverAdd As Integer = tableKey
            Dim server As New OPCServer(url, ProgID, serverAdd)

            ' On a failed Connect nothing is added and the dialog stays open, so the user can pick
            ' again.
            If server.Connect Then
                opcServerTable.Add(tableKey, server)
                'update visual (make it pretty)
                Tag_Creator.AddServer(server)

                'Bail if successful
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            Else
                MsgBox("Failed to connect to server")
            End If

        Catch ex As Exception
            ' Any exception is shown and the dialog stays open with no result set.
            MsgBox("Handled exception. Reason: " & ex.Message)
        End Try
    End Sub

    Private Sub ServerBrowser_SelectionChanged(ByVal serverIsSelected As Boolean) Handles ServerBrowser.SelectionChanged
        If serverIsSelected Then
            OK_Button.Enabled = True
        Else
            OK_Button.Enabled = False
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub NewServerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps OK disabled until SelectionChanged reports a selected server.
        OK_Button.Enabled = False
    End Sub

End Class
