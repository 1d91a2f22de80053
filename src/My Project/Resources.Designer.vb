Namespace My.Resources

    ''' <summary>
    ''' The embedded flasher programs and the module's default firmware (My Project/Resources.resx).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ZenleRia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property checkexe() As Byte()
            Get
                Return CType(ResourceManager.GetObject("checkexe"), Byte())
            End Get
        End Property

        Friend ReadOnly Property newexe() As Byte()
            Get
                Return CType(ResourceManager.GetObject("newexe"), Byte())
            End Get
        End Property

        Friend ReadOnly Property defaultexe() As Byte()
            Get
                Return CType(ResourceManager.GetObject("defaultexe"), Byte())
            End Get
        End Property

        Friend ReadOnly Property defaulthex() As Byte()
            Get
                Return CType(ResourceManager.GetObject("defaulthex"), Byte())
            End Get
        End Property

    End Module

End Namespace
