Namespace My.Resources

    'Strongly typed access to My/Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ZaldaTo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        'The product data file, Data/Loader_data.xml.
        Friend ReadOnly Property data() As String
            Get
                Return ResourceManager.GetString("data")
            End Get
        End Property

        Friend ReadOnly Property product_title() As String
            Get
                Return ResourceManager.GetString("product_title")
            End Get
        End Property
    End Module
End Namespace
