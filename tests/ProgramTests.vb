Imports System.Reflection
Imports WindowsApplication1

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's jobs, run as a user runs them: the window shown, its commands clicked through
''' their real items, and every message recorded and closed by the test's own timer.
''' </summary>
Public Class ProgramTests
   Implements IDisposable

   ''' <summary>
   ''' Drives the sample window as a user would: items are entered, left or clicked, and each
   ''' message box a click opens is caught by a short timer. The timer records the box's text and
   ''' the status label at that moment, then closes the box. Each test gets a new window and new
   ''' lists, and parallel runs are turned off for the assembly, so only one test's forms are open
   ''' at a time. Expected status texts are read from the program's own resources rather than
   ''' written into the tests.
   ''' </summary>
   Private ReadOnly Window As New mpfSample()
   Private ReadOnly Messages As New List(Of String)
   Private ReadOnly LabelsDuringMessages As New List(Of String)

   Public Sub New()
      Window.Show()
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      Window.Dispose()
   End Sub

   ' Raises an item's or control's protected event method, as the mouse or a key does.
   Friend Shared Sub Raise(Target As Object, MethodName As String, Args As EventArgs)
      ' Finds a non-public instance method by name on the runtime type and invokes it with one
      ' argument, so the name must match a single overload there.
      Target.GetType().GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
   End Sub

   Private Sub Click(Item As ToolStripItem)
      ' Started before PerformClick because a message box blocks the click until closed; the timer
      ' still ticks inside the box's own message loop.
      Using tmClose As New Timer() With {.Interval = 50}
         AddHandler tmClose.Tick, Sub()
                                     ' ToList copies the forms first, since closing one changes
                                     ' OpenForms while it is being walked.
                                     For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot Window).ToList()
                                        ' Every other open form must have a non-public msgbox_text
                                        ' field, or the lookup returns Nothing and the call
                                        ' throws.
                                        Messages.Add(CStr(frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                                        ' Read while the message is open, showing whether the
                                        ' command's status text is still displayed during its
                                        ' action.
                                        LabelsDuringMessages.Add(Window.lblSample.Text)
                                        frm.Close()
                                     Next
                                  End Sub
         tmClose.Start()
         ' Returns only after the timer has closed every box the click opened; a click that opens
         ' none returns at once.
         Item.PerformClick()
      End Using
   End Sub

   Private Shared Function StatusText(Key As String) As String
      Return WindowsApplication1.My.Resources.Resource3.ResourceManager.GetString(Key)
   End Function

   <Fact>
   Public Sub Start_ShowsCommandStatusTextOnSelection()
      Raise(Window.mnuCommand1, "OnMouseEnter", EventArgs.Empty)
      Assert.Equal(StatusText("First_Command_Tag"), Window.lblSample.Text)
      ' Makes sure the resource text is not empty, so the equality above proves a text was shown.
      Assert.NotEmpty(Window.lblSample.Text)
   End Sub

   <Fact>
   Public Sub StatusText_BlueForCommandListsBlackOtherwise_ClearedOnDeselection()
      Raise(Window.mnuCommandList2, "OnMouseEnter", EventArgs.Empty)
      Assert.Equal(StatusText("Second_Command_List_Tag"), Window.lblSample.Text)
      Assert.Equal(Color.Blue, Window.lblSample.ForeColor)
      Raise(Window.tsbCommand5, "OnMouseEnter", EventArgs.Empty)
      Assert.Equal(StatusText("Fifth_Command_Tag"), Window.lblSample.Text)
      Assert.Equal(Color.Black, Window.lblSample.ForeColor)
      ' Leaving the item deselects its command and clears the label.
      Raise(Window.tsbCommand5, "OnMouseLeave", EventArgs.Empty)
      Assert.Equal("", Window.lblSample.Text)
   End Sub

   <Fact>
   Public Sub FirstAndSecondCommand_ColourAndReport()
      Click(Window.mnuCommand1)
      Assert.Equal(Color.Yellow, Window.mnuCommand1.ForeColor)
      Assert.Equal(Color.Yellow, Window.tsbCommand1.ForeColor)
      Assert.Equal({"FIRST COMMAND EXECUTED!"}, Messages)
      ' The status text is still shown while the first command's message is open.
      Assert.Equal({StatusText("First_Command_Tag")}, LabelsDuringMessages)

      ' Running the second command resets the colours the first command set.
      Click(Window.tsbCommand2)
      Assert.Equal(Color.Black, Window.mnuCommand1.ForeColor)
      Assert.Equal(Color.Black, Window.tsbCommand1.ForeColor)
      Assert.Equal("Enabled status of Third Command: True", Messages(1))
   End Sub

   <Fact>
   Public Sub ThirdFourthFifthCommand_HideShowEnableDisable()
      ' Command 3 hides command 2 on its menu item and toolbar button alike, command 5 disables
      ' command 3, and command 4 undoes both.
      Click(Window.tsbCommand3)
      Assert.False(Window.mnuCommand2.Available)
      Assert.False(Window.tsbCommand2.Available)
      Click(Window.mnuCommand5)
      Assert.False(Window.mnuCommand3.Enabled)
      Assert.False(Window.tsbCommand3.Enabled)
      Click(Window.tsbCommand4)
      Assert.True(Window.mnuCommand2.Available)
      Assert.True(Window.tsbCommand2.Available)
      Assert.True(Window.mnuCommand3.Enabled)
      Assert.True(Window.tsbCommand3.Enabled)
      Assert.Equal({"THIRD COMMAND EXECUTED!", "FIFTH COMMAND EXECUTED!", "FOURTH COMMAND EXECUTED!"}, Messages)
   End Sub

   <Fact>
   Public Sub SubcommandsAndDropDown_DisableAndEnableFirstCommand()
      Click(Window.mnuSubsubcommand1)
      Assert.False(Window.tsbCommand1.Enabled)
      Click(Window.mnuSubcommand3)
      Assert.True(Window.tsbCommand1.Enabled)
      Click(Window.mnuDisableCommand)
      Assert.False(Window.mnuCommand1.Enabled)
      Click(Window.mnuEnableCommand)
      Assert.True(Window.mnuCommand1.Enabled)
   End Sub

   <Fact>
   Public Sub NamedCommands_ShowTheirName_CommandWithoutActionRuns()
      For Each Item As ToolStripItem In {Window.mnuSubsubcommand2, Window.mnuSubcommand2, Window.mnuSubcommand4, Window.ctmCommand1, Window.ctmCommand2}
         Click(Item)
         ' Each message ends with the item's own Tag, which is its command name.
         Assert.Equal("Command: " & Item.Tag.ToString(), Messages.Last())
      Next
      Click(Window.mnuCommand6)
      ' Command 6 opens no message, so the count stays at the five from the loop.
      Assert.Equal(5, Messages.Count)
   End Sub

   <Fact>
   Public Sub F1_ReportsHelpForCurrentCommand()
      Raise(Window.mnuCommand4, "OnMouseEnter", EventArgs.Empty)
      Raise(Window, "OnHelpRequested", New HelpEventArgs(Point.Empty))
      ' The report names the selected item by its Name and its command.
      Assert.Equal("HELP requested for item ""mnuCommand4"", command ""Fourth Command""", Window.lblSample.Text)
   End Sub

End Class
