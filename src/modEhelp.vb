' Maps each help topic to a numeric ID and opens an HTML Help file at one of those topics. A
' caller passes the help file path and an ID, and ShowHelp checks that the file exists before
' asking Windows Forms help to navigate by topic ID. A missing file gives a message box instead.
' Any exception from the help call goes to clsError.ShowError rather than being raised.
Imports System.Windows
Imports HelpNavigator = System.Windows.Forms.HelpNavigator

Module modEhelp
   ' Enumeration of help topic IDs 

   Public Enum eHelp_HTTPJolie

      ''' <summary>
      ''' The general topics take IDs 42 to 50 and the command topics run 0 to 41 in alphabetical
      ''' order, so each value from 0 to 50 is used exactly once.
      ''' </summary>
      HELP_Generalinfo = 42
      HELP_WhatisHTTPJolieT = 44
      HELP_Installation = 45
      HELP_Settingoptions = 46
      HELP_IssuingHTTPJoliecommands = 47
      HELP_Commandformat = 49
      HELP_ProfileIDparameters = 50
      HELP_Notesanddisclaimers = 48
      HELP_Commandreference = 43
      HELP_add = 0
      HELP_avauto = 1
      HELP_cast = 2
      HELP_castpic = 3
      HELP_clearfilters = 4
      HELP_clearflags = 5
      HELP_clearpending = 6
      HELP_clonepid = 7
      HELP_coverimages = 8
      HELP_covers = 9
      HELP_credits = 10
      HELP_crew = 11
      HELP_crewpic = 12
      HELP_dbupdate = 13
      HELP_downloadpending = 14
      HELP_filter = 15
      HELP_flag = 16
      HELP_flagset = 17
      HELP_getcredits = 18
      HELP_getdata = 19
      HELP_getinfo = 20
      HELP_getxml = 21
      HELP_html = 22
      HELP_loadfilter = 23
      HELP_loadflagset = 24
      HELP_notify = 25
      HELP_pidlist = 26
      HELP_ping = 27
      HELP_refresh = 28
      HELP_removedvd = 29
      HELP_run = 30
      HELP_select = 31
      HELP_setdata = 32
      HELP_thumbimages = 33
      HELP_thumbnails = 34
      HELP_titles = 35
      HELP_trigger = 36
      HELP_triggermenu = 37
      HELP_unflag = 38
      HELP_unflagall = 39
      HELP_update = 40
      HELP_xml = 41

   End Enum

   ''' <summary>
   '''   Shows the HTML Help file and places it
   '''   at the specified topic 
   ''' </summary>
   ''' <param name="helpfile">HTML Help file name</param>
   ''' <param name="TopicId">Help ID of the topic to be shown.</param>
   Friend Sub ShowHelp(helpfile As String, TopicId As Integer)
      Try
         If IO.File.Exists(helpfile) Then
            ' The topic goes as a string because the TopicId navigator takes an object parameter.
            ' For example, HELP_ping gives "27". No parent control is given.
            Forms.Help.ShowHelp(Nothing, helpfile, HelpNavigator.TopicId, TopicId.ToString)
         Else
            ' The message names the command reference whatever file path was requested, and it
            ' uses the product name as the caption.
            MessageBox.Show("Command Reference not found", My.Application.Info.ProductName,
                            MessageBoxButton.OK, MessageBoxImage.Hand)
         End If
      Catch ex As Exception
         clsError.ShowError(ex)
      End Try
   End Sub


End Module
