Imports MDICommandSupport
Imports System.Windows.Forms

''' <summary>
''' MDI container whose menu, toolbar and context items each carry their command name in Tag. One
''' handler raises every click, selection and help event by that name, so a Tag and its Case string
''' must match exactly.
''' </summary>
Public Class mpfSample

#Region " Member Variables "

    ' Our MDICommandHandler object, which we use to handle menu and toolstrip 
    ' commands.
    ' 
    Private WithEvents MDICommandHandler As MDICommandHandler

#End Region

#Region " General Form Methods "

    ' Handle the load method of the form.
    '
    Private Sub mpfSample_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Create the MDI Command Handler object.
        '
        Me.MDICommandHandler = New MDICommandHandler(Me, Me.lblSample, My.Resources.Resource3.ResourceManager)

        ' Initialize the tool strip status label (just to make sure that
        ' the item is not selected anymore).
        '
        Me.lblSample.Text = ""

    End Sub

    ' Handle the click event of the menu item or tool strip button.
    '
    Private Sub MDICommandHandler_CommandClicked(ByVal sender As Object, _
                                                 ByVal e As MDICommandHandlerEventArgs) _
    Handles MDICommandHandler.CommandClicked

        ' Play sound and perform specific action if not Help command.
        '
        Beep()
        ' Menu and toolbar items sharing a Tag reach the same case. Tags with no case here ("Sixth
        ' Command", "Seventh Command", "First Subcommand", "Enable or disable command 1") only
        ' beep twice.
        Select Case e.CommandName
            Case "First Command"
                FirstCommand()

            Case "Second Command"
                SecondCommand()

            Case "Third Command"
                ThirdCommand()

            Case "Fourth Command"
                FourthCommand()

            Case "Fifth Command"
                FifthCommand()

            ' Also reached from the toolbar drop-down's disable item, which shares this Tag.
            Case "First Subsubcommand"
                FirstSubsubcommand()

            ' Also reached from the toolbar drop-down's enable item, which shares this Tag.
            Case "Third Subcommand"
                ThirdSubcommand()

            Case "Second Subsubcommand", "Second Subcommand", "Fourth Subcommand"
                MessageBox.Show("Command: " & e.CommandName)

            ' These get a third beep, one more than every other command.
            Case "Context command 1", "Context command 2"
                Beep()
                MessageBox.Show("Command: " & e.CommandName)

        End Select

        ' 
        ' Just to show that the command was activated. Little beep...
        '
        Beep()

    End Sub

    ' Handle the selection of commands and make the selected item label blue 
    ' in case MDI lists are selected.
    '
    Private Sub MDICommandHandler_CommandSelected(ByVal sender As Object, _
                                                  ByVal e As MDICommandHandlerEventArgs) _
    Handles MDICommandHandler.CommandSelected

        ' Change the color of the tool strip status label.
        '
        If e.CommandName.EndsWith("Command List") = True Then
            ' Matches only the Tags "First Command List" and "Second Command List", the two
            ' top-level menus. Renaming either Tag drops its blue colouring.
            Me.lblSample.ForeColor = System.Drawing.Color.Blue
        Else
            ' Reset here so the blue from a menu list does not stay on the next selection.
            Me.lblSample.ForeColor = System.Drawing.Color.Black
        End If

        ' Log information about current selected items and commands.
        '
        LogCurrentCommand()

    End Sub

    ' Handle the deselection of commands.
    '
    Private Sub MDICommandHandler_CommandDeselected(ByVal sender As Object, _
                                                    ByVal e As MDICommandHandlerEventArgs) _
    Handles MDICommandHandler.CommandDeselected

        ' Change the color of the tool strip status label and log information
        ' about current selected items and commands.
        '
        Me.lblSample.ForeColor = System.Drawing.Color.Black
        LogCurrentCommand()

    End Sub

    ' We do not have specific Help handling logic at this level, just put a 
    ' message in the tool strip status label.
    '
    Private Sub MDICommandHandler_CommandHelpRequested(ByVal sender As Object, _
                                                       ByVal e As MDICommandHandlerHelpEventArgs) _
    Handles MDICommandHandler.CommandHelpRequested

        Dim s As String

        ' Beep, just in case.
        '
        Beep()

        ' Show info about help request in the toolstrip and in the Debug output.
        s = "HELP requested for item """ & e.CommandItem.Name & _
            """, command """ & e.CommandName & """"
        Me.lblSample.Text = s
        Debug.WriteLine(s)

    End Sub

#End Region

#Region " Command Methods "

    ' Change fore color of the first command, surprise the user with a nice
    ' message.
    '
    Private Sub FirstCommand()

        ' The property is named by string, so a misspelt name is not caught at compile time.
        ' Second Command sets it back to black.
        Me.MDICommandHandler.CommandInfo("First Command").SetProperty("ForeColor", _
                                                                      System.Drawing.Color.Yellow, Nothing)

        ' Surprise the user with a nice message.
        '
        MessageBox.Show("FIRST COMMAND EXECUTED!")

    End Sub

    ' Reset fore color of the first command, show the enabled status of Third
    ' command, surprise the user with a nice message.
    '
    Private Sub SecondCommand()

        Me.MDICommandHandler.CommandInfo("First Command").SetProperty("ForeColor", _
                                                                      System.Drawing.Color.Black, Nothing)
        ' The Boolean is joined as "True" or "False".
        MessageBox.Show("Enabled status of Third Command: " & _
                        Me.MDICommandHandler.CommandInfo("Third Command").IsCommandEnabled)

        ' Surprise the user with a nice message.
        '
        MessageBox.Show("SECOND COMMAND EXECUTED!")

    End Sub

    ' Make Second command menu item invisible, surprise the user with a nice 
    ' message.
    '
    Private Sub ThirdCommand()

        ' Stays hidden until Fourth Command runs.
        Me.MDICommandHandler.CommandInfo("Second Command").IsCommandVisible = False

        ' Surprise the user with a nice message.
        '
        MessageBox.Show("THIRD COMMAND EXECUTED!")

    End Sub

    ' Make Second command menu item visible again, enable third command, surprise 
    ' the user with a nice message.
    '
    Private Sub FourthCommand()

        Me.MDICommandHandler.CommandInfo("Second Command").IsCommandVisible = True
        ' This undoes Fifth Command.
        Me.MDICommandHandler.CommandInfo("Third Command").IsCommandEnabled = True

        ' Surprise the user with a nice message.
        '
        MessageBox.Show("FOURTH COMMAND EXECUTED!")

    End Sub

    ' Disable Third command, surprise the user with a nice message.
    '
    Private Sub FifthCommand()

        Me.MDICommandHandler.CommandInfo("Third Command").IsCommandEnabled = False

        ' Surprise the user with a nice message.
        '
        MessageBox.Show("FIFTH COMMAND EXECUTED!")

    End Sub

    ' Disable First command, surprise 
    ' the user with a nice message.
    '
    Private Sub FirstSubsubcommand()

        ' First Command can still be re-enabled, because Third Subcommand is reached through items
        ' with their own Tags.
        Me.MDICommandHandler.CommandInfo("First Command").IsCommandEnabled = False

        ' Surprise the user with a nice message.
        '
        MessageBox.Show("FIRST SUB-SUBCOMMAND EXECUTED!")
    End Sub

    ' Enable First command, surprise the user with a nice message.
    '
    Private Sub ThirdSubcommand()

        Me.MDICommandHandler.CommandInfo("First Command").IsCommandEnabled = True

        ' Surprise the user with a nice message.
        '
        MessageBox.Show("THIRD SUBCOMMAND EXECUTED!")
    End Sub

#End Region

#Region " Logging Methods "

    ' Log in the DEBUG output window information about selected item, selected
    ' command.
    '
    Private Sub LogCurrentCommand()

        ' Find Selected item and selected command.
        '
        Dim item As ToolStripItem = Me.MDICommandHandler.SelectedItem
        ' No selection gives Nothing for the item and may give an empty or Nothing command. Both
        ' are logged as "None".
        Dim cmd As String = Me.MDICommandHandler.SelectedCommand

        ' Log current state in Debug.
        '
        Debug.WriteLine("Selected item: " & _
                        If(item Is Nothing, "None", item.Name))
        Debug.WriteLine("Selected command: " & _
                        If(String.IsNullOrEmpty(cmd) = True, "None", cmd))
        
    End Sub

#End Region

End Class
