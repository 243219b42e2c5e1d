Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports System.Array


Public Class DralaLioProcessClass

    Sub New(ByVal clientSocket As TcpClient, ByVal oListener As TcpListener)
        ProcessRequest(clientSocket, oListener)
    End Sub

    Public Sub ProcessRequestSocket(ByVal oAr As IAsyncResult)
        On Error Resume Next
        If ControlPanel.Disableden Then
            Exit Sub
        End If
        ' On récupère la socket serveur
        Dim oListener As TcpListener = CType(oAr.AsyncState, TcpListener)
        ' On créée une nouvelle TcpConnection 
        Dim clientSocket As New TcpClient
        ' On récupére la socket client
        clientSocket = oListener.EndAcceptTcpClient(oAr)
        ' On traite la requête du client
        ProcessRequest(clientSocket, oListener)
    End Sub

    Public Sub ProcessRequest(ByVal clientSocket As TcpClient, ByVal oListener As TcpListener)
        On Error GoTo L1
        Dim Packet As New ArrayList
        Dim remotePoint As System.Net.IPEndPoint
        Dim Bytes(clientSocket.ReceiveBufferSize - 1) As Byte
        remotePoint = clientSocket.Client.RemoteEndPoint

        If ControlPanel.CheckBox3_Checked = False Then
            If Array.IndexOf(DralaLioSession.EnableIpAdres, remotePoint.Address.ToString) = -1 Then
                clientSocket.Client.Disconnect(True)
                GoTo L1
            End If
        End If

        Dim oByteRecu As Integer = 0
        ' Controle du buffer de sortie
        Dim bufferSortie As New StringBuilder()
        ' Création d'un flux de données
        Dim streamClient As NetworkStream = clientSocket.GetStream()

        ' 10 seconds
        streamClient.ReadTimeout = 10000
        streamClient.WriteTimeout = 10000
        ' On lit jusqu'à avoir fini: a request ends with Chr(2), as each of its fields does, so a
        ' read that stops short of it waits for the rest, unless the client has closed.
        Do
            ' On lit le flux réseau
            oByteRecu = streamClient.Read(Bytes, 0, Bytes.Length)
            ' On remplit le buffer de sortie
            bufferSortie.AppendFormat("{0}", Encoding.Default.GetString(Bytes, 0, oByteRecu))
            Thread.Sleep(1)
        Loop While streamClient.DataAvailable Or (oByteRecu > 0 And Not bufferSortie.ToString.EndsWith(Chr(2)))
        Dim Request_Array() As String = Split(bufferSortie.ToString, Chr(2))
        Dim Param_Array() As String
        Dim I, DoesExist As Integer

        'Traitement de la requete 
        If Request_Array(0) = "Tag List" Then
            'Demande la liste compléte des Tags variables (ceux qui ont une fréquence non nulle
            For I = 0 To ControlPanel.TagList_Str.Length - 1
                Packet.AddRange(System.Text.Encoding.Default.GetBytes(ControlPanel.TagList_Str(I)))
            Next
        ElseIf Request_Array(0) = "Read All" Then
            'Demande de toutes les valeurs indispensables
            Packet.AddRange(System.Text.Encoding.Default.GetBytes("Read Answer" & Chr(2)))
            For I = 1 To Request_Array.Length - 2
                If Tag_Creator.TagTableTagValue.Length > Request_Array(I) Then
                    Packet.AddRange(System.Text.Encoding.Default.GetBytes(Request_Array(I) & "¶" & Tag_Creator.TagTableTagValue(Request_Array(I)) & "¶" & Tag_Creator.TagTableTagName(Request_Array(I)) & Chr(2)))
                End If
            Next
        ElseIf Request_Array(0) = "Write" Then
            'Demande d'écriture d'un paquet dans la liste d'écriture
            For I = 1 To Request_Array.Length - 2
                If ControlPanel.WriteReceived_TNM.Count < 500000 Then
                    Param_Array = Split(Request_Array(I), "¶")
                    ' An item without its name, index and value ends the request as an error does,
                    ' before the name alone gets into the write lists.
                    If Param_Array.Length < 3 Then GoTo L1
                    'Controle si la demande d'écriture du Tag existe déjà.
                    DoesExist = ControlPanel.WriteReceived_TNM.IndexOf(Param_Array(0))
                    If DoesExist = -1 Then
                        'Si cette demande n'existe pas déjà
                        ControlPanel.WriteReceived_TNM.Add(Param_Array(0))
                        ControlPanel.WriteReceived_Index.Add(Param_Array(1))
                        ControlPanel.WriteReceived_Value.Add(Param_Array(2))
                        ControlPanel.WriteReceived_IP.Add(remotePoint.Address.ToString)
                    Else
                        'Si cette demande existe déjà
                        ControlPanel.WriteReceived_Index.Item(DoesExist) = Param_Array(1)
                        ControlPanel.WriteReceived_Value.Item(DoesExist) = Param_Array(2)
                        ControlPanel.WriteReceived_IP.Item(DoesExist) = remotePoint.Address.ToString
                    End If
                End If
            Next
            Packet.AddRange(System.Text.Encoding.Default.GetBytes("Write Answer"))
        Else
            'Demande ne correspondant pas à une réponse connue ou impossible
            Packet.AddRange(System.Text.Encoding.Default.GetBytes("Bad Request"))
        End If

        If Packet.Count = 0 Then
            'Securité avant d'envoyer un paquet vide
            Packet.AddRange(System.Text.Encoding.Default.GetBytes("Bad Request"))
        End If

        'Envoie des donnée
        Dim Answer As Byte() = DirectCast(Packet.ToArray(GetType(Byte)), Byte())
        streamClient.Write(Answer, 0, Answer.Length)
        streamClient.Close()
        clientSocket.Close()
        'Remise à l'écoute
        oListener.BeginAcceptSocket(New AsyncCallback(AddressOf ProcessRequestSocket), oListener)
        Exit Sub
L1:     On Error Resume Next
        clientSocket.Close()
        oListener.BeginAcceptSocket(New AsyncCallback(AddressOf ProcessRequestSocket), oListener)
    End Sub

End Class
