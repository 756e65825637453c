Namespace My.Resources

    ''' <summary>
    '''   The project's resources (My/Resources.resx): form icons.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CertMgmtUI.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Flying_Mail() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Flying_Mail", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Lock_Cert() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Lock_Cert", resourceCulture), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
