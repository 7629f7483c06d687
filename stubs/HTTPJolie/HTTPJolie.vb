' Stand-in for the HTTPJolie plugin, which lives inside another program. It listens on
' http://localhost:41395/ and answers only what JolieHelper asks: ping, and getdata of the custom
' collections, which are the names it was started with.

Public Module HTTPJolieStandIn

   Sub Main(args As String())
      Start(args)
      Console.WriteLine("HTTPJolie stand-in listening on http://localhost:41395/, Ctrl+C stops it")
      Threading.Thread.Sleep(Threading.Timeout.Infinite)
   End Sub

   ''' <summary>
   ''' Starts answering in the background. Stop the returned listener to end it.
   ''' </summary>
   ''' <param name="collections">The custom collections, in the order they are listed</param>
   Public Function Start(collections As String()) As HttpListener
      Dim listener As New HttpListener

      listener.Prefixes.Add("http://localhost:41395/")
      listener.Start()
      Call New Threading.Thread(Sub() Serve(listener, collections)) With {.IsBackground = True}.Start()
      Return listener
   End Function

   Private Sub Serve(listener As HttpListener, collections As String())
      Try
         Do
            Answer(listener.GetContext(), collections)
         Loop
      Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException
         ' Stopped
      End Try
   End Sub

   Private Sub Answer(context As HttpListenerContext, collections As String())
      ' Values come quoted, as in ?cmd="ping"
      Dim cmd = If(context.Request.QueryString("cmd"), String.Empty).Trim(""""c)
      Dim item = If(context.Request.QueryString("item"), String.Empty).Trim(""""c)
      Dim body = String.Empty

      If cmd = "ping" Then
         body = GetType(HTTPJolieStandIn).Assembly.GetName().Version.ToString()
      ElseIf cmd = "getdata" AndAlso item = "customcollections" Then
         body = New XElement("CustomCollections",
                             collections.Select(Function(name) New XElement("Collection", name))).ToString(SaveOptions.DisableFormatting)
      Else
         context.Response.StatusCode = 400
         context.Response.StatusDescription = $"Not understood: cmd {cmd}, item {item}"
      End If

      Dim data = Text.Encoding.UTF8.GetBytes(body)
      context.Response.OutputStream.Write(data, 0, data.Length)
      context.Response.Close()
   End Sub

End Module
