''' <summary>
''' The record of one command: its status text and every ToolStripItem whose Tag carries the
''' command name, so a menu item, a toolbar button and a drop-down item can be changed together.
''' </summary>
Public Class MDICommandInfo
   Inherits List(Of ToolStripItem)

   Private mciStatusLabelText As String

#Region "Constructors"

   Public Sub New(CommandHandler As MDICommandHandler, CommandName As String, StatusText As String)
      mciStatusLabelText = StatusText
   End Sub

#End Region   '    Constructors

#Region "Methods"

   Public Property StatusLabelText As String
      Get
         Return mciStatusLabelText
      End Get
      Set(value As String)
         mciStatusLabelText = value
      End Set
   End Property

   Public Property IsCommandEnabled As Boolean
      Get
         Return Me.All(Function(tsItem) tsItem.Enabled)
      End Get
      Set(value As Boolean)
         SetProperty("Enabled", value, Nothing)
      End Set
   End Property

   Public Property IsCommandVisible As Boolean
      Get
         ' Available is the state that was set; Visible is False while a closed drop-down hides
         ' the item.
         Return Me.All(Function(tsItem) tsItem.Available)
      End Get
      Set(value As Boolean)
         SetProperty("Available", value, Nothing)
      End Set
   End Property

   Public Sub SetProperty(PropertyName As String, Value As Object, Index As Object())
      For Each tsItem As ToolStripItem In Me
         tsItem.GetType().GetProperty(PropertyName).SetValue(tsItem, Value, Index)
      Next
   End Sub

#End Region   '    Methods

End Class
