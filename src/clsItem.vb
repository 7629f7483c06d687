''' <summary>
''' One field of a command, as read from Config.json
''' </summary>
Public Class clsItem

   ''' <summary>
   ''' The kind of control that shows the item
   ''' </summary>
   Public Enum itemType
      Pid
      Text
      Bool
      Collection
   End Enum

   Public Property Type As itemType
   Public Property Name As String
   Public Property [Default] As String
   Public Property Notes As String
   Public Property Locked As Boolean

End Class
