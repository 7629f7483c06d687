''' <summary>
''' A field of a command. MainWindow reads every field through it to build the command.
''' </summary>
Public Interface ItemInterface

   ''' <summary>
   ''' Set the text of the item
   ''' </summary>
   Sub SetName(ItemName As String)

   ''' <summary>
   ''' Sets a tooltip to the control
   ''' </summary>
   Sub SetNote(Note As String)

   ''' <summary>
   ''' Get the data that the item represents, empty when it is left out of the command
   ''' </summary>
   Function GetData() As String

   ''' <summary>
   ''' Name of the item in the command
   ''' </summary>
   Function GetName() As String

   ''' <summary>
   ''' Locality that follows the data, empty when there is none
   ''' </summary>
   Function GetLocality() As String

End Interface
