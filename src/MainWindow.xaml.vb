' A WPF window that reads command definitions from Config.json, lists them in a combo box and
' builds one input control per item of the chosen command. It then assembles a query string from
' the filled controls. Loading runs LoadConfig, then LoadCommands. Choosing a command runs
' LoadCommand, which calls LoadItem for each item. Generate reads the controls back through
' ItemInterface, and Copy puts the result on the clipboard. Copy also broadcasts the result over
' XDMessaging, but only in Normal mode. Changing the mode regenerates any existing output, and F1
' opens the help topic for the selected command.
Imports System.Net
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls
Imports System.IO
Imports JolieHelper.modEhelp
Imports Newtonsoft.Json
Imports XDMessaging
Imports System.Text
Imports System.Windows.Markup


Public Class MainWindow
    ''' <summary>
    ''' Filled by LoadConfig and keyed by the JSON object's keys. If the config fails to load it
    ''' stays Nothing, so LoadCommands throws and the error is shown.
    ''' </summary>
    Private m_cmdList As SortedList(Of String, clsCommand)
    Private m_helpFile As String
    Private m_JolieHelp As String
    ''' <summary>
    ''' Alias text of the selected combo item, matched against each command's Alias to find its
    ''' definition.
    ''' </summary>
    Private m_SelectedCommand As String
    ''' <summary>
    ''' Created in MainWindow_Loaded, so it is Nothing until the window has loaded.
    ''' </summary>
    Private m_XDBroadCaster As IXDBroadcaster
    Private m_XDClient As New XDMessagingClient

    Private Sub btnCopy_Click(sender As Object, e As RoutedEventArgs) Handles btnCopy.Click
        Try
            Clipboard.SetText(txtCommand.Text)

            If rbNormal.IsChecked Then
                ' The clipboard is set before this line, so a failed broadcast still leaves the
                ' text copied.
                m_XDBroadCaster.SendToChannel("JolieHelper", txtCommand.Text)

            End If

        Catch ex As Exception
            clsError.ShowError(ex)

        End Try
    End Sub

    Private Sub btnGenerate_Click(sender As Object, e As RoutedEventArgs) Handles btnGenerate.Click
        Try
            Dim bldCommand As New StringBuilder
            ' Throws when nothing is selected; the Catch below reports it.
            Dim cmd = CType(CType(cboCommands.SelectedItem, ComboBoxItem).Tag, clsCommand)
            Dim command As String

            If rbWeb.IsChecked Then
                bldCommand.Append($"http://{GetIpAddress()}:41395/")

            End If

            bldCommand.Append($"?cmd=""{cmd.Name}""")

            ' The loop casts each child, so every control placed in spFields must implement
            ' ItemInterface or generation fails.
            For Each fld As ItemInterface In spFields.Children
                If fld.GetData <> String.Empty Then
                    bldCommand.Append($"&{fld.GetName}=")

                    bldCommand.Append($"""{fld.GetData}""")

                    ' A field's locality goes directly after that field's own value. Two fields
                    ' with localities therefore produce two locality parameters.
                    If fld.GetLocality <> String.Empty Then
                        bldCommand.Append("&locality=")
                        bldCommand.Append($"""{fld.GetLocality}""")

                    End If

                End If

            Next

            command = bldCommand.ToString()

            If rbDeveloper.IsChecked Then
                ' Wraps the whole text as a Visual Basic string literal. For example, ?cmd="x"
                ' becomes "?cmd=""x""".
                command = """" & command.Replace("""", """""") & """"

            End If

            txtCommand.Text = command
            btnCopy.IsEnabled = True

        Catch ex As Exception
            clsError.ShowError(ex)

        End Try
    End Sub

    Private Sub cboCommands_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cboCommands.SelectionChanged
        Try
            'Ensure Window resizes
            SizeToContent = SizeToContent.Height

            ' Old output would describe the previous command, so it is cleared and Copy stays
            ' disabled until Generate runs again.
            btnCopy.IsEnabled = False
            txtCommand.Text = String.Empty
            dpGenerate.Visibility = Visibility.Visible

            If cboCommands.SelectedIndex >= 0 Then
                txtHelp.Visibility = Visibility.Visible
                m_SelectedCommand = CType(cboCommands.SelectedItem, ComboBoxItem).Content

                ' Every command whose alias matches is loaded. LoadCommand clears the panel first,
                ' so with duplicate aliases the last one wins.
                For Each cmd In m_cmdList.Values
                    If cmd.Alias = m_SelectedCommand Then
                        If cmd.Items.Count = 0 Then
                            brdNoFields.Visibility = Visibility.Visible
                            brdFields.Visibility = Visibility.Collapsed

                        Else
                            brdNoFields.Visibility = Visibility.Collapsed
                            brdFields.Visibility = Visibility.Visible

                        End If

                        LoadCommand(cmd)
                        If cmd.Notes = String.Empty Then
                            txtCommandNotes.Visibility = Visibility.Collapsed

                        Else
                            txtCommandNotes.Visibility = Visibility.Visible
                            txtCommandNotes.Text = cmd.Notes

                        End If
                    End If
                Next

            Else
                txtHelp.Visibility = Visibility.Collapsed

            End If
        Catch ex As Exception
            clsError.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the combo text into an enum name, such as "status" into "HELP_status". Every command
    ''' starting with "xml" shares one topic. An unmatched name shows a message and falls back to
    ''' the general command reference.
    ''' </summary>
    Private Sub GetHelp()
        Dim helpKey As eHelp_HTTPJolie = eHelp_HTTPJolie.HELP_Commandreference

        If cboCommands.SelectedIndex >= 0 Then
            Dim helpName As String

            If cboCommands.Text.StartsWith("xml") Then
                helpName = "HELP_xml"
            Else
                helpName = $"HELP_{cboCommands.Text}"
            End If

            Try
                ' Enum.Parse is case-sensitive here, so the command text must match the enum
                ' member's casing exactly.
                helpKey = System.Enum.Parse(GetType(eHelp_HTTPJolie), helpName)

            Catch ex As Exception
                MessageBox.Show($"Help link not found for {helpName}")

            End Try

        End If

        ShowHelp(m_JolieHelp, helpKey)

    End Sub

    Private Function GetIpAddress() As String
        Dim ip_address As String = String.Empty
        Try
            ' Connecting a UDP socket sends no data; it only picks a route. The socket's local
            ' endpoint then gives the IPv4 address of the outgoing interface.
            Using socket As New Sockets.Socket(Sockets.AddressFamily.InterNetwork, Sockets.SocketType.Dgram, Sockets.ProtocolType.IP)
                socket.Connect("8.8.8.8", 65530)

                Dim endPoint As IPEndPoint = DirectCast(socket.LocalEndPoint, IPEndPoint)
                ip_address = endPoint.Address.ToString
            End Using

        Catch ex As Exception
            clsError.ShowError(ex)
        End Try

        Return ip_address

    End Function

    Private Sub LoadCommand(command As clsCommand)
        Try
            ' Clearing first keeps the previous command's fields out of the generated text.
            spFields.Children.Clear()

            For Each item In command.Items
                LoadItem(item)
            Next

        Catch ex As Exception
            clsError.ShowError(ex)
        End Try

    End Sub

    Private Sub LoadCommands()
        Try
            For Each cmd In m_cmdList.Values
                Dim item As New ComboBoxItem

                ' The alias is what the user sees, and the Tag holds the full definition that
                ' btnGenerate_Click reads.
                item.Content = cmd.Alias
                item.Tag = cmd

                cboCommands.Items.Add(item)
            Next

        Catch ex As Exception
            clsError.ShowError(ex)
        End Try

    End Sub

    Private Sub LoadConfig()
        Try
            Dim json As String

            json = IO.File.ReadAllText(My.Application.Info.DirectoryPath + "\Config.json")

            m_cmdList = JsonConvert.DeserializeObject(Of SortedList(Of String, clsCommand))(json)

        Catch ex As Exception
            clsError.ShowError(ex)
        End Try
    End Sub

    Private Sub LoadItem(item As clsItem)

        Try
            ' Each type receives a different set of settings. Pid gets only its note, Collection
            ' gets no default, and only Text honours Locked. A type not listed here adds no
            ' control.
            Select Case item.Type
                Case clsItem.itemType.Pid
                    Dim uc As New ucPid

                    spFields.Children.Add(uc)

                    uc.SetNote(item.Notes)

                Case clsItem.itemType.Text
                    Dim uc As New ucString

                    uc.SetName(item.Name)
                    uc.SetDefault(item.Default)
                    uc.SetNote(item.Notes)
                    uc.Locked = item.Locked

                    spFields.Children.Add(uc)

                Case clsItem.itemType.Bool
                    Dim uc As New ucBool

                    uc.SetName(item.Name)
                    uc.SetDefault(item.Default)
                    uc.SetNote(item.Notes)

                    spFields.Children.Add(uc)

                Case clsItem.itemType.Collection
                    Dim uc As New ucCollection

                    uc.SetNote(item.Notes)
                    uc.SetName(item.Name)

                    spFields.Children.Add(uc)

            End Select

        Catch ex As Exception
            clsError.ShowError(ex)
        End Try

    End Sub

    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            LoadConfig()
            LoadCommands()

            ' The flag is true only when Ping returns a version other than 0.0.
            clsSettings.HTTPJolieAvailable = clsJolie.Ping() <> New Version(0, 0)

            m_XDBroadCaster = m_XDClient.Broadcasters.GetBroadcasterForMode(XDTransportMode.HighPerformanceUI)

            m_helpFile = Path.Combine(My.Application.Info.DirectoryPath, "JolieHelper.chm")
            m_JolieHelp = Path.Combine(My.Application.Info.DirectoryPath, "HTTPJolie Command Reference.chm")

            ' Each help menu stays disabled unless its file exists at load. The click handlers
            ' check again in case the file is later removed.
            If File.Exists(m_helpFile) Then
                mnuHelp.IsEnabled = True
            End If

            If File.Exists(m_JolieHelp) Then
                mnuJolieHelp.IsEnabled = True

            End If

        Catch ex As Exception
            clsError.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' PreviewKeyUp tunnels from the window, so F1 is caught even when a child control has focus.
    ''' </summary>
    Private Sub MainWindow_PreviewKeyUp(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyUp
        Try
            If e.Key = Key.F1 Then
                GetHelp()

            End If
        Catch ex As Exception
            clsError.ShowError(ex)

        End Try
    End Sub

    Private Sub mnuAbout_Click(sender As Object, e As RoutedEventArgs) Handles mnuAbout.Click
        Dim win As New winAbout

        win.ShowDialog()
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As RoutedEventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As RoutedEventArgs) Handles mnuHelp.Click
        If File.Exists(m_helpFile) Then
            Diagnostics.Process.Start(m_helpFile)

        Else
            MessageBox.Show("Help file not found!", My.Application.Info.ProductName, MessageBoxButton.OK, MessageBoxImage.Error)
        End If

    End Sub

    Private Sub mnuJolieHelp_Click(sender As Object, e As RoutedEventArgs) Handles mnuJolieHelp.Click
        If File.Exists(m_JolieHelp) Then
            Diagnostics.Process.Start(m_JolieHelp)

        Else
            MessageBox.Show("Command Reference not found!", My.Application.Info.ProductName, MessageBoxButton.OK, MessageBoxImage.Error)
        End If

    End Sub

    ''' <summary>
    ''' Checked can fire while the XAML is still being built, before txtCommand exists, hence the
    ''' Nothing check. Output is regenerated only if some already exists, so the new mode applies at
    ''' once.
    ''' </summary>
    Private Sub Mode_Changed(sender As Object, e As RoutedEventArgs) Handles rbNormal.Checked, rbWeb.Checked, rbDeveloper.Checked
        Try
            'Ensure that we are no-longer generating a command
            If txtCommand IsNot Nothing Then
                If txtCommand.Text <> String.Empty Then
                    ' The handler does not use its event arguments, so Nothing is passed.
                    btnGenerate_Click(btnGenerate, Nothing)

                End If

            End If
        Catch ex As Exception
            clsError.ShowError(ex)
        End Try
    End Sub

End Class
