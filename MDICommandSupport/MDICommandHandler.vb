' Tracks which tagged menu or toolbar item of an MDI parent form is currently selected, shows that
' command's status text in an optional status label, and raises click, select, deselect and help
' events carrying the command name. The constructor loads status text from a ResourceManager or a
' string dictionary, then walks the form's control tree, wiring mouse, keyboard, focus and help
' handlers onto menu strips, tool strips, context menus, drop-downs and tagged items. A command is
' identified by the text of an item's Tag, and items sharing a Tag are grouped under one
' MDICommandInfo entry. The selection lives in mchCurrentCommand and mchCurrentItem, which change
' only inside FlagItemSelected and FlagItemDeselected. While CommandClicked handlers run,
' mchInClickEvent freezes that selection, and mchIsDeselected records a deselect that is then
' applied after the click.
Imports System.Resources


Public Class MDICommandHandler
   ''' <summary>
   ''' Required by the constructor and scanned once there; it cannot be replaced afterwards.
   ''' </summary>
   Private ReadOnly mchMDIParentForm As Form = Nothing
   ''' <summary>
   ''' May be Nothing, in which case status text is still stored and looked up but never displayed.
   ''' </summary>
   Private mchStatusLabel As ToolStripStatusLabel = Nothing
   ''' <summary>
   ''' Keyed by command name (the item's Tag text); each entry carries the status text and the items
   ''' registered under that name.
   ''' </summary>
   Private ReadOnly mchCommandDictionary As New Dictionary(Of String, MDICommandInfo)
   ''' <summary>
   ''' An empty string means nothing is selected; it is set and cleared together with
   ''' mchCurrentItem.
   ''' </summary>
   Private mchCurrentCommand As String = ""
   Private mchCurrentItem As ToolStripItem = Nothing
   ''' <summary>
   ''' True only while CommandClicked subscribers run; it blocks reentrant clicks and keeps the
   ''' selection fixed during that time.
   ''' </summary>
   Private mchInClickEvent As Boolean = False
   ''' <summary>
   ''' Set when a deselect arrives during a click, so that Command_Click can perform it once the
   ''' subscribers have returned.
   ''' </summary>
   Private mchIsDeselected As Boolean = False

#Region "Event Handlers"

#Region "Menu and toolbar control handlers"

   ''' <summary>
   ''' Raises CommandClicked only for tagged items, making sure the clicked item is the current one
   ''' while subscribers run.
   ''' </summary>
   Private Sub Command_Click(ByVal sender As Object, ByVal e As EventArgs)
      ' Drops clicks raised while CommandClicked subscribers are still running, for example an
      ' item clicked from code inside a handler.
      If mchInClickEvent Then Return
      Dim tsItem As ToolStripItem = DirectCast(sender, ToolStripItem)
      Dim CommandName As String = GetCommandName(tsItem)
      If Not String.IsNullOrEmpty(CommandName) Then
         ' True when the click itself makes the item current, for example a click from code while
         ' another item is hovered; in that case the item is deselected again afterwards.
         Dim WasSelected As Boolean = Not (tsItem Is mchCurrentItem)
         Try
            ' Must run before mchInClickEvent is set, because FlagItemSelected returns early while
            ' that flag is true.
            If WasSelected Then FlagItemSelected(tsItem)
            mchInClickEvent = True
            OnCommandClicked(New MDICommandHandlerEventArgs(CommandName, tsItem))
         Finally
            mchInClickEvent = False
            ' Also covers a MouseLeave or menu deactivation that arrived during the subscribers
            ' and was only deferred by FlagItemDeselected.
            If WasSelected OrElse mchIsDeselected Then
               mchIsDeselected = False
               FlagItemDeselected()
            End If
         End Try
      End If
      ' Re-derives the selection from the item's actual Selected state, so a still-highlighted
      ' item is selected again and its status text restored.
      DetermineSelectedItem(sender, False)
   End Sub

   ''' <summary>
   ''' Mouse entry selects an item outright, without waiting for the strip to mark it Selected; for
   ''' a strip sender, its items are scanned instead.
   ''' </summary>
   Private Sub Command_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
      DetermineSelectedItem(sender, True)
   End Sub

   Private Sub Command_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
      FlagItemDeselected()
   End Sub

   ''' <summary>
   ''' During keyboard navigation the highlighted item is read from the Selected states, because the
   ''' sender is usually the strip and not the item.
   ''' </summary>
   Private Sub Command_KeyUpOrDown(ByVal sender As Object, ByVal e As KeyEventArgs)
      DetermineSelectedItem(sender, False)
   End Sub

   Private Sub Command_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
      DetermineSelectedItem(sender, False)
   End Sub

   ''' <summary>
   ''' Sent by a drop-down, which is a ToolStrip, so its items are scanned for the selected one
   ''' rather than the sender being forced.
   ''' </summary>
   Private Sub Command_Enter(ByVal sender As Object, ByVal e As EventArgs)
      DetermineSelectedItem(sender, True)
   End Sub

   Private Sub Command_Leave(ByVal sender As Object, ByVal e As EventArgs)
      FlagItemDeselected()
   End Sub

   ''' <summary>
   ''' Only raises CommandHelpRequested when a command is selected; otherwise the event args are
   ''' left untouched.
   ''' </summary>
   Private Sub Command_HelpRequested(ByVal sender As Object, ByVal e As HelpEventArgs)
      If Not String.IsNullOrEmpty(mchCurrentCommand) Then
         ' Handled is copied from the HelpEventArgs and passed back after the CommandHelpRequested
         ' handlers, so setting it there marks the original event handled.
         Dim args As New MDICommandHandlerHelpEventArgs(mchCurrentCommand, mchCurrentItem, e.MousePos, e.Handled)
         OnCommandHelpRequested(args)
         e.Handled = args.Handled
      End If
   End Sub

   ''' <summary>
   ''' When a menu becomes active with nothing selected, its first item is treated as selected so
   ''' status text shows at once.
   ''' </summary>
   Private Sub MenuStrip_MenuActivate(ByVal sender As Object, ByVal e As EventArgs)
      Dim mnMenuStrip As MenuStrip = DirectCast(sender, MenuStrip)
      If mchCurrentItem Is Nothing Then FlagItemSelected(mnMenuStrip.Items(0))
   End Sub

   Private Sub MenuStrip_MenuDeactivate(ByVal sender As Object, ByVal e As EventArgs)
      FlagItemDeselected()
   End Sub

#End Region   '    Menu and toolbar control handlers

#End Region   '    Event Handlers

   ''' <summary>
   ''' An item without a Tag yields an empty name, which every caller treats as "not a command".
   ''' </summary>
   Private Function GetCommandName(ByVal tsItem As ToolStripItem) As String
      If tsItem.Tag IsNot Nothing Then Return tsItem.Tag.ToString Else Return ""
   End Function

   ''' <summary>
   ''' Unknown or empty names give an empty string, so the label is cleared instead of an exception
   ''' being thrown.
   ''' </summary>
   Private Function GetStatusText(ByVal CommandName As String) As String
      If Not String.IsNullOrEmpty(CommandName) AndAlso mchCommandDictionary.ContainsKey(CommandName) Then
         Return mchCommandDictionary(CommandName).StatusLabelText
      Else
         Return ""
      End If
   End Function

   Private Sub SetStatusLabel(ByVal DescriptionText As String)
      If mchStatusLabel IsNot Nothing Then mchStatusLabel.Text = DescriptionText
   End Sub

   ''' <summary>
   ''' IsUsingThisItem forces an item sender to be selected; otherwise the item's own Selected state
   ''' decides between selecting it and clearing the selection.
   ''' </summary>
   Private Sub DetermineSelectedItem(ByVal sender As Object, ByVal IsUsingThisItem As Boolean)
      If TypeOf sender Is ToolStripItem Then
         Dim tsItem As ToolStripItem = DirectCast(sender, ToolStripItem)
         If IsUsingThisItem OrElse tsItem.Selected Then FlagItemSelected(tsItem) Else FlagItemDeselected()
      ElseIf TypeOf sender Is ToolStrip Then
         Dim ts As ToolStrip = DirectCast(sender, ToolStrip)   ' Necessary for a context menu or sub-menu
         CheckForSelectedItem(ts.Items)
      End If
   End Sub

   ''' <summary>
   ''' The first selected item wins; if none is selected, the current command is deselected.
   ''' </summary>
   Private Sub CheckForSelectedItem(ByVal collection As ToolStripItemCollection)
      For Each tsItem As ToolStripItem In collection
         If tsItem.Selected Then
            FlagItemSelected(tsItem)
            Exit Sub
         End If
      Next
      FlagItemDeselected()
   End Sub

   ''' <summary>
   ''' Does nothing for the item that is already current. Otherwise the old command is deselected
   ''' first, so CommandDeselected always precedes CommandSelected, and an untagged item leaves
   ''' nothing selected.
   ''' </summary>
   Private Sub FlagItemSelected(ByVal NewItem As ToolStripItem)
      If Not (NewItem Is mchCurrentItem) Then
         FlagItemDeselected()
         Dim CommandName As String = GetCommandName(NewItem)
         If Not String.IsNullOrEmpty(CommandName) Then
            ' Inside a click the deselect above was only deferred, so returning here leaves the
            ' clicked item current.
            If mchInClickEvent Then Return
            mchCurrentCommand = CommandName
            mchCurrentItem = NewItem
            SetStatusLabel(GetStatusText(mchCurrentCommand))
            OnCommandSelected(New MDICommandHandlerEventArgs(mchCurrentCommand, mchCurrentItem))
         Else
            mchCurrentCommand = ""
            mchCurrentItem = Nothing
         End If
      End If
   End Sub

   ''' <summary>
   ''' Copies the old command and item before clearing them, so subscribers see an empty
   ''' SelectedCommand but still receive what was deselected in the args.
   ''' </summary>
   Private Sub FlagItemDeselected()
      If Not String.IsNullOrEmpty(mchCurrentCommand) Then
         ' Deselection is postponed during a click; Command_Click reads mchIsDeselected and
         ' performs it afterwards.
         If mchInClickEvent Then
            mchIsDeselected = True
            Return
         End If
         Dim CommandName As String = mchCurrentCommand
         Dim CommandItem As ToolStripItem = mchCurrentItem
         mchCurrentCommand = ""
         mchCurrentItem = Nothing
         SetStatusLabel("")
         OnCommandDeselected(New MDICommandHandlerEventArgs(CommandName, CommandItem))
      End If
   End Sub

   ''' <summary>
   ''' Returns False for untagged items and for items already registered; only a True result makes
   ''' AddItem attach the item's click and mouse handlers. A name not loaded from resources gets an
   ''' entry with empty status text.
   ''' </summary>
   Private Function AddingCommandItemToList(ByVal Item As ToolStripItem) As Boolean
      Dim CommandName As String = GetCommandName(Item)   ' The command name is in the Tag property
      If String.IsNullOrEmpty(CommandName) Then
         Return False
      Else
         If mchCommandDictionary.ContainsKey(CommandName) Then
            If mchCommandDictionary(CommandName).Contains(Item) Then Return False
         Else
            mchCommandDictionary.Add(CommandName, New MDICommandInfo(Me, CommandName, ""))
         End If
         mchCommandDictionary(CommandName).Add(Item)
         Return True
      End If
   End Function

#Region "Events and event-raisers"

   ''' <summary>
   ''' CommandSelected and CommandDeselected fire on every change of the current command, including
   ''' changes caused by mouse, keyboard and menu activation.
   ''' </summary>
   Public Event CommandClicked(sender As Object, e As MDICommandHandlerEventArgs)
   Public Event CommandSelected(sender As Object, e As MDICommandHandlerEventArgs)
   Public Event CommandDeselected(sender As Object, e As MDICommandHandlerEventArgs)
   Public Event CommandHelpRequested(sender As Object, e As MDICommandHandlerHelpEventArgs)

   ''' <summary>
   ''' The Overridable raisers let a derived class act before or instead of raising each event.
   ''' </summary>
   Protected Overridable Sub OnCommandClicked(e As MDICommandHandlerEventArgs)
      RaiseEvent CommandClicked(Me, e)
   End Sub

   Protected Overridable Sub OnCommandSelected(e As MDICommandHandlerEventArgs)
      RaiseEvent CommandSelected(Me, e)
   End Sub

   Protected Overridable Sub OnCommandDeselected(e As MDICommandHandlerEventArgs)
      RaiseEvent CommandDeselected(Me, e)
   End Sub

   Protected Overridable Sub OnCommandHelpRequested(e As MDICommandHandlerHelpEventArgs)
      RaiseEvent CommandHelpRequested(Me, e)
   End Sub

#End Region   '    Events and event-raisers

#Region "Constructors"

   ''' <summary>
   ''' Status text is loaded before the controls are scanned, so scanning attaches items to the
   ''' loaded entries. StatusTextSource must be Nothing, a ResourceManager or a Dictionary(Of
   ''' String, String); anything else throws InvalidCastException.
   ''' </summary>
   Public Sub New(MDIParentForm As Form, Optional StatusLabel As ToolStripStatusLabel = Nothing, Optional StatusTextSource As Object = Nothing)
      If MDIParentForm Is Nothing Then Throw New ArgumentNullException("Form must be supplied!")
      mchMDIParentForm = MDIParentForm
      mchStatusLabel = StatusLabel

      ' Select Case True runs the first Case whose expression evaluates to True.
      Select Case True
         Case Not (StatusTextSource Is Nothing)
            If TypeOf StatusTextSource Is ResourceManager Then
               GetCommandsFromResources(DirectCast(StatusTextSource, ResourceManager))
            ElseIf TypeOf StatusTextSource Is Dictionary(Of String, String) Then
               GetCommandsFromDictionary(DirectCast(StatusTextSource, Dictionary(Of String, String)))
            Else
               Throw New InvalidCastException("Status-text source must be a ResourceManager or Dictionary!")
            End If

         Case Else
            mchCommandDictionary.Clear()
      End Select

      AddChildItems(mchMDIParentForm)
   End Sub

#End Region   '    Constructors

#Region "Methods"

   Public ReadOnly Property MDIParentForm As Form
      Get
         Return mchMDIParentForm
      End Get
   End Property

   ''' <summary>
   ''' Assigning a label immediately shows the current command's text, or an empty string when
   ''' nothing is selected.
   ''' </summary>
   Public Property StatusLabel As ToolStripStatusLabel
      Get
         Return mchStatusLabel
      End Get
      Set(value As ToolStripStatusLabel)
         mchStatusLabel = value
         If mchStatusLabel IsNot Nothing Then mchStatusLabel.Text = GetStatusText(mchCurrentCommand)
      End Set
   End Property

   Public ReadOnly Property SelectedItem As ToolStripItem
      Get
         Return mchCurrentItem
      End Get
   End Property

   Public ReadOnly Property SelectedCommand As String
      Get
         Return mchCurrentCommand
      End Get
   End Property



   ''' <summary>
   ''' Default property, so handler(item) returns that item's command name.
   ''' </summary>
   Default Public ReadOnly Property CommandNameForItem(tsItem As ToolStripItem) As String
      Get
         Return GetCommandName(tsItem)
      End Get
   End Property

   ''' <summary>
   ''' An empty CommandName means the current command: the getter then returns "" if nothing is
   ''' selected, while the setter throws. Setting text for an unregistered name is ignored.
   ''' </summary>
   Public Property CommandStatusText(Optional ByVal CommandName As String = "") As String
      Get
         If String.IsNullOrEmpty(CommandName) Then
            If String.IsNullOrEmpty(mchCurrentCommand) Then Return "" Else CommandName = mchCurrentCommand
         End If
         Return GetStatusText(CommandName)
      End Get
      Set(value As String)
         If String.IsNullOrEmpty(CommandName) Then
            If String.IsNullOrEmpty(mchCurrentCommand) Then
               Throw New ArgumentException("No item is selected!")
            Else
               CommandName = mchCurrentCommand
            End If
         End If
         If mchCommandDictionary.ContainsKey(CommandName) Then
            mchCommandDictionary(CommandName).StatusLabelText = value
            If CommandName = mchCurrentCommand Then SetStatusLabel(value)
         End If
      End Set
   End Property


   ''' <summary>
   ''' Setting throws for an untagged item and is ignored for a tag with no entry; it refreshes the
   ''' label when that tag is the current command.
   ''' </summary>
   Public Property CommandStatusText(ByVal tsItem As ToolStripItem) As String
      Get
         Dim CommandName As String = GetCommandName(tsItem)
         If String.IsNullOrEmpty(CommandName) Then Return "" Else Return GetStatusText(CommandName)
      End Get
      Set(ByVal value As String)
         Dim CommandName As String = GetCommandName(tsItem)
         If String.IsNullOrEmpty(CommandName) Then Throw New ArgumentException("No command name for item!")
         If mchCommandDictionary.ContainsKey(CommandName) Then
            mchCommandDictionary(CommandName).StatusLabelText = value
            If CommandName = mchCurrentCommand Then SetStatusLabel(value)
         End If
      End Set
   End Property

   ''' <summary>
   ''' Reading this also rewrites the label with the current command's text. Unknown names return
   ''' Nothing.
   ''' </summary>
   Public ReadOnly Property CommandInfo(CommandName As String) As MDICommandInfo
      Get
         If Not String.IsNullOrEmpty(mchCurrentCommand) Then SetStatusLabel(GetStatusText(mchCurrentCommand))
         If mchCommandDictionary.ContainsKey(CommandName) Then Return mchCommandDictionary(CommandName) Else Return Nothing
      End Get
   End Property

   ''' <summary>
   ''' Untagged items return Nothing without any dictionary lookup.
   ''' </summary>
   Public ReadOnly Property CommandInfo(tsItem As ToolStripItem) As MDICommandInfo
      Get
         Dim CommandName As String = GetCommandName(tsItem)
         If String.IsNullOrEmpty(CommandName) Then Return Nothing Else Return CommandInfo(CommandName)
      End Get
   End Property

   ''' <summary>
   ''' Adding or removing keys in the returned dictionary does not change the handler's own list.
   ''' </summary>
   Public ReadOnly Property CommandDictionary() As Dictionary(Of String, MDICommandInfo)
      Get
         '   Creates a copy of the command dictionary
         Dim newDictionary As New Dictionary(Of String, MDICommandInfo)
         For ii As Integer = 0 To mchCommandDictionary.Count - 1
            newDictionary.Add(mchCommandDictionary.Keys(ii), mchCommandDictionary.Values(ii))
         Next
         Return newDictionary
      End Get
   End Property

   ''' <summary>
   ''' Only string resources whose key ends in "_Tag" are used. The command name is the key without
   ''' that suffix, with underscores turned into spaces, so "File_Open_Tag" becomes "File Open" and
   ''' must match an item Tag of "File Open". Existing entries get their text replaced, and the
   ''' label is refreshed if the entry is the current command.
   ''' </summary>
   Public Sub GetCommandsFromResources(ResourceManager As ResourceManager, Optional ByVal Clear As Boolean = False)
      If Clear Then mchCommandDictionary.Clear()

      '   Get the names of the commands from the resource file
      Dim rsSet As ResourceSet = ResourceManager.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)
      Dim resDE As IDictionaryEnumerator = rsSet.GetEnumerator()
      While resDE.MoveNext()
         If (TypeOf resDE.Key Is String AndAlso TypeOf resDE.Value Is String) Then
            Dim CommandName As String = CStr(resDE.Key)
            Dim StatusText As String = CStr(resDE.Value)
            If CommandName.EndsWith("_Tag") Then
               CommandName = CommandName.Substring(0, CommandName.Length - 4).Replace("_"c, " "c)
               If mchCommandDictionary.ContainsKey(CommandName) Then
                  mchCommandDictionary(CommandName).StatusLabelText = StatusText
                  If CommandName = mchCurrentCommand AndAlso Not (mchStatusLabel Is Nothing) Then mchStatusLabel.Text = StatusText
               Else
                  mchCommandDictionary.Add(CommandName, New MDICommandInfo(Me, CommandName, StatusText))
               End If
            End If
         End If
      End While
   End Sub

   ''' <summary>
   ''' Keys are used exactly as item Tags must read. Clear is applied before the empty check, so
   ''' Clear with an empty dictionary still empties the list.
   ''' </summary>
   Public Sub GetCommandsFromDictionary(StatusTextDictionary As Dictionary(Of String, String), Optional ByVal Clear As Boolean = False)
      If Clear Then mchCommandDictionary.Clear()
      If (StatusTextDictionary Is Nothing) OrElse Not StatusTextDictionary.Any Then Return

      ' Retrieves the names of the commands from the dictionary
      For Each key As String In StatusTextDictionary.Keys
         Dim StatusText As String = StatusTextDictionary(key)
         If mchCommandDictionary.ContainsKey(key) Then
            mchCommandDictionary(key).StatusLabelText = StatusText
            If key = mchCurrentCommand AndAlso Not (mchStatusLabel Is Nothing) Then mchStatusLabel.Text = StatusText
         Else
            mchCommandDictionary.Add(key, New MDICommandInfo(Me, key, StatusText))
         End If
      Next
   End Sub


   ''' <summary>
   ''' Registers each item in the collection, recursing into drop-downs through AddItem.
   ''' </summary>
   Public Sub AddChildItems(container As ToolStripItemCollection)
      For Each control As ToolStripItem In container
         AddItem(control)
      Next
   End Sub

   ''' <summary>
   ''' Recurses into every child control.
   ''' </summary>
   Public Sub AddChildItems(container As Control.ControlCollection)
      For Each control As Control In container
         AddChildItems(control)
      Next
   End Sub

   ''' <summary>
   ''' Each RemoveHandler before AddHandler keeps a handler attached only once, so rescanning a
   ''' control after adding new items does not make the events fire twice. MenuStrip is tested first
   ''' because it also derives from ToolStrip.
   ''' </summary>
   Public Sub AddChildItems(ByVal Control As Control)
      If TypeOf Control Is MenuStrip Then
         Dim msMenuStrip As MenuStrip = DirectCast(Control, MenuStrip)

         ' Prevents having the event handler added more than once
         RemoveHandler msMenuStrip.MenuActivate, AddressOf MenuStrip_MenuActivate
         AddHandler msMenuStrip.MenuActivate, AddressOf MenuStrip_MenuActivate
         RemoveHandler msMenuStrip.MenuDeactivate, AddressOf MenuStrip_MenuDeactivate
         AddHandler msMenuStrip.MenuDeactivate, AddressOf MenuStrip_MenuDeactivate
         RemoveHandler msMenuStrip.KeyDown, AddressOf Command_KeyUpOrDown
         AddHandler msMenuStrip.KeyDown, AddressOf Command_KeyUpOrDown
         RemoveHandler msMenuStrip.KeyUp, AddressOf Command_KeyUpOrDown
         AddHandler msMenuStrip.KeyUp, AddressOf Command_KeyUpOrDown
         RemoveHandler msMenuStrip.KeyPress, AddressOf Command_KeyPress
         AddHandler msMenuStrip.KeyPress, AddressOf Command_KeyPress

         RemoveHandler msMenuStrip.MouseEnter, AddressOf Command_MouseEnter
         AddHandler msMenuStrip.MouseEnter, AddressOf Command_MouseEnter
         RemoveHandler msMenuStrip.MouseLeave, AddressOf Command_MouseLeave
         AddHandler msMenuStrip.MouseLeave, AddressOf Command_MouseLeave

         AddChildItems(msMenuStrip.Items)

      ElseIf TypeOf Control Is ToolStrip Then
         Dim tsToolStrip As ToolStrip = DirectCast(Control, ToolStrip)

         RemoveHandler tsToolStrip.KeyDown, AddressOf Command_KeyUpOrDown
         AddHandler tsToolStrip.KeyDown, AddressOf Command_KeyUpOrDown
         RemoveHandler tsToolStrip.KeyUp, AddressOf Command_KeyUpOrDown
         AddHandler tsToolStrip.KeyUp, AddressOf Command_KeyUpOrDown
         RemoveHandler tsToolStrip.KeyPress, AddressOf Command_KeyPress
         AddHandler tsToolStrip.KeyPress, AddressOf Command_KeyPress

         RemoveHandler tsToolStrip.MouseEnter, AddressOf Command_MouseEnter
         AddHandler tsToolStrip.MouseEnter, AddressOf Command_MouseEnter
         RemoveHandler tsToolStrip.MouseLeave, AddressOf Command_MouseLeave
         AddHandler tsToolStrip.MouseLeave, AddressOf Command_MouseLeave


         AddChildItems(tsToolStrip.Items)
      End If

      ' A context menu is itself a ToolStrip handled above; this line scans the context menu
      ' attached to any other control.
      If Not (TypeOf Control Is ContextMenuStrip) AndAlso Not (Control.ContextMenuStrip Is Nothing) Then AddChildItems(Control.ContextMenuStrip)
      If Control.HasChildren Then AddChildItems(Control.Controls)

      ' Every scanned control gets HelpRequested, so a help request from anywhere in the tree
      ' reports the selected command.
      RemoveHandler Control.HelpRequested, AddressOf Command_HelpRequested
      AddHandler Control.HelpRequested, AddressOf Command_HelpRequested
   End Sub


   ''' <summary>
   ''' The drop-down of an item gets keyboard, focus and help handlers, and its sub-items are
   ''' registered recursively even when the parent item has no Tag.
   ''' </summary>
   Public Sub AddItem(ByVal tsItem As ToolStripItem)
      If TypeOf tsItem Is ToolStripDropDownItem Then
         Dim tsDropDownItem As ToolStripDropDownItem = DirectCast(tsItem, ToolStripDropDownItem)
         RemoveHandler tsDropDownItem.DropDown.KeyDown, AddressOf Command_KeyUpOrDown
         AddHandler tsDropDownItem.DropDown.KeyDown, AddressOf Command_KeyUpOrDown
         RemoveHandler tsDropDownItem.DropDown.KeyUp, AddressOf Command_KeyUpOrDown
         AddHandler tsDropDownItem.DropDown.KeyUp, AddressOf Command_KeyUpOrDown
         RemoveHandler tsDropDownItem.DropDown.KeyPress, AddressOf Command_KeyPress
         AddHandler tsDropDownItem.DropDown.KeyPress, AddressOf Command_KeyPress

         RemoveHandler tsDropDownItem.DropDown.Enter, AddressOf Command_Enter
         AddHandler tsDropDownItem.DropDown.Enter, AddressOf Command_Enter
         RemoveHandler tsDropDownItem.DropDown.Leave, AddressOf Command_Leave
         AddHandler tsDropDownItem.DropDown.Leave, AddressOf Command_Leave
         RemoveHandler tsDropDownItem.DropDown.HelpRequested, AddressOf Command_HelpRequested
         AddHandler tsDropDownItem.DropDown.HelpRequested, AddressOf Command_HelpRequested

         AddChildItems(tsDropDownItem.DropDownItems)

      End If
      ' Only newly registered tagged items get click and mouse handlers; untagged items are never
      ' reported.
      If AddingCommandItemToList(tsItem) Then
         RemoveHandler tsItem.Click, AddressOf Command_Click
         AddHandler tsItem.Click, AddressOf Command_Click

         RemoveHandler tsItem.MouseEnter, AddressOf Command_MouseEnter
         AddHandler tsItem.MouseEnter, AddressOf Command_MouseEnter
         RemoveHandler tsItem.MouseLeave, AddressOf Command_MouseLeave
         AddHandler tsItem.MouseLeave, AddressOf Command_MouseLeave
      End If
   End Sub
#End Region   '    Methods End
End Class

''' <summary>
''' Carries the command name and the item it came from.
''' </summary>
Public Class MDICommandHandlerEventArgs
   Inherits EventArgs

   Private ReadOnly meCommandName As String
   Private ReadOnly meCommandItem As ToolStripItem

   Public Sub New(CommandName As String, CommandItem As ToolStripItem)
      meCommandName = CommandName
      meCommandItem = CommandItem
   End Sub

   Public ReadOnly Property CommandName As String
      Get
         Return meCommandName
      End Get
   End Property

   Public ReadOnly Property CommandItem As ToolStripItem
      Get
         Return meCommandItem
      End Get
   End Property
End Class

''' <summary>
''' Handled is writable so subscribers can report back to the original HelpEventArgs; MousePos is
''' copied from it.
''' </summary>
Public Class MDICommandHandlerHelpEventArgs
   Inherits MDICommandHandlerEventArgs

   Private mheMousePos As Point
   Private mheHandled As Boolean

   Public Sub New(CommandName As String, CommandItem As ToolStripItem, MousePos As Point, Handled As Boolean)
      MyBase.New(CommandName, CommandItem)
      mheMousePos = MousePos
      mheHandled = Handled
   End Sub

   Public ReadOnly Property MousePos() As Point
      Get
         Return mheMousePos
      End Get
   End Property

   Public Property Handled As Boolean
      Get
         Return mheHandled
      End Get
      Set(value As Boolean)
         mheHandled = value
      End Set
   End Property
End Class
