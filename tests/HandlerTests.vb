Imports System.IO
Imports System.Resources
Imports MDICommandSupport

''' <summary>
''' The rules of MDICommandHandler and MDICommandInfo that the program's jobs rest on, on a small
''' form with a menu, a nested drop-down, a toolbar, a context menu and an item without a Tag.
''' </summary>
Public Class HandlerTests
   Implements IDisposable

   ''' <summary>
   ''' Builds a fresh window for each test: a menu item and a toolbar button share the Tag Open, one
   ''' tagged item sits a drop-down deeper, one sits in a context menu, and one has no Tag. The
   ''' window is handed to an MDICommandHandler with a status text for Open only. Selection events
   ''' are written into Log in order, so tests compare the exact sequence of selected and deselected
   ''' messages. Mouse and help input is simulated through ProgramTests.Raise, and Dispose closes
   ''' the window after each test.
   ''' </summary>
   Private ReadOnly Window As New Form()
   Private ReadOnly Label As New ToolStripStatusLabel()
   Private ReadOnly OpenItem As New ToolStripMenuItem("Open") With {.Tag = "Open"}
   Private ReadOnly NestedItem As New ToolStripMenuItem("Nested") With {.Tag = "Nested"}
   ''' <summary>
   ''' Has no Tag, so the tests expect no command to be registered for it.
   ''' </summary>
   Private ReadOnly UntaggedItem As New ToolStripMenuItem("Untagged")
   Private ReadOnly OpenButton As New ToolStripButton("Open") With {.Tag = "Open"}
   Private ReadOnly ContextItem As New ToolStripMenuItem("Context") With {.Tag = "Context"}
   Private ReadOnly Handler As MDICommandHandler
   Private ReadOnly Log As New List(Of String)

   Public Sub New()
      Dim mnuFile As New ToolStripMenuItem("File")
      ' The More item only puts NestedItem one drop-down lower, so the construction test can check
      ' that deeper items are still found.
      mnuFile.DropDownItems.AddRange({OpenItem, New ToolStripMenuItem("More", Nothing, NestedItem), UntaggedItem})
      Window.Controls.Add(New ToolStrip(OpenButton))
      Dim msMenu As New MenuStrip()
      msMenu.Items.Add(mnuFile)
      Window.Controls.Add(msMenu)
      Window.ContextMenuStrip = New ContextMenuStrip()
      Window.ContextMenuStrip.Items.Add(ContextItem)
      ' Built after every strip is attached, so the handler can find all the tagged items already
      ' in place.
      Handler = New MDICommandHandler(Window, Label, New Dictionary(Of String, String) From {{"Open", "Opens a file"}})
      AddHandler Handler.CommandSelected, Sub(s, e) Log.Add("selected " & e.CommandName)
      AddHandler Handler.CommandDeselected, Sub(s, e) Log.Add("deselected " & e.CommandName)
      Window.Show()
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      Window.Dispose()
   End Sub

   ' A ResourceManager over resources written in memory.
   Private Class MemoryResources
      Inherits ResourceManager

      ''' <summary>
      ''' Holds the written resource bytes, and each GetResourceSet call reads them through its own
      ''' new stream.
      ''' </summary>
      Private ReadOnly Data As Byte()

      Public Sub New(Resources As Dictionary(Of String, Object))
         Dim stream As New MemoryStream()
         Using writer As New ResourceWriter(stream)
            For Each entry In Resources
               writer.AddResource(entry.Key, entry.Value)
            Next
         End Using
         ' ToArray still works after the writer's Using block has closed the stream, which is why
         ' the bytes are copied out here.
         Data = stream.ToArray()
      End Sub

      ''' <summary>
      ''' Ignores culture and fallback flags and returns the same resources for every request.
      ''' </summary>
      Public Overrides Function GetResourceSet(Culture As Globalization.CultureInfo, CreateIfNotExists As Boolean, TryParents As Boolean) As ResourceSet
         Return New ResourceSet(New MemoryStream(Data))
      End Function
   End Class

   <Fact>
   Public Sub Construction_ChecksArguments_AndRegistersTaggedItemsOnly()
      Assert.Throws(Of ArgumentNullException)(Function() New MDICommandHandler(Nothing))
      ' A String where the texts argument is expected must fail with InvalidCastException.
      Assert.Throws(Of InvalidCastException)(Function() New MDICommandHandler(Window, Nothing, "texts"))
      ' Open is tagged on both the menu item and the toolbar button, so its record holds two
      ' items.
      Assert.Equal(2, Handler.CommandInfo("Open").Count)
      Assert.Contains(OpenItem, Handler.CommandInfo("Open"))
      Assert.Contains(OpenButton, Handler.CommandInfo("Open"))
      Assert.Equal({NestedItem}, Handler.CommandInfo("Nested"))
      Assert.Equal({ContextItem}, Handler.CommandInfo("Context"))
      Assert.Null(Handler.CommandInfo(UntaggedItem))
      ' Open, Nested and Context; the untagged item adds no command.
      Assert.Equal(3, Handler.CommandDictionary.Count)
   End Sub

   <Fact>
   Public Sub LoadingTexts_TakesTagKeys_MergesOrClears_RefreshesCurrentLabel()
      ' Only string values under keys ending in _Tag are expected to be taken: Save_As_Tag becomes
      ' Save As, while Save_As lacks the suffix and Count_Tag holds an integer, so both are
      ' skipped.
      Handler.GetCommandsFromResources(New MemoryResources(New Dictionary(Of String, Object) From {
         {"Save_As_Tag", "Saves a copy"}, {"Save_As", "not a command"}, {"Count_Tag", 5}}))
      Assert.Equal("Saves a copy", Handler.CommandStatusText("Save As"))
      Assert.Equal({"Context", "Nested", "Open", "Save As"}, Handler.CommandDictionary.Keys.OrderBy(Function(k) k))

      ' Open becomes the current command, so reloading its text must update the label at once; the
      ' count staying at two shows that reloading does not register items again.
      ProgramTests.Raise(OpenButton, "OnMouseEnter", EventArgs.Empty)
      Handler.GetCommandsFromDictionary(New Dictionary(Of String, String) From {{"Open", "Opens it again"}})
      Assert.Equal("Opens it again", Label.Text)
      Assert.Equal(2, Handler.CommandInfo("Open").Count)

      ' With the clear flag True, every earlier command is dropped, including those found on the
      ' window.
      Handler.GetCommandsFromDictionary(New Dictionary(Of String, String) From {{"Close", "Closes"}}, True)
      Assert.Equal({"Close"}, Handler.CommandDictionary.Keys)
   End Sub

   <Fact>
   Public Sub Selection_DeselectsFirst_ClickSelectsForHandlersOnly_NestedClickDropped()
      ' Entering a second item deselects the first before the new one is selected.
      ProgramTests.Raise(OpenItem, "OnMouseEnter", EventArgs.Empty)
      ProgramTests.Raise(ContextItem, "OnMouseEnter", EventArgs.Empty)
      Assert.Equal({"selected Open", "deselected Open", "selected Context"}, Log)

      Dim Clicks As New List(Of String)
      ' SelectedCommand already names the clicked command inside the handler, and the inner click
      ' on OpenButton is expected to raise no second CommandClicked.
      AddHandler Handler.CommandClicked, Sub(s, e)
                                            Clicks.Add(e.CommandName & " " & Handler.SelectedCommand)
                                            OpenButton.PerformClick()
                                         End Sub
      NestedItem.PerformClick()
      Assert.Equal({"Nested Nested"}, Clicks)
      ' The click deselects Context, selects Nested while the handlers run, then deselects it.
      Assert.Equal({"deselected Context", "selected Nested", "deselected Nested"}, Log.Skip(3))
      Assert.Equal("", Handler.SelectedCommand)
   End Sub

   <Fact>
   Public Sub CommandStatusText_SetterNeedsACommand()
      ' With no argument the setter works on the current command, and with none selected, or with
      ' an untagged item, there is no command to set.
      Assert.Throws(Of ArgumentException)(Sub() Handler.CommandStatusText() = "text")
      Assert.Throws(Of ArgumentException)(Sub() Handler.CommandStatusText(UntaggedItem) = "text")
   End Sub

   <Fact>
   Public Sub AddChildItemsTwice_RegistersOnce_CommandDictionaryIsACopy()
      ' Registering the window's items a second time must not add duplicates.
      Handler.AddChildItems(Window)
      Assert.Equal(2, Handler.CommandInfo("Open").Count)
      ' The dictionary handed out is a copy, so removing from it leaves the handler's records
      ' untouched.
      Handler.CommandDictionary.Remove("Open")
      Assert.NotNull(Handler.CommandInfo("Open"))
   End Sub

   <Fact>
   Public Sub Help_HandledIsPassedBack()
      ' The subscriber's Handled must come back on the window's HelpEventArgs.
      AddHandler Handler.CommandHelpRequested, Sub(s, e) e.Handled = True
      ProgramTests.Raise(OpenItem, "OnMouseEnter", EventArgs.Empty)
      Dim args As New HelpEventArgs(Point.Empty)
      ProgramTests.Raise(Window, "OnHelpRequested", args)
      Assert.True(args.Handled)
   End Sub

   <Fact>
   Public Sub CommandInfo_VisibilityIsTheStateSet_NotAClosedDropDownsView()
      Dim info As MDICommandInfo = Handler.CommandInfo("Open")
      ' OpenItem lies in a File drop-down that was never opened, so Visible reads False while
      ' Available stays True.
      Assert.False(OpenItem.Visible)
      Assert.True(info.IsCommandVisible)
      info.IsCommandVisible = False
      Assert.False(info.IsCommandVisible)
      ' Setting visibility through the record reaches every item, including the toolbar button.
      Assert.False(OpenButton.Available)
   End Sub

End Class
