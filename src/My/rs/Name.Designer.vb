Imports System

Namespace My.rs
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Name
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Peace.Name", GetType(Name).Assembly)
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
        
        Friend Shared ReadOnly Property rsH_Basic() As String
            Get
                Return ResourceManager.GetString("rsH_Basic", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_Buyer() As String
            Get
                Return ResourceManager.GetString("rsH_Buyer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_BuyerBOM() As String
            Get
                Return ResourceManager.GetString("rsH_BuyerBOM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_Customer() As String
            Get
                Return ResourceManager.GetString("rsH_Customer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_DECISION() As String
            Get
                Return ResourceManager.GetString("rsH_DECISION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_EDICust() As String
            Get
                Return ResourceManager.GetString("rsH_EDICust", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_EDINO() As String
            Get
                Return ResourceManager.GetString("rsH_EDINO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_Fabric() As String
            Get
                Return ResourceManager.GetString("rsH_Fabric", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_ImportLC() As String
            Get
                Return ResourceManager.GetString("rsH_ImportLC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_Machine() As String
            Get
                Return ResourceManager.GetString("rsH_Machine", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_Order() As String
            Get
                Return ResourceManager.GetString("rsH_Order", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_Person() As String
            Get
                Return ResourceManager.GetString("rsH_Person", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_Style() As String
            Get
                Return ResourceManager.GetString("rsH_Style", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_Yarn() As String
            Get
                Return ResourceManager.GetString("rsH_Yarn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_YOrdered() As String
            Get
                Return ResourceManager.GetString("rsH_YOrdered", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsH_YSALES() As String
            Get
                Return ResourceManager.GetString("rsH_YSALES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Account() As String
            Get
                Return ResourceManager.GetString("rsI_Account", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Basic() As String
            Get
                Return ResourceManager.GetString("rsI_Basic", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Buyer() As String
            Get
                Return ResourceManager.GetString("rsI_Buyer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Customer() As String
            Get
                Return ResourceManager.GetString("rsI_Customer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Decision() As String
            Get
                Return ResourceManager.GetString("rsI_Decision", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_ExportLC() As String
            Get
                Return ResourceManager.GetString("rsI_ExportLC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Fabric() As String
            Get
                Return ResourceManager.GetString("rsI_Fabric", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_FabricAdjust() As String
            Get
                Return ResourceManager.GetString("rsI_FabricAdjust", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_FabricSample() As String
            Get
                Return ResourceManager.GetString("rsI_FabricSample", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_FInitStock() As String
            Get
                Return ResourceManager.GetString("rsI_FInitStock", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_ImportLC() As String
            Get
                Return ResourceManager.GetString("rsI_ImportLC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_InputAccept() As String
            Get
                Return ResourceManager.GetString("rsI_InputAccept", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Jakji() As String
            Get
                Return ResourceManager.GetString("rsI_Jakji", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_LCCard() As String
            Get
                Return ResourceManager.GetString("rsI_LCCard", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Machine() As String
            Get
                Return ResourceManager.GetString("rsI_Machine", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Nego() As String
            Get
                Return ResourceManager.GetString("rsI_Nego", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Order() As String
            Get
                Return ResourceManager.GetString("rsI_Order", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_OrderNeed() As String
            Get
                Return ResourceManager.GetString("rsI_OrderNeed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_OrderNeed_F() As String
            Get
                Return ResourceManager.GetString("rsI_OrderNeed_F", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_OrderPlan() As String
            Get
                Return ResourceManager.GetString("rsI_OrderPlan", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_OrderY() As String
            Get
                Return ResourceManager.GetString("rsI_OrderY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Payment() As String
            Get
                Return ResourceManager.GetString("rsI_Payment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Person() As String
            Get
                Return ResourceManager.GetString("rsI_Person", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Prod() As String
            Get
                Return ResourceManager.GetString("rsI_Prod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Prod_FILE() As String
            Get
                Return ResourceManager.GetString("rsI_Prod_FILE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Prod_FILE_SALES() As String
            Get
                Return ResourceManager.GetString("rsI_Prod_FILE_SALES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Prod_FILE_YARN() As String
            Get
                Return ResourceManager.GetString("rsI_Prod_FILE_YARN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Prod_FILE_YARN_DETAIL() As String
            Get
                Return ResourceManager.GetString("rsI_Prod_FILE_YARN_DETAIL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Prod_FILENO_DETAIL() As String
            Get
                Return ResourceManager.GetString("rsI_Prod_FILENO_DETAIL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_ProdJul() As String
            Get
                Return ResourceManager.GetString("rsI_ProdJul", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_ProformaIV() As String
            Get
                Return ResourceManager.GetString("rsI_ProformaIV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Sanction() As String
            Get
                Return ResourceManager.GetString("rsI_Sanction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Taxpayment() As String
            Get
                Return ResourceManager.GetString("rsI_Taxpayment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_Yarn() As String
            Get
                Return ResourceManager.GetString("rsI_Yarn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_YarnAdjust() As String
            Get
                Return ResourceManager.GetString("rsI_YarnAdjust", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_YarnInput() As String
            Get
                Return ResourceManager.GetString("rsI_YarnInput", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_YARNOUTPUT_MOVE() As String
            Get
                Return ResourceManager.GetString("rsI_YARNOUTPUT_MOVE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_YarnOutputIn() As String
            Get
                Return ResourceManager.GetString("rsI_YarnOutputIn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_YInitStock() As String
            Get
                Return ResourceManager.GetString("rsI_YInitStock", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_YOrder() As String
            Get
                Return ResourceManager.GetString("rsI_YOrder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_YOrdered() As String
            Get
                Return ResourceManager.GetString("rsI_YOrdered", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsI_YRequest() As String
            Get
                Return ResourceManager.GetString("rsI_YRequest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsl_APPROVAL() As String
            Get
                Return ResourceManager.GetString("rsl_APPROVAL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsl_IAPPROVAL() As String
            Get
                Return ResourceManager.GetString("rsl_IAPPROVAL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsl_Progress() As String
            Get
                Return ResourceManager.GetString("rsl_Progress", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsl_Stotal() As String
            Get
                Return ResourceManager.GetString("rsl_Stotal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_BEFORE_AFTER_APPROVAL() As String
            Get
                Return ResourceManager.GetString("rsR_BEFORE_AFTER_APPROVAL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_BEFORE_AFTER_TOT() As String
            Get
                Return ResourceManager.GetString("rsR_BEFORE_AFTER_TOT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_EdiXmlSend() As String
            Get
                Return ResourceManager.GetString("rsR_EdiXmlSend", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_FabricSample() As String
            Get
                Return ResourceManager.GetString("rsR_FabricSample", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_HU() As String
            Get
                Return ResourceManager.GetString("rsR_HU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_INPUT() As String
            Get
                Return ResourceManager.GetString("rsR_INPUT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_InputAccept() As String
            Get
                Return ResourceManager.GetString("rsR_InputAccept", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_Jakji() As String
            Get
                Return ResourceManager.GetString("rsR_Jakji", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JakjiA() As String
            Get
                Return ResourceManager.GetString("rsR_JakjiA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JakjiB() As String
            Get
                Return ResourceManager.GetString("rsR_JakjiB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JakjiSend() As String
            Get
                Return ResourceManager.GetString("rsR_JakjiSend", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_HU() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_HU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_HU_T() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_HU_T", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_HU_VAT() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_HU_VAT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_INPUT() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_INPUT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_INPUT_T() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_INPUT_T", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_INPUT_T_VAT() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_INPUT_T_VAT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_INPUT_VAT() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_INPUT_VAT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_OUTPUT() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_OUTPUT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_PAYMENT() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_PAYMENT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_PAYMENT_VAT() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_PAYMENT_VAT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_SUN() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_SUN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_SUN_VAT() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_SUN_VAT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_JUNGSAN_WONSA() As String
            Get
                Return ResourceManager.GetString("rsR_JUNGSAN_WONSA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_LCCard() As String
            Get
                Return ResourceManager.GetString("rsR_LCCard", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_LCCard_DETAIL() As String
            Get
                Return ResourceManager.GetString("rsR_LCCard_DETAIL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_LCCardA() As String
            Get
                Return ResourceManager.GetString("rsR_LCCardA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_ORDER() As String
            Get
                Return ResourceManager.GetString("rsR_ORDER", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_OUTOUT() As String
            Get
                Return ResourceManager.GetString("rsR_OUTOUT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_OUTPUT() As String
            Get
                Return ResourceManager.GetString("rsR_OUTPUT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_Progress() As String
            Get
                Return ResourceManager.GetString("rsR_Progress", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_SAGO() As String
            Get
                Return ResourceManager.GetString("rsR_SAGO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_SUN() As String
            Get
                Return ResourceManager.GetString("rsR_SUN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_WONDANJAEGO() As String
            Get
                Return ResourceManager.GetString("rsR_WONDANJAEGO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_WONSAJAEGO() As String
            Get
                Return ResourceManager.GetString("rsR_WONSAJAEGO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_YOrdered() As String
            Get
                Return ResourceManager.GetString("rsR_YOrdered", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rsR_YRequest() As String
            Get
                Return ResourceManager.GetString("rsR_YRequest", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
