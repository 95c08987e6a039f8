Imports System

Namespace My.rs
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Txt
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Peace.Txt", GetType(Txt).Assembly)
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
        
        Friend Shared ReadOnly Property rsC_MainMenu_File() As String
            Get
                Return ResourceManager.GetString("rsC_MainMenu_File", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsC_MainMenu_FIle_Exit() As String
            Get
                Return ResourceManager.GetString("rsC_MainMenu_FIle_Exit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsC_MainMenu_Window() As String
            Get
                Return ResourceManager.GetString("rsC_MainMenu_Window", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsC_MainMenu_Window_C() As String
            Get
                Return ResourceManager.GetString("rsC_MainMenu_Window_C", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsC_MainMenu_Window_H() As String
            Get
                Return ResourceManager.GetString("rsC_MainMenu_Window_H", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsC_MainMenu_Window_V() As String
            Get
                Return ResourceManager.GetString("rsC_MainMenu_Window_V", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsC_RIGHT_MENU() As String
            Get
                Return ResourceManager.GetString("rsC_RIGHT_MENU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_ADD() As String
            Get
                Return ResourceManager.GetString("rsT_ADD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_APPROVAL_CAN() As String
            Get
                Return ResourceManager.GetString("rsT_APPROVAL_CAN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_APPROVAL_INS() As String
            Get
                Return ResourceManager.GetString("rsT_APPROVAL_INS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_APPROVAL_RES() As String
            Get
                Return ResourceManager.GetString("rsT_APPROVAL_RES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_CALC() As String
            Get
                Return ResourceManager.GetString("rsT_CALC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_Color() As String
            Get
                Return ResourceManager.GetString("rsT_Color", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_DELETE() As String
            Get
                Return ResourceManager.GetString("rsT_DELETE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_Display() As String
            Get
                Return ResourceManager.GetString("rsT_Display", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_Excel() As String
            Get
                Return ResourceManager.GetString("rsT_Excel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_Fabric() As String
            Get
                Return ResourceManager.GetString("rsT_Fabric", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_INSERT() As String
            Get
                Return ResourceManager.GetString("rsT_INSERT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_JAKJI() As String
            Get
                Return ResourceManager.GetString("rsT_JAKJI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_LINE_DEL() As String
            Get
                Return ResourceManager.GetString("rsT_LINE_DEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_LINE_INS() As String
            Get
                Return ResourceManager.GetString("rsT_LINE_INS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_PRC_DEL() As String
            Get
                Return ResourceManager.GetString("rsT_PRC_DEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_PRC_INS() As String
            Get
                Return ResourceManager.GetString("rsT_PRC_INS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_PRINT() As String
            Get
                Return ResourceManager.GetString("rsT_PRINT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_SEARCH() As String
            Get
                Return ResourceManager.GetString("rsT_SEARCH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_SEND() As String
            Get
                Return ResourceManager.GetString("rsT_SEND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_UPDATE() As String
            Get
                Return ResourceManager.GetString("rsT_UPDATE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_UPDATE_FABRIC_COLOR() As String
            Get
                Return ResourceManager.GetString("rsT_UPDATE_FABRIC_COLOR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_UPDATE_QTY() As String
            Get
                Return ResourceManager.GetString("rsT_UPDATE_QTY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_Yarn() As String
            Get
                Return ResourceManager.GetString("rsT_Yarn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_YorderedChk1() As String
            Get
                Return ResourceManager.GetString("rsT_YorderedChk1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsT_YorderedChk2() As String
            Get
                Return ResourceManager.GetString("rsT_YorderedChk2", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
