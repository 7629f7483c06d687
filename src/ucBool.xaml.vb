Imports System.Windows.Controls

''' <summary>
''' Provides a true - false radio button option to an item
''' </summary>
Public Class ucBool
   Implements ItemInterface

   ''' <summary>
   ''' Until SetDefault runs, this stays empty and matches neither "true" nor "false", so GetData
   ''' always returns a value.
   ''' </summary>
   Dim m_Default As String = String.Empty

   ''' <summary>
   ''' Set the text of the item
   ''' </summary>
   ''' <param name="ItemName">Text for item</param>
   Public Sub SetName(ItemName As String) Implements ItemInterface.SetName

      txtItemName.Text = ItemName

   End Sub


   ''' <summary>
   ''' Set the default value
   ''' </summary>
   ''' <param name="Data">Value to set the item to</param>
   Public Sub SetDefault(Data As String)

      Try
         ' Stored in lower case so GetData can compare it with "true" or "false", whatever case
         ' the caller used.
         m_Default = Data.ToLower

         ' Any other text, such as "yes" or "1", selects false. A Nothing value throws here,
         ' leaving both the default and the buttons unchanged.
         If Data.ToLower = "true" Then
            rbTrue.IsChecked = True
         Else
            rbFalse.IsChecked = True
         End If
      Catch ex As Exception
         clsError.ShowError(ex)
      End Try

   End Sub

   ''' <summary>
   ''' Sets a tooltip to the control
   ''' </summary>
   ''' <param name="Note">the tooltip</param>
   Public Sub SetNote(Note As String) Implements ItemInterface.SetNote
      Try
         If Note <> String.Empty Then
            rbFalse.ToolTip = Note
            rbTrue.ToolTip = Note
         End If
      Catch ex As Exception
         clsError.ShowError(ex)
      End Try
   End Sub


   ''' <summary>
   ''' Get the data that the item represents
   ''' </summary>
   Public Function GetData() As String Implements ItemInterface.GetData

      Dim data As String = String.Empty

      Try
         ' IsChecked is nullable. If neither button is checked, as before SetDefault, the value
         ' counts as "false".
         If rbTrue.IsChecked Then
            data = "true"
         Else
            data = "false"
         End If

         'only return a value if different than default
         If data = m_Default Then data = String.Empty

      Catch ex As Exception
         clsError.ShowError(ex)
      End Try

      ' For example, a default of "False" is stored as "false". With false checked this returns
      ' empty, and with true checked it returns "true".
      Return data

   End Function

   ''' <summary>
   ''' Name of the Item
   ''' </summary>
   ''' <returns>Item name</returns>
   Public Function GetName() As String Implements ItemInterface.GetName
      Return txtItemName.Text
   End Function

   ''' <summary>
   ''' Not used 
   ''' </summary>
   Public Function GetLocality() As String Implements ItemInterface.GetLocality
      Return String.Empty
   End Function

End Class
