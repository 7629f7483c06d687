Imports JolieHelper
Imports Newtonsoft.Json
Imports Xunit

Public Class ConfigTests

   <Fact>
   Public Sub ShippedConfigLoadsAsLoadConfigLoadsIt()
      Dim json = IO.File.ReadAllText(IO.Path.Combine(AppContext.BaseDirectory, "Config.json"))
      ' Reads Config.json as a map from command key to command, sorted by key.
      Dim commands = JsonConvert.DeserializeObject(Of SortedList(Of String, clsCommand))(json)

      Assert.NotEmpty(commands)
      For Each cmd In commands.Values
         Assert.False(String.IsNullOrEmpty(cmd.Name))
         Assert.False(String.IsNullOrEmpty(cmd.Alias))
         ' Items starts as an empty list, but null in the JSON would replace it.
         Assert.NotNull(cmd.Items)
         ' Only Bool items are checked for a Default.
         For Each item In cmd.Items.Where(Function(i) i.Type = clsItem.itemType.Bool)
            Assert.False(String.IsNullOrEmpty(item.Default), $"{cmd.Alias}: {item.Name} has no Default")
         Next
      Next
      ' Indexing throws if the key ping is absent, which also fails the test.
      Assert.Empty(commands("ping").Items)
   End Sub

End Class
