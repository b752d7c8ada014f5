' Stand-in for the Windows Mobile device API Microsoft.WindowsMobile.Status, which no registry
' serves: a desktop has no device owner, so the owner is the user who runs the program.
Public NotInheritable Class SystemState

    ''' <summary>
    ''' The device owner's name: here the name of the user running the program.
    ''' </summary>
    Public Shared ReadOnly Property OwnerName() As String
        Get
            Return System.Environment.UserName
        End Get
    End Property

End Class
