Imports JolieHelper
Imports Xunit

''' <summary>
''' Tests on port 41395. xunit runs the tests of one class one after another.
''' </summary>
Public Class JolieTests

   <Fact>
   Public Sub PingIsZeroWhenNothingListens()
      Assert.Equal(New Version(0, 0), clsJolie.Ping())
   End Sub

End Class
