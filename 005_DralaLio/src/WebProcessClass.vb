Imports System.Net.Sockets
Imports System.IO
Imports System.Text
Imports System.Threading
''' <summary>
''' Serves one HTTP connection at a time for the runtime's web screens. It reads the request and
''' answers from files under the project's WWWRoot or from live RuntimeScreen_Client windows (page,
''' image, coordinates, control commands). It writes an HTTP/1.0 reply, closes the socket and calls
''' BeginAcceptSocket again, so the next connection comes back through ProcessRequestSocket on this
''' same instance.
''' </summary>
Public Class WebProcessClass


    ''' <summary>
    ''' Handles the first accepted connection synchronously inside the constructor; later
    ''' connections arrive through the ProcessRequestSocket callback that each exit path of
    ''' ProcessRequest re-arms.
    ''' </summary>
    Public Sub New(ByVal clientSocket As TcpClient, ByVal oListener As TcpListener)
        Me.ProcessRequest(clientSocket, oListener)
    End Sub

    ''' <summary>
    ''' Accept callback; AsyncState is the listener that ProcessRequest passed to BeginAcceptSocket,
    ''' and with On Error Resume Next any failure in the accept steps is skipped over.
    ''' </summary>
    Sub ProcessRequestSocket(ByVal oAr As IAsyncResult)
        'On the server side
        On Error Resume Next
        ' Once HTTPSession.RuntimeKapandı is True the callback returns without ending the accept
        ' or re-arming, which stops the accept chain.
        If HTTPSession.RuntimeKapandı Then Exit Sub
        Dim oSocket As Net.Sockets.TcpClient
        Dim oListener As Net.Sockets.TcpListener = oAr.AsyncState()
        oSocket = New Net.Sockets.TcpClient
        ' The TcpClient built on the previous line is replaced by the one EndAcceptTcpClient
        ' returns.
        oSocket = oListener.EndAcceptTcpClient(oAr)
        ProcessRequest(oSocket, oListener)
    End Sub

    ''' <summary>
    ''' Chooses between two modes on RuntimeScreen.PasswordProtection. Protected mode handles the
    ''' login form, issues session tokens and serves through sendHTMLResponse; unprotected mode
    ''' serves through sendHTMLResponse_2 with no session check. Every exit closes the stream and
    ''' socket and re-arms the listener.
    ''' </summary>
    Public Sub ProcessRequest(ByVal clientSocket As TcpClient, ByVal oListener As TcpListener)
        Dim networkStream As NetworkStream
        ' A VB array bound is the upper index, so this buffer holds 1025 bytes.
        Dim bytes(1024) As Byte
        Dim htmlpath As String
        Dim httpRequestLine As String = Nothing
        Dim methodstring As String()
        Dim bytesRead As Integer
        Dim httpRequest As String
        ' Default page for protected mode and for fallbacks; unprotected mode may replace it with
        ' index.html or the home page name.
        Dim html_start As String = "login.html"

        ' Any unhandled runtime error jumps to htmlerror, which closes the socket and re-arms the
        ' listener without sending a reply.
        On Error GoTo htmlerror


        networkStream = clientSocket.GetStream()

        ' A read or write that stalls for 10 s raises an error and so ends at htmlerror.
        networkStream.ReadTimeout = 10000
        networkStream.WriteTimeout = 10000


        Dim request As String = ""


        ' Keeps reading while the socket already has buffered bytes, with a 1 ms pause between
        ' reads. If the first read returns 0, the request stays empty, methodstring has one
        ' element, and methodstring(1) raises into htmlerror.
        Do
            bytesRead = networkStream.Read(bytes, 0, bytes.Length)
            request = request & Encoding.ASCII.GetString(bytes, 0, bytesRead)
            System.Threading.Thread.Sleep(1)
        Loop While networkStream.DataAvailable
        httpRequestLine = request


        ' rootFolder ends in a backslash, so request targets are appended to it directly.
        Dim rootFolder = AnaSayfa.project_folder & "\WWWRoot\"
        ' A project's web folder starts as a copy of the program's WWWRoot (login and error pages);
        ' the runtime writes each web screen's page into it (make_html).
        Dim shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WWWRoot")
        ' Copies only when the project folder has no WWWRoot yet, so an existing one is never
        ' overwritten.
        If Not Directory.Exists(rootFolder) And Directory.Exists(shipped) Then My.Computer.FileSystem.CopyDirectory(shipped, rootFolder, True)

        methodstring = httpRequestLine.Trim.Split(" ")
        If RuntimeScreen.PasswordProtection = True Then

            'Url linki kontrol et
            '----------------------------------------------------
            Dim usr_name As String
            Dim Psw As String
            ' Login form submission, e.g. GET /html_form_action.asp?xxxx=bob&yyy=secret: each
            ' value follows its key and '='. '+' is turned into a space before unescaping, so an
            ' encoded %2B still yields a literal plus.
            If methodstring(0).Trim.ToUpper.Equals("GET") Then
                If methodstring(1).StartsWith("/html_form_action.asp?") Then
                    Dim gelen_url = Split(methodstring(1), "?")
                    Dim usr_pas = Split(gelen_url(1), "&")
                    ' Mid from position 6 drops the first five characters, so "xxxx=bob" gives
                    ' "bob"; the password below drops four, so "yyy=secret" gives "secret". Fewer
                    ' than two '&' parts raise into htmlerror.
                    usr_name = Uri.UnescapeDataString(Mid(usr_pas(0), 6, usr_pas(0).Length).Replace("+", " "))
                    Psw = Uri.UnescapeDataString(Mid(usr_pas(1), 5, usr_pas(1).Length).Replace("+", " "))

                    ' WebUser and WebPassword are parallel lists; only the first entry with this
                    ' user name is checked.
                    Dim indx = RuntimeScreen.WebUser.IndexOf(usr_name)

                    If indx > -1 Then

                        If RuntimeScreen.WebPassword(indx) = Psw Then
                            ' Sixteen random bytes become a 32-character hex token.
                            ' BitConverter.ToString gives "0A-1B-…", and removing the dashes
                            ' leaves "0A1B…".
                            Dim bytes_txtpass(15) As Byte
                            Dim rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                            rng.GetBytes(bytes_txtpass)
                            Dim pass As String = BitConverter.ToString(bytes_txtpass).Replace("-", "")


                            ' The three session lists are appended together so one index refers to
                            ' one session. A second login by the same user adds a second entry
                            ' rather than replacing the first.
                            HTTPSession.User_Arr_Name.Add(usr_name)
                            HTTPSession.User_Arr.Add(pass.ToString)
                            HTTPSession.User_Arr_Time.Add(Now)

                            ' ForwardResponse uses this path only to pick the Content-Type
                            ' (text/html); the file itself is not read.
                            htmlpath = rootFolder & "forward.html"


                            ForwardResponse(htmlpath, pass.ToString, networkStream)

                            networkStream.Close()
                            clientSocket.Close()

                            oListener.BeginAcceptSocket(AddressOf Me.ProcessRequestSocket, oListener)

                            Exit Sub
                        End If
                    End If

                    'Sayfa bulunamadı
                    htmlpath = rootFolder & html_start
                    ' An unknown user or a wrong password gets the login page again, with an empty
                    ' encod argument.
                    sendHTMLResponse(htmlpath, networkStream, "", clientSocket)
                    networkStream.Close()
                    clientSocket.Close()
                    oListener.BeginAcceptSocket(AddressOf Me.ProcessRequestSocket, oListener)

                    Exit Sub
                End If
                '----------------------------------------------------


                'GET
                httpRequest = methodstring(1).Trim
                ' The leading slash is removed so the target becomes relative to rootFolder.
                If httpRequest.StartsWith("/") Then
                    httpRequest = httpRequest.Substring(1)
                End If

                ' A folder or empty target gets the default page, e.g. "/" becomes "login.html"
                ' and "docs/" becomes "docs/login.html".
                If httpRequest.EndsWith("/") Or httpRequest.Equals("") Then
                    httpRequest = httpRequest & html_start
                End If
                ' A target that resolves outside rootFolder is replaced with the login page; the
                ' query part is left in httpRequest for sendHTMLResponse to read the token from.
                If Not IsInsideRoot(rootFolder, httpRequest) Then
                    httpRequest = html_start
                End If
                htmlpath = rootFolder & httpRequest

                For index = 0 To methodstring.Length - 1
                    If methodstring(index).StartsWith("http://") Then
                        sendHTMLResponse(htmlpath, networkStream, methodstring(index), clientSocket)
                        GoTo html_end
                    End If
                Next

                ' Without such a value the eighth token is passed instead; a request with fewer
                ' than eight tokens raises here and ends at htmlerror.
                sendHTMLResponse(htmlpath, networkStream, methodstring(7), clientSocket)
            Else
                ' Methods other than GET get the login page in protected mode.
                htmlpath = rootFolder & html_start

                sendHTMLResponse(htmlpath, networkStream, "", clientSocket)
            End If
        Else
            If methodstring(0).Trim.ToUpper.Equals("GET") Then
                'GET
                httpRequest = methodstring(1).Trim
                If httpRequest.StartsWith("/") Then
                    httpRequest = httpRequest.Substring(1)
                End If

                If httpRequest.EndsWith("/") Or httpRequest.Equals("") Then
                    ' An empty HomePage serves index.html from the requested folder. Otherwise a
                    ' redirect page to HomePage.html is sent instead of a file, and the request
                    ' ends there.
                    If RuntimeScreen.HomePage = "" Then
                        html_start = "index.html"
                    Else
                        html_start = RuntimeScreen.HomePage & ".html"

                        HomePageResponse(rootFolder & html_start, networkStream)
                        networkStream.Close()
                        clientSocket.Close()

                        oListener.BeginAcceptSocket(AddressOf Me.ProcessRequestSocket, oListener)

                        Exit Sub
                    End If

                    httpRequest = httpRequest & html_start

                End If
                ' Targets outside rootFolder get Error\400.html, which sendHTMLResponse_2 sends
                ' with a 200 status like any other file it finds.
                If IsInsideRoot(rootFolder, httpRequest) Then
                    htmlpath = rootFolder & httpRequest
                Else
                    htmlpath = rootFolder & "Error\400.html"
                End If

                sendHTMLResponse_2(htmlpath, networkStream, clientSocket)
            Else
                ' Methods other than GET also get the 400 page.
                htmlpath = rootFolder & "Error\400.html"
                sendHTMLResponse_2(htmlpath, networkStream, clientSocket)
            End If
        End If
