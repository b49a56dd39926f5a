'------------------------------------------------------------------------------
' The strongly typed access to Resource3.resx, in the form Visual Basic's resource generator
' writes, with only the ResourceManager that the program calls.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resource3

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WindowsApplication1.Resource3", GetType(Resource3).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

    End Module

End Namespace
