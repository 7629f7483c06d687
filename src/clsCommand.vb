''' <summary>
''' A command of the plugin, as read from Config.json
''' </summary>
Public Class clsCommand

   Public Property Name As String
   Public Property [Alias] As String
   Public Property Notes As String

   ''' <summary>
   ''' The fields of the command. A command without fields keeps the empty list.
   ''' </summary>
   Public Property Items As New List(Of clsItem)

End Class