' Shared exit for both modes: close the connection, then accept the next one.
html_end:
        networkStream.Close()
        clientSocket.Close()

        oListener.BeginAcceptSocket(AddressOf Me.ProcessRequestSocket, oListener)

        Exit Sub
htmlerror:
        ' Errors while closing are ignored so that the listener is always re-armed.
        On Error Resume Next
        clientSocket.Close()
        oListener.BeginAcceptSocket(AddressOf Me.ProcessRequestSocket, oListener)
    End Sub

    ''' <summary>
    ''' Sends a page that reloads after 1 s to the home page with the new session token as its
    ''' query, so the browser carries the token in later URLs. httpRequest only selects the
    ''' Content-Type. Errors jump to the empty ForwardError label, so a failed write sends nothing
    ''' more.
    ''' </summary>
    Private Sub ForwardResponse(ByVal httpRequest As String, ByVal Pass As String, ByVal networkStream As NetworkStream)
        On Error GoTo ForwardError
        Dim writeBuffer As Object
        Dim headerString As String
        Dim htmlbody As String
        Dim bytesbody As Object

        htmlbody = ""
        htmlbody = htmlbody & "<html>" & vbCrLf
        htmlbody = htmlbody & "<head>" & vbCrLf
        htmlbody = htmlbody & "Please wait while login is in progress." & vbCrLf
        ' E.g. HomePage "Main" with token T gives url=Main.html?T; an empty HomePage gives
        ' index.html?T.
        If RuntimeScreen.HomePage = "" Then
            htmlbody = htmlbody & "<meta http-equiv='refresh' content='1;url=index.html?" & Pass & "'>" & vbCrLf
        Else
            htmlbody = htmlbody & "<meta http-equiv='refresh' content='1;url=" & RuntimeScreen.HomePage & ".html?" & Pass & "'>" & vbCrLf
        End If
        htmlbody = htmlbody & "</head>" & vbCrLf
        htmlbody = htmlbody & " </html> " & vbCrLf

        bytesbody = Encoding.ASCII.GetBytes(htmlbody)

        ' The blank line after the headers ends the header block, and Content-Length is the ASCII
        ' byte count of the body just built.
        headerString = "HTTP/1.0 200 OK" & vbCrLf & _
         "Server: WebServer 1.0" & vbCrLf & _
         "Content-Length: " & bytesbody.Length & vbCrLf & _
         "Content-Type: " & getContentType(httpRequest) & vbCrLf & vbCrLf


        writeBuffer = Encoding.ASCII.GetBytes(headerString)
        networkStream.Write(writeBuffer, 0, writeBuffer.Length)
        networkStream.Write(bytesbody, 0, bytesbody.Length)

        Exit Sub
