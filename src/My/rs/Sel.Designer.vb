Imports System

Namespace My.rs
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Sel
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Peace.Sel", GetType(Sel).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property rsS_BSEL() As String
            Get
                Return ResourceManager.GetString("rsS_BSEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_CENTERING() As String
            Get
                Return ResourceManager.GetString("rsS_CENTERING", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_CSEL() As String
            Get
                Return ResourceManager.GetString("rsS_CSEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_FCHK() As String
            Get
                Return ResourceManager.GetString("rsS_FCHK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_FONTSORT() As String
            Get
                Return ResourceManager.GetString("rsS_FONTSORT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_FONTSTYLE() As String
            Get
                Return ResourceManager.GetString("rsS_FONTSTYLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_FONTTYPE() As String
            Get
                Return ResourceManager.GetString("rsS_FONTTYPE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_GPSEL() As String
            Get
                Return ResourceManager.GetString("rsS_GPSEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_LCCHK() As String
            Get
                Return ResourceManager.GetString("rsS_LCCHK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_ORIENTATION() As String
            Get
                Return ResourceManager.GetString("rsS_ORIENTATION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_OSEL() As String
            Get
                Return ResourceManager.GetString("rsS_OSEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_PSEL() As String
            Get
                Return ResourceManager.GetString("rsS_PSEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_USEL() As String
            Get
                Return ResourceManager.GetString("rsS_USEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_WCHK() As String
            Get
                Return ResourceManager.GetString("rsS_WCHK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_WSEL() As String
            Get
                Return ResourceManager.GetString("rsS_WSEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_YCHK() As String
            Get
                Return ResourceManager.GetString("rsS_YCHK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_YESNO() As String
            Get
                Return ResourceManager.GetString("rsS_YESNO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsS_YSEL() As String
            Get
                Return ResourceManager.GetString("rsS_YSEL", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
