''' <summary>
''' Client of the HTTPJolie plugin, an HTTP service on this machine
''' </summary>
Public Class clsJolie

   Private Const JolieAddress As String = "http://localhost:41395/"

   ''' <summary>
   ''' Sends a command to the plugin. A refused command is returned with its status, not thrown.
   ''' </summary>
   ''' <param name="Query">The command as written after the address, for example ?cmd="ping"</param>
   Public Shared Function GetResult(Query As String) As clsJolieResult
      Dim response As Net.HttpWebResponse

      Try
         response = Net.WebRequest.Create(JolieAddress & Query).GetResponse()
      Catch ex As Net.WebException When ex.Response IsNot Nothing
         response = ex.Response
      End Try

      Using response
         Using reader As New IO.StreamReader(response.GetResponseStream())
            Return New clsJolieResult With {
               .HTTPResult = CInt(response.StatusCode).ToString(),
               .Description = response.StatusDescription,
               .RawData = reader.ReadToEnd()}
         End Using
      End Using
   End Function

   ''' <summary>
   ''' Version of the plugin, 0.0 when it does not answer
   ''' </summary>
   Public Shared Function Ping() As Version
      Try
         Return New Version(GetResult("?cmd=""ping""").RawData)
      Catch ex As Exception
         Return New Version(0, 0)
      End Try
   End Function

End Class
