Imports System.Xml
Imports System.Windows.Controls

''' <summary>
''' Collection picker. It lists the fixed collections, then any custom collections from the plugin,
''' then Displayed, Flagged and Manual.
''' </summary>
Public Class ucCollection
   Implements ItemInterface

   ''' <summary>
   ''' Does not set a name
   ''' </summary>
   Public Sub SetName(ItemName As String) Implements ItemInterface.SetName


   End Sub

   ''' <summary>
   ''' Sets a toolTip
   ''' </summary>
   Public Sub SetNote(Note As String) Implements ItemInterface.SetNote
      If Note <> String.Empty Then
         cboCollection.ToolTip = Note
      End If
   End Sub

   ''' <summary>
   ''' Items are appended, not replaced, so this handler expects to run once per control.
   ''' </summary>
   Private Sub ucCollection_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded

      With cboCollection.Items
         .Add("All")
         .Add("Owned")
         .Add("Ordered")
         .Add("Wishlist")
      End With

      If clsSettings.HTTPJolieAvailable Then
         'retrieve available custom collections
         Dim result = clsJolie.GetResult("?cmd=""getdata""&item=""customcollections""")
         ' Any status other than "200" is shown with the plugin's description, and the last three
         ' items are still added.
         If result.HTTPResult = "200" Then

            'now to add the customcollections
            Dim xmlData As New XmlDocument
            xmlData.LoadXml(result.RawData)

            ' The reply must have a CustomCollections root. Otherwise SelectSingleNode returns
            ' Nothing and this line throws.
            Dim nodes = xmlData.SelectSingleNode("CustomCollections").SelectNodes("Collection")

            For Each node As XmlNode In nodes
               cboCollection.Items.Add(node.InnerText)
            Next
            ' Index 1 is "Owned", because the four fixed items come first. When the plugin is not
            ' reachable, nothing is selected.
            cboCollection.SelectedIndex = 1
         Else
            clsError.ShowError(New Exception(result.Description))

         End If
      End If

      With cboCollection.Items
         .Add("Displayed")
         .Add("Flagged")
         .Add("Manual")
      End With

   End Sub

   ''' <summary>
   ''' Get the data that the item represents
   ''' </summary>
   Public Function GetData() As String Implements ItemInterface.GetData
      ' Returns empty while nothing is selected.
      Return cboCollection.Text
   End Function

   ''' <summary>
   ''' Name of the Item
   ''' </summary>
   ''' <returns>Item name</returns>
   Public Function GetName() As String Implements ItemInterface.GetName
      Return "Collection"
   End Function

   ''' <summary>
   ''' Not used 
   ''' </summary>
   Public Function GetLocality() As String Implements ItemInterface.GetLocality
      Return String.Empty
   End Function


End Class
