' Stand-in for the XDMessaging library, which NuGet does not serve. It holds only what JolieHelper
' calls. A message sent to a channel is appended as one line to <channel>.txt in the folder
' XDMessaging under the system temp folder, where a listening program reads it.

''' <summary>
''' How messages travel. The stand-in has one way, through files.
''' </summary>
Public Enum XDTransportMode
   HighPerformanceUI
End Enum

''' <summary>
''' Sends messages to the programs that listen on a channel
''' </summary>
Public Interface IXDBroadcaster
   Sub SendToChannel(channelName As String, message As String)
End Interface

''' <summary>
''' Entry point of the library
''' </summary>
Public Class XDMessagingClient
   Public ReadOnly Property Broadcasters As New XDBroadcasters
End Class

''' <summary>
''' Hands out a broadcaster for a transport mode
''' </summary>
Public Class XDBroadcasters
   Public Function GetBroadcasterForMode(mode As XDTransportMode) As IXDBroadcaster
      Return New XDFileBroadcaster
   End Function
End Class

''' <summary>
''' Appends each message as one line to the channel's file
''' </summary>
Friend Class XDFileBroadcaster
   Implements IXDBroadcaster

   Public Sub SendToChannel(channelName As String, message As String) Implements IXDBroadcaster.SendToChannel
      Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "XDMessaging")

      IO.Directory.CreateDirectory(folder)
      IO.File.AppendAllText(IO.Path.Combine(folder, channelName & ".txt"), message & Environment.NewLine)
   End Sub
End Class
