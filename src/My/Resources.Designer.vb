Option Strict On
Option Explicit On

Namespace My.Resources

    ' Strongly typed access to My/Resources.resx; the texts follow the current UI culture.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BootDisk2BootStick.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Drive() As String
            Get
                Return ResourceManager.GetString("Drive")
            End Get
        End Property

        Friend ReadOnly Property Warning1a() As String
            Get
                Return ResourceManager.GetString("Warning1a")
            End Get
        End Property

        Friend ReadOnly Property Warning1b() As String
            Get
                Return ResourceManager.GetString("Warning1b")
            End Get
        End Property
    End Module
End Namespace
