Imports HTTPJolie
Imports JolieHelper
Imports Xunit

''' <summary>
''' Tests on port 41395. xunit runs the tests of one class one after another.
''' </summary>
Public Class JolieTests

   <Fact>
   Public Sub PingIsZeroWhenNothingListens()
      ' With nothing on port 41395 the request gets no response, so GetResult throws and Ping
      ' falls back to 0.0.
      Assert.Equal(New Version(0, 0), clsJolie.Ping())
   End Sub

   <Fact>
   Public Sub PingReturnsThePluginVersion()
      ' Disposing the listener at the end of Using frees the port for the next test.
      Using HTTPJolieStandIn.Start({})
         Assert.Equal(GetType(HTTPJolieStandIn).Assembly.GetName().Version, clsJolie.Ping())
      End Using
   End Sub

   <Fact>
   Public Sub GetdataListsTheCustomCollections()
      Using HTTPJolieStandIn.Start({"Box Sets", "On Loan"})
         Dim result = clsJolie.GetResult("?cmd=""getdata""&item=""customcollections""")
         Dim xmlData As New Xml.XmlDocument

         Assert.Equal("200", result.HTTPResult)
         xmlData.LoadXml(result.RawData)
         Assert.Equal({"Box Sets", "On Loan"},
                      xmlData.SelectSingleNode("CustomCollections").SelectNodes("Collection").Cast(Of Xml.XmlNode).Select(Function(node) node.InnerText))
      End Using
   End Sub

   <Fact>
   Public Sub RefusedCommandIsReturnedNotThrown()
      Using HTTPJolieStandIn.Start({})
         Dim result = clsJolie.GetResult("?cmd=""nosuchcommand""")

         Assert.NotEqual("200", result.HTTPResult)
         Assert.NotEmpty(result.Description)
      End Using
   End Sub

End Class
