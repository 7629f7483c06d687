''' <summary>
''' Reports errors to the user
''' </summary>
Public Class clsError

   ''' <summary>
   ''' Shows the message of an exception
   ''' </summary>
   ''' <param name="ex">The exception to show</param>
   Public Shared Sub ShowError(ex As Exception)
      MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButton.OK, MessageBoxImage.Error)
   End Sub

End Class
