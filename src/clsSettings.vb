''' <summary>
''' Settings shared by the whole program
''' </summary>
Public Class clsSettings

   ''' <summary>
   ''' Whether the HTTPJolie plugin answered the ping at start
   ''' </summary>
   Public Shared Property HTTPJolieAvailable As Boolean

End Class
