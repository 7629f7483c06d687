' Lets the user identify a profile by one of three keys (disc ID, profile ID or UPC) through a
' group of radio buttons. Checking a button shows only its input panel and records the key name,
' which GetName reports. GetData reads the text box of whichever button is checked. The profile ID
' button is checked on load, and until then ItemName is Nothing. SetName and SetNote ignore their
' arguments, and GetLocality returns the locality text only when UPC is chosen.
Imports System.Windows
Imports System.Windows.Controls

Public Class ucPid
   Implements ItemInterface

   ''' <summary>
   ''' Key name that goes with the data: discid, pid or upc. Only the three Checked handlers set it.
   ''' </summary>
   Dim ItemName As String

   Private Sub rbDiscId_Checked(sender As Object, e As RoutedEventArgs) Handles rbDiscId.Checked
      Try

         spDiscID.Visibility = Windows.Visibility.Visible
         spPid.Visibility = Windows.Visibility.Collapsed
         spUPC.Visibility = Windows.Visibility.Collapsed
         ItemName = "discid"

      Catch ex As Exception
         clsError.ShowError(ex)
      End Try
   End Sub

   Private Sub rbPid_Checked(sender As Object, e As RoutedEventArgs) Handles rbPid.Checked
      Try

         spDiscID.Visibility = Windows.Visibility.Collapsed
         spPid.Visibility = Windows.Visibility.Visible
         spUPC.Visibility = Windows.Visibility.Collapsed
         ItemName = "pid"

      Catch ex As Exception
         clsError.ShowError(ex)
      End Try
   End Sub

   Private Sub rbUPC_Checked(sender As Object, e As RoutedEventArgs) Handles rbUPC.Checked
      Try

         spDiscID.Visibility = Windows.Visibility.Collapsed
         spPid.Visibility = Windows.Visibility.Collapsed
         spUPC.Visibility = Windows.Visibility.Visible
         ItemName = "upc"

      Catch ex As Exception
         clsError.ShowError(ex)
      End Try
   End Sub

   ''' <summary>
   ''' Setting IsChecked raises rbPid_Checked, which shows the profile ID panel and sets ItemName to
   ''' pid.
   ''' </summary>
   Private Sub ucPid_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
      rbPid.IsChecked = True
   End Sub

   ''' <summary>
   ''' Does not set a name, because the checked button sets it
   ''' </summary>
   Public Sub SetName(ItemName As String) Implements ItemInterface.SetName

   End Sub

   ''' <summary>
   ''' Get the data that the item represents
   ''' </summary>
   Public Function GetData() As String Implements ItemInterface.GetData
      Try
         If rbDiscId.IsChecked Then
            Return txtDiscID.Text
         ElseIf rbPid.IsChecked Then
            Return txtPid.Text
         ElseIf rbUPC.IsChecked Then
            Return txtUPC.Text
         Else
            ' Reached only when no button is checked, as happens before Loaded runs.
            Return String.Empty
         End If
      Catch ex As Exception
         clsError.ShowError(ex)
         Return String.Empty
      End Try
   End Function

   ''' <summary>
   ''' Name of the Item
   ''' </summary>
   ''' <returns>Item name</returns>
   Public Function GetName() As String Implements ItemInterface.GetName
      Return ItemName
   End Function

   ''' <summary>
   ''' Locality of the UPC, if a UPC is chosen
   ''' </summary>
   Public Function GetLocality() As String Implements ItemInterface.GetLocality
      ' IsChecked is a nullable Boolean, so an unset value counts as not checked and gives an
      ' empty locality.
      If rbUPC.IsChecked Then
         Return txtLocality.Text
      Else
         Return String.Empty
      End If
   End Function

   ''' <summary>
   ''' does not have a tooltip
   ''' </summary>
   Public Sub SetNote(Note As String) Implements ItemInterface.SetNote
      If Note <> String.Empty Then

      End If
   End Sub
End Class
