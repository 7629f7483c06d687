''' <summary>
''' The answer of the HTTPJolie plugin to one request
''' </summary>
Public Class clsJolieResult

   ''' <summary>
   ''' The HTTP status code as text, "200" on success
   ''' </summary>
   Public Property HTTPResult As String

   ''' <summary>
   ''' The status description that the plugin sent
   ''' </summary>
   Public Property Description As String

   ''' <summary>
   ''' The body of the answer
   ''' </summary>
   Public Property RawData As String

End Class