ForwardError:
    End Sub

    ''' <summary>
    ''' Unprotected-mode counterpart of ForwardResponse: redirects to HomePage.html after 1 s, with
    ''' no token.
    ''' </summary>
    Private Sub HomePageResponse(ByVal httpRequest As String, ByVal networkStream As NetworkStream)
        On Error GoTo ForwardError
        Dim writeBuffer As Object
        Dim headerString As String
        Dim htmlbody As String
        Dim bytesbody As Object

        htmlbody = ""
        htmlbody = htmlbody & "<html>" & vbCrLf
        htmlbody = htmlbody & "<head>" & vbCrLf
        htmlbody = htmlbody & "Please wait while redirected home page." & vbCrLf
        htmlbody = htmlbody & "<meta http-equiv='refresh' content='1;url=" & RuntimeScreen.HomePage & ".html'>" & vbCrLf
        htmlbody = htmlbody & "</head>" & vbCrLf
        htmlbody = htmlbody & " </html> " & vbCrLf

        bytesbody = Encoding.ASCII.GetBytes(htmlbody)
        headerString = "HTTP/1.0 200 OK" & vbCrLf & _
            "Server: WebServer 1.0" & vbCrLf & _
            "Content-Length: " & bytesbody.Length & vbCrLf & _
            "Content-Type: " & getContentType(httpRequest) & vbCrLf & vbCrLf

        writeBuffer = Encoding.ASCII.GetBytes(headerString)
        networkStream.Write(writeBuffer, 0, writeBuffer.Length)
        networkStream.Write(bytesbody, 0, bytesbody.Length)

        Exit Sub
