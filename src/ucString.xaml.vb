Imports System.Windows.Controls

''' <summary>
''' Free-text item. Unlike ucBool, GetData returns the text even when it still equals the default.
''' </summary>
Public Class ucString
   Implements ItemInterface

   ''' <summary>
   ''' Item Name
   ''' </summary>
   ''' <param name="ItemName">Text for item</param>
   Public Sub SetName(ItemName As String) Implements ItemInterface.SetName
      txtItemName.Text = ItemName
   End Sub

   ''' <summary>
   ''' Set the default text
   ''' </summary>
   ''' <param name="Data">Default text</param>
   Public Sub SetDefault(Data As String)
      txtItemData.Text = Data
   End Sub

   ''' <summary>
   ''' Sets a tooltip to the control
   ''' </summary>
   ''' <param name="Note">the tooltip</param>
   Public Sub SetNote(Note As String) Implements ItemInterface.SetNote
      If Note <> String.Empty Then
         txtItemData.ToolTip = Note
      End If
   End Sub

   ''' <summary>
   ''' Get the data that the item represents
   ''' </summary>
   Public Function GetData() As String Implements ItemInterface.GetData
      ' Returns empty if the user clears the box.
      Return txtItemData.Text
   End Function

   ''' <summary>
   ''' Name of the Item
   ''' </summary>
   ''' <returns>Item name</returns>
   Public Function GetName() As String Implements ItemInterface.GetName
      Return txtItemName.Text
   End Function

   ''' <summary>
   ''' Is the item locked against changes 
   ''' </summary>
   Public Property Locked As Boolean
      Get
         ' The lock state is held only in IsEnabled, with no separate field.
         Return Not txtItemData.IsEnabled
      End Get
      Set(value As Boolean)
         txtItemData.IsEnabled = Not value
         ' The warning is set only when no tooltip exists, so a note set earlier is kept.
         ' Unlocking does not remove the warning.
         If value AndAlso txtItemData.ToolTip Is Nothing Then txtItemData.ToolTip = "This value cannot be changed!"
      End Set
   End Property


   ''' <summary>
   ''' Not used 
   ''' </summary>
   Public Function GetLocality() As String Implements ItemInterface.GetLocality
      Return String.Empty
   End Function

End Class
