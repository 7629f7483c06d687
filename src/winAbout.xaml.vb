''' <summary>
''' About dialog, filled from the assembly information
''' </summary>
Public Class winAbout

   ''' <summary>
   ''' Any failure reading the assembly information is reported in a message box, and the dialog
   ''' stays open.
   ''' </summary>
   Private Sub winAbout_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
      Try
         With My.Application.Info
            txtProduct.Text = .ProductName
            ' Prints all four parts of the version, for example Version 1.2.0.0.
            txtVersion.Text = $"Version {.Version}"
            txtCopyright.Text = .Copyright
         End With
      Catch ex As Exception
         clsError.ShowError(ex)
      End Try
   End Sub

   Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs) Handles btnOK.Click
      Close()
   End Sub

End Class