ForwardError:
    End Sub

    ''' <summary>
    ''' The index of the screen's web window (Tag "Web") in RemoteScreen_Arr; a screen without one
    ''' gets it opened and waited for (10 s), so that its users are checked. -1 when none opens.
    ''' </summary>
    Private Function WebScreenNo(ByVal screen_adr As String) As Integer
        ' Polls up to 101 times at 100 ms, about 10 s. Only the first pass asks the runtime for
        ' the screen through GetScreenForWeb and WebRefresh; later passes just look again. Entries
        ' with the same name but another Tag are skipped.
        For bekle As Integer = 0 To 100
            For i As Integer = 0 To RuntimeScreen.RemoteScreenName_Arr.Count - 1
                If RuntimeScreen.RemoteScreenName_Arr(i) = screen_adr AndAlso RuntimeScreen.RemoteScreen_Arr(i).Tag = "Web" Then Return i
            Next
            If bekle = 0 Then
                RuntimeScreen.GetScreenForWeb = screen_adr
                DralaLio.RuntimeScreen.WebRefresh()
            End If
            Thread.Sleep(100)
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Sends a 200 page explaining the refusal, with a button whose script navigates to login.html;
    ''' httpRequest only selects the Content-Type.
    ''' </summary>
    Private Sub UnAutorizedScreenResponse(ByVal httpRequest As String, ByVal networkStream As NetworkStream)
        On Error GoTo ForwardError
        Dim writeBuffer As Object
        Dim headerString As String
        Dim htmlbody As String
        Dim bytesbody As Object

        htmlbody = ""
        htmlbody = htmlbody & "<html>" & vbCrLf
        htmlbody = htmlbody & "<head>" & vbCrLf
        htmlbody = htmlbody & "You are not authorized to access this page!" & vbCrLf
        htmlbody = htmlbody & "<br/>" & vbCrLf
        htmlbody = htmlbody & "Contact the system administrator." & vbCrLf
        htmlbody = htmlbody & "<br/><br/>" & vbCrLf

        htmlbody = htmlbody & "<button onclick='Login_func()'>Login</button>" & vbCrLf
        htmlbody = htmlbody & "<script>" & vbCrLf
        htmlbody = htmlbody & "function Login_func()" & vbCrLf
        htmlbody = htmlbody & "{" & vbCrLf
        htmlbody = htmlbody & "var path='login.html';" & vbCrLf
        htmlbody = htmlbody & "window.location.href = path" & vbCrLf
        htmlbody = htmlbody & "}" & vbCrLf
        htmlbody = htmlbody & "</script>" & vbCrLf

        htmlbody = htmlbody & "</head>" & vbCrLf
        htmlbody = htmlbody & " </html> " & vbCrLf

        bytesbody = Encoding.ASCII.GetBytes(htmlbody)
        headerString = "HTTP/1.0 200 OK" & vbCrLf & _
            "Server: WebServer 1.0" & vbCrLf & _
            "Content-Length: " & bytesbody.Length & vbCrLf & _
            "Content-Type: " & getContentType(httpRequest) & vbCrLf & vbCrLf

        writeBuffer = Encoding.ASCII.GetBytes(headerString)
        networkStream.Write(writeBuffer, 0, writeBuffer.Length)
        networkStream.Write(bytesbody, 0, bytesbody.Length)

        Exit Sub
ForwardError:
    End Sub

    ''' <summary>
    ''' Protected-mode responder; httpRequest is rootFolder plus the target with its query. A target
    ''' not ending in "html" must carry a known session token: in encod (the header URL) for png, in
    ''' the query for the rest. A plain html target other than login.html is rewritten to
    ''' login.html.
    ''' </summary>
    Private Sub sendHTMLResponse(ByVal httpRequest As String, ByVal networkStream As NetworkStream, ByVal encod As String, ByVal clientSocket As TcpClient)
        Dim queryParts As String()
        Dim filebytes() As Byte
        On Error GoTo HTMLError
        Dim writeBuffer As Object
        Dim headerString As String
        Dim user_no As Integer = -1
        Dim system_user As Boolean = False
        ' E.g. "C:\p\WWWRoot\Main.html?AB12" does not end in html, so adr becomes
        ' ["C:\p\WWWRoot\Main.html", "AB12"].
        If httpRequest.EndsWith("html") = False Then
            Dim adr As String() = Split(httpRequest, "?")
            queryParts = Split(httpRequest, "?")


            If adr.Length < 2 Then GoTo HTML_Error_1
            ' For png, a third query part of "get_coor" marks a coordinates request. adr(0) keeps
            ' its first query part, so queryParts still holds command fields such as
            ' "Main.png?x?1?Btn1?v".
            If adr(0).EndsWith("png") Then
                If adr.Length > 2 Then
                    If adr(2) = "get_coor" Then
                        system_user = True
                    End If
                End If
                adr(0) = adr(0) & "?" & adr(1)
                Dim user_aa_arr = Split(encod, "?")
                Dim user_aa As Char = vbCr
                user_aa_arr = Split(user_aa_arr(1), user_aa)

                user_no = HTTPSession.User_Arr.IndexOf(user_aa_arr(0))
                If user_no > -1 Then
                    ' Records the session's last activity time for the matched token.
                    HTTPSession.User_Arr_Time(user_no) = Now
                Else
                    GoTo HTML_Error_1
                End If

            Else


                ' For non-png targets the token is the first query part, e.g. "Main.html?AB12"
                ' gives "AB12".
                user_no = HTTPSession.User_Arr.IndexOf(adr(1))
                If user_no = -1 Then
                    GoTo HTML_Error_1
                Else
                    HTTPSession.User_Arr_Time(user_no) = Now
                End If


            End If
            ' Rebuilds the path with backslashes from its '/' segments.
            adr = Split(adr(0), "/")
            httpRequest = ""
            For i As Byte = 0 To adr.Length - 1
                If i < adr.Length - 1 Then
                    httpRequest = httpRequest & adr(i)
                    httpRequest = httpRequest & "\"
                Else

                    ' With no '/' the single segment is kept whole, query included. Otherwise the
                    ' last segment loses everything after its first '?'.
                    If i = 0 Then
                        httpRequest = adr(i)
                    Else
                        Dim adrr As String() = Split(adr(i), "?")
                        httpRequest = httpRequest & adrr(0)
                    End If

                End If
            Next
        ElseIf httpRequest.EndsWith("login.html") Then
        Else
