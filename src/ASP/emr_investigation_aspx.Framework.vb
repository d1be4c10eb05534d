' Defines an ASP.NET page on top of EMR_Investigation. FrameworkInitialize builds its controls and
' turns on request validation, and a separate factory class hands out new instances of the page.
Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation
    
    Private Shared __stringResource As Object
    
    Private Shared __fileDependencies As Object
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on ASP.NET request validation, so later reads of form, query string or cookie
        ' values are checked for markup-like input and can throw.
        Me.Request.ValidateInput
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1354117512
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
    
End Class
End Namespace
Namespace __ASP
    
    Friend Class FastObjectFactory_app_web_investigation_aspx_24f97c27
        
        Private Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Returns a fresh page instance typed as Object, so each call yields a separate page.
        ''' </summary>
        Public Shared Function Create_ASP_emr_investigation_aspx() As Object
            Return New ASP.emr_investigation_aspx()
        End Function
        
    End Class
    
End Namespace