' Reached by falling through for plain html, or by GoTo for a missing or unknown token. The last
' '\' segment is replaced with login.html, e.g. "C:\p\WWWRoot\Main.html" becomes
' "C:\p\WWWRoot\login.html".
HTML_Error_1:
            Dim ss_1 As String() = Split(httpRequest, "\")
            httpRequest = ""
            For a As Integer = 0 To ss_1.Length - 2
                httpRequest = httpRequest & ss_1(a) & "\"
            Next
            httpRequest = httpRequest & "login.html"

        End If
        If httpRequest.EndsWith("png") = False Then '----------------------------------
            ' Coordinates request: the screen name is the last segment before '?' without its last
            ' four characters. E.g. "Main.png?x" gives "Main". The first entry with that name
            ' answers, whatever its Tag; with no entry the file is read from disk.
            If system_user = True Then

                Dim adr As String() = Split(httpRequest, "\")
                Dim screen_adr As String() = Split(adr(adr.Length - 1), "?")
                Dim the_screen_name As String = screen_adr(0)
                the_screen_name = Mid(the_screen_name, 1, the_screen_name.Length - 4)



                Dim src_no As Integer = -1
                src_no = RuntimeScreen.RemoteScreenName_Arr.IndexOf(the_screen_name)
                If src_no > -1 Then


                    Dim RS As RuntimeScreen_Client = CType(RuntimeScreen.RemoteScreen_Arr(src_no), RuntimeScreen_Client)

                    filebytes = CType(RS.GetFormCoor, Byte())
                Else


                    filebytes = ConvertImageFiletoBytes(httpRequest)
                End If



            Else
                ' The login page is read from disk with no user check.
                If httpRequest.EndsWith("login.html") Then
                    filebytes = ConvertImageFiletoBytes(httpRequest)
                Else
                    ' The screen name is the file name without ".html" (five characters), e.g.
                    ' "Main.html" gives "Main". A screen whose web window does not appear within
                    ' WebScreenNo's wait gets the unauthorized page.
                    Dim adr As String() = Split(httpRequest, "\")
                    Dim screen_adr As String = adr(adr.Length - 1)
                    screen_adr = Mid(screen_adr, 1, screen_adr.Length - 5)
                    Dim src_no As Integer = WebScreenNo(screen_adr)
                    If src_no = -1 Then
                        UnAutorizedScreenResponse(httpRequest, networkStream)
                        Exit Sub
                    Else
                        'check screen of user (WebScreenNo gives the screen's web window)
                            Dim chk As Integer = 0
                            Dim RS As RuntimeScreen_Client = CType(RuntimeScreen.RemoteScreen_Arr(src_no), RuntimeScreen_Client)
Byz:
                            ' The session's user must be in the screen's web user list. If not,
                            ' the runtime is asked to refresh the screen up to three more times,
                            ' each followed by an immediate recheck, before refusing.
                            Dim user_chk = RS.MyUsersListForWeb.IndexOf(HTTPSession.User_Arr_Name(user_no))
                            If user_chk = -1 Then
                                If chk < 3 Then
                                    chk = chk + 1
                                    RuntimeScreen.GetScreenForWeb = screen_adr


                                    DralaLio.RuntimeScreen.WebRefresh()

                                    GoTo Byz
                                Else
                                    UnAutorizedScreenResponse(httpRequest, networkStream)
                                    Exit Sub
                                End If

                            End If
                            ' ConvertImageFiletoBytes may wait for the runtime to write this page.
                            filebytes = ConvertImageFiletoBytes(httpRequest)


                    End If
                End If
            End If
        Else 'For Dynamic Object

            ' Live screen image: the name is the file name without ".png", e.g. "Main.png" gives
            ' "Main".
            Dim adr As String() = Split(httpRequest, "\")
            Dim screen_adr As String = adr(adr.Length - 1)
            screen_adr = Mid(screen_adr, 1, screen_adr.Length - 4)
            Dim src_no As Integer = RuntimeScreen.RemoteScreenName_Arr.IndexOf(screen_adr)
            If src_no > -1 Then
Byz_Source_2:
                ' Scans forward with IndexOf(name, start) for an entry tagged "Web". Reaching the
                ' last index reads the file from disk. An IndexOf of -1 before that leaves
                ' filebytes Nothing, which produces a 404.
                If RuntimeScreen.RemoteScreen_Arr(src_no).Tag <> "Web" Then

                    If src_no < RuntimeScreen.RemoteScreenName_Arr.Count - 1 Then
                        src_no = RuntimeScreen.RemoteScreenName_Arr.IndexOf(screen_adr, src_no + 1)
                        If src_no > -1 Then
                            GoTo Byz_Source_2
                        End If
                    Else

                        filebytes = ConvertImageFiletoBytes(httpRequest)
                    End If
                Else
                    Dim users As RuntimeScreen_Client = CType(RuntimeScreen.RemoteScreen_Arr(src_no), RuntimeScreen_Client)

                    ' Query layout path?x?code?control?value: code 1 is a click and code 2 sets a
                    ' value (unescaped from part 4). At least five parts are needed even for a
                    ' click, and a non-numeric code raises into HTMLError.
                    If queryParts.Count > 4 Then
                        If CDbl(queryParts(2)) = 1 Then
                            Dim clientIP As String = ""
                            Dim userName As String = ""
                            If user_no > -1 Then
                                userName = HTTPSession.User_Arr_Name(user_no)
                            End If

                            clientIP = clientSocket.Client.RemoteEndPoint.ToString

                            ' Commands are "¶"-separated. The wait has no timeout: it loops until
                            ' the screen side empties WebControlCommand.
                            users.WebControlCommand.Add("WebClick¶" & queryParts(3) & "¶" & clientIP & "¶" & userName)
                            While users.WebControlCommand.Count <> 0
                                System.Threading.Thread.Sleep(100)
                            End While
                            ' After a click, HttpRequestScreenName holds the reply.
                            ' "DevamXxXDevam" is sent as is; any other name gets "?token"
                            ' appended, e.g. "Other?AB12". It is still labelled image/png because
                            ' the path ends in png.
                            userName = users.HttpRequestScreenName

                            If userName = "DevamXxXDevam" Then
                                filebytes = System.Text.Encoding.ASCII.GetBytes(userName)
                            Else


                                filebytes = System.Text.Encoding.ASCII.GetBytes(userName & "?" & HTTPSession.User_Arr(user_no))
                            End If
                            GoTo send_response
                        ElseIf CDbl(queryParts(2)) = 2 Then
                            Dim clientIP As String = ""
                            Dim userName As String = ""
                            If user_no > -1 Then
                                userName = HTTPSession.User_Arr_Name(user_no)
                            End If
                            clientIP = clientSocket.Client.RemoteEndPoint.ToString

                            users.WebControlCommand.Add("WebSet¶" & queryParts(3) & "¶" & clientIP & "¶" & userName & "¶" & Uri.UnescapeDataString(queryParts(4)))
                            While users.WebControlCommand.Count <> 0
                                ' After a set, no text is returned; the current screen image
                                ' follows.
                                System.Threading.Thread.Sleep(100)
                            End While
                        End If
                    End If

                    filebytes = CType(users.GetFormImage, Byte())
                End If

            Else


                filebytes = ConvertImageFiletoBytes(httpRequest)
            End If


        End If '----------------------------------

send_response:
        ' A Nothing result, e.g. an .ico or a file that could not be read, gets a bodiless 404.
        If filebytes Is Nothing Then
            sendNotFound(networkStream)
            Exit Sub
        End If
        ' Content-Type follows the path's ending, so a path still carrying a query falls back to
        ' text/plain.
        headerString = "HTTP/1.0 200 OK" & vbCrLf & _
            "Server: WebServer 1.0" & vbCrLf & _
            "Content-Length: " & filebytes.Length & vbCrLf & _
            "Content-Type: " & getContentType(httpRequest) & vbCrLf & vbCrLf

        writeBuffer = Encoding.ASCII.GetBytes(headerString)

        networkStream.Write(writeBuffer, 0, writeBuffer.Length)
        networkStream.Write(filebytes, 0, filebytes.Length)
        Exit Sub
HTMLError:
    End Sub

    ''' <summary>
    ''' Unprotected responder: the same file, coordinates and live-image routes as sendHTMLResponse,
    ''' but with no token or user check. adrr is only assigned when a non-html path has a '/' and
    ''' its last segment is split.
    ''' </summary>
    Private Sub sendHTMLResponse_2(ByVal httpRequest As String, ByVal networkStream As NetworkStream, ByVal clientSocket As TcpClient)
        Dim adrr As String()
        On Error GoTo HTMLError
        Dim writeBuffer As Object
        Dim headerString As String
        Dim filebytes() As Byte
        ' Targets ending in "html" keep their path as is and are read from disk below.
        If httpRequest.EndsWith("html") = False Then

            Dim ss_1 As String() = Split(httpRequest, "/")
            httpRequest = ""
            ' Rebuilds with backslashes; a path with no '/' is kept whole with its query.
            For a As Byte = 0 To ss_1.Length - 1
                If a < ss_1.Length - 1 Then
                    httpRequest = httpRequest & ss_1(a)
                    httpRequest = httpRequest & "\"
                Else
                    If a = 0 Then
                        httpRequest = ss_1(a)
                    Else
                        adrr = Split(ss_1(a), "?")
                        httpRequest = httpRequest & adrr(0)
                    End If

                End If
            Next
        End If
        If httpRequest.EndsWith("png") = False Then
            ' A path ending in "?get_coor" returns the named screen's coordinates; the name is
            ' found as in sendHTMLResponse.
            If httpRequest.EndsWith("?get_coor") Then
                Dim adr As String() = Split(httpRequest, "\")
                Dim screen_adr As String() = Split(adr(adr.Length - 1), "?")
                Dim the_screen_name As String = screen_adr(0)
                the_screen_name = Mid(the_screen_name, 1, the_screen_name.Length - 4)



                Dim src_no As Integer = -1
                src_no = RuntimeScreen.RemoteScreenName_Arr.IndexOf(the_screen_name)
                If src_no > -1 Then


                    Dim RS As RuntimeScreen_Client = CType(RuntimeScreen.RemoteScreen_Arr(src_no), RuntimeScreen_Client)

                    filebytes = CType(RS.GetFormCoor, Byte())
                Else
                    filebytes = ConvertImageFiletoBytes(httpRequest)
                End If
            Else
                ' Every other non-png path is read from disk, waiting for generated html pages.
                filebytes = ConvertImageFiletoBytes(httpRequest)
            End If
        Else 'For Dynamic Object
            Dim adr As String() = Split(httpRequest, "\")
            Dim screen_adr As String = adr(adr.Length - 1)
            screen_adr = Mid(screen_adr, 1, screen_adr.Length - 4)
            Dim src_no As Integer = -1
            src_no = RuntimeScreen.RemoteScreenName_Arr.IndexOf(screen_adr)
            ' An unknown screen is requested through GetScreenForWeb, while the png file on disk
            ' is served for this request.
            If src_no = -1 Then
                RuntimeScreen.GetScreenForWeb = screen_adr
                filebytes = ConvertImageFiletoBytes(httpRequest)
            Else

                'check screen of user
Byz_Source:
                ' Looks for an entry tagged "Web" as in sendHTMLResponse; when none is found, the
                ' screen is requested and the file on disk is served.
                If RuntimeScreen.RemoteScreen_Arr(src_no).Tag <> "Web" Then
                    If src_no < RuntimeScreen.RemoteScreenName_Arr.Count - 1 Then
                        src_no = RuntimeScreen.RemoteScreenName_Arr.IndexOf(screen_adr, src_no + 1)
                        If src_no > -1 Then
                            GoTo Byz_Source
                        Else
                            RuntimeScreen.GetScreenForWeb = screen_adr
                            filebytes = ConvertImageFiletoBytes(httpRequest)
                        End If
                    Else
                        RuntimeScreen.GetScreenForWeb = screen_adr
                        filebytes = ConvertImageFiletoBytes(httpRequest)
                    End If
                Else
                    Dim users As RuntimeScreen_Client = CType(RuntimeScreen.RemoteScreen_Arr(src_no), RuntimeScreen_Client)

                    ' Same command layout as the protected responder, but the user field is left
                    ' empty and the click reply is sent without a token.
                    If adrr.Count > 4 Then
                        If CDbl(adrr(2)) = 1 Then
                            Dim clientIP As String = ""

                            clientIP = clientSocket.Client.RemoteEndPoint.ToString
                            Dim userName As String = ""
                            users.WebControlCommand.Add("WebClick¶" & adrr(3) & "¶" & clientIP & "¶")
                            While users.WebControlCommand.Count <> 0
                                System.Threading.Thread.Sleep(100)
                            End While
                            userName = users.HttpRequestScreenName

                            filebytes = System.Text.Encoding.ASCII.GetBytes(userName)
                            GoTo send_response
                        ElseIf CDbl(adrr(2)) = 2 Then
                            Dim clientIP As String = ""

                            clientIP = clientSocket.Client.RemoteEndPoint.ToString
                            users.WebControlCommand.Add("WebSet¶" & adrr(3) & "¶" & clientIP & "¶¶" & Uri.UnescapeDataString(adrr(4)))
                            While users.WebControlCommand.Count <> 0
                                System.Threading.Thread.Sleep(100)
                            End While

                        End If
                    End If
                    filebytes = CType(users.GetFormImage, Byte())
                End If

            End If
        End If

send_response:
        ' Same reply rules as sendHTMLResponse: 404 without bytes, otherwise 200 with a
        ' Content-Type from the path.
        If filebytes Is Nothing Then
            sendNotFound(networkStream)
            Exit Sub
        End If
        headerString = "HTTP/1.0 200 OK" & vbCrLf & _
            "Server: WebServer 1.0" & vbCrLf & _
            "Content-Length: " & filebytes.Length & vbCrLf & _
            "Content-Type: " & getContentType(httpRequest) & vbCrLf & vbCrLf

        writeBuffer = Encoding.ASCII.GetBytes(headerString)

        networkStream.Write(writeBuffer, 0, writeBuffer.Length)
        networkStream.Write(filebytes, 0, filebytes.Length)
        Exit Sub
HTMLError:
    End Sub

    ' The reply, without a body, for a file that could not be read.
    Private Sub sendNotFound(ByVal networkStream As NetworkStream)
        ' Content-Length 0 tells the client no body follows.
        Dim writeBuffer() As Byte = Encoding.ASCII.GetBytes("HTTP/1.0 404 Not Found" & vbCrLf & "Server: WebServer 1.0" & vbCrLf & "Content-Length: 0" & vbCrLf & vbCrLf)
        networkStream.Write(writeBuffer, 0, writeBuffer.Length)
    End Sub

    ''' <summary>
    ''' Reads a whole file into bytes; any error returns Nothing, which callers turn into a 404.
    ''' .ico paths return Nothing without reading, and a Nothing path raises and ends at err_button
    ''' the same way.
    ''' </summary>
    Public Function ConvertImageFiletoBytes(ByVal ImageFilePath As String) As Byte()
        On Error GoTo err_button
        If ImageFilePath.EndsWith(".ico") Then Return Nothing
        Dim _imageBytes As Byte() = Nothing
        If String.IsNullOrEmpty(ImageFilePath) Then
            Throw New ArgumentNullException("Image File Name Cannot be Null or Empty", "ImageFilePath")
        End If
        ' A missing .html page is requested from the runtime by its file name without extension
        ' and polled every 10 ms, up to about 1000 checks. It returns Nothing if the page still
        ' does not exist.
        If ImageFilePath.EndsWith(".html") = True Then
            If My.Computer.FileSystem.FileExists(ImageFilePath) = False Then
                Dim ss_1 As String() = Split(ImageFilePath, "\")
                ' E.g. "C:\p\WWWRoot\Main.html" gives "Main.html", then "Main".
                ss_1 = Split(ss_1(ss_1.Length - 1), ".")



                RuntimeScreen.GetScreenForWeb = ss_1(0)
                Dim chk As Boolean = False
                Dim chk_no As Integer
                While chk = False
                    System.Threading.Thread.Sleep(10)
                    chk = My.Computer.FileSystem.FileExists(ImageFilePath)
                    chk_no += 1
                    If chk_no > 1000 Then
                        chk = True
                    End If
                End While
                If My.Computer.FileSystem.FileExists(ImageFilePath) = False Then Return Nothing
            End If
        End If
        Dim _FileInfo As IO.FileInfo = New System.IO.FileInfo(ImageFilePath)
        Dim _NumBytes As Long = _FileInfo.Length
        Dim _FStream As IO.FileStream = New System.IO.FileStream(ImageFilePath, IO.FileMode.Open, IO.FileAccess.Read)
        Dim _BinaryReader As IO.BinaryReader = New IO.BinaryReader(_FStream)
        ' A file over Int32 bytes makes Convert.ToInt32 raise, which returns Nothing.
        _imageBytes = _BinaryReader.ReadBytes(Convert.ToInt32(_NumBytes))
        _FileInfo = Nothing
        _NumBytes = 0
        _FStream.Close()
        _FStream.Dispose()
        _BinaryReader.Close()


        Return _imageBytes
err_button:
        Return Nothing
    End Function

    ''' <summary>
    ''' Resolves the root and the target (query dropped) to absolute paths and requires the target
    ''' to start with the root plus a separator. E.g. "../x.html" resolves outside and gives False,
    ''' and "WWWRoot2" does not match "WWWRoot\". A path that cannot be resolved also gives False.
    ''' </summary>
    Private Function IsInsideRoot(ByVal rootFolder As String, ByVal requestPath As String) As Boolean
        Try
            Dim filePart As String = requestPath.Split("?"c)(0)
            Dim fullRoot As String = Path.GetFullPath(rootFolder)
            If Not fullRoot.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                fullRoot = fullRoot & Path.DirectorySeparatorChar
            End If
            Dim fullPath As String = Path.GetFullPath(Path.Combine(fullRoot, filePart))
            Return fullPath.StartsWith(fullRoot, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Matches the path's ending case-sensitively and without requiring a dot, so "A.PNG" or
    ''' "Main.png?x" gets text/plain. "html" is tested before "htm", and unknown endings give
    ''' text/plain.
    ''' </summary>
    Private Function getContentType(ByVal httpRequest As String) As String
        If httpRequest.EndsWith("html") Then Return "text/html"
        If httpRequest.EndsWith("htm") Then Return "text/html"
        If httpRequest.EndsWith("txt") Then Return "text/plain"
        If httpRequest.EndsWith("gif") Then Return "image/gif"
        If httpRequest.EndsWith("jpg") Then Return "image/jpeg"
        If httpRequest.EndsWith("jpeg") Then Return "image/jpeg"
        If httpRequest.EndsWith("png") Then Return "image/png"
        If httpRequest.EndsWith("pdf") Then Return "application/pdf"
        If httpRequest.EndsWith("pdf") Then Return "application/pdf"
        If httpRequest.EndsWith("doc") Then Return "application/msword"
        If httpRequest.EndsWith("xls") Then Return "application/vnd.ms-excel"
        If httpRequest.EndsWith("ppt") Then Return "application/vnd.ms-powerpoint"
        Return "text/plain"
    End Function


End Class
