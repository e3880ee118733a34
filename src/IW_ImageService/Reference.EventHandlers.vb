' Declares the handler signatures for the completion events of the IW_ImageService web service
' operations, one delegate per operation, from getUser through ApproveForm. Each handler receives
' a sender and an event-args type named after its own operation, so code that subscribes to a
' given completion event must supply a method that matches that pair. The delegates hold no state
' and need no call order; they only fix which result type reaches which handler.
Namespace IW_ImageService
    
    ''' <summary>
    ''' The line continuation ties this attribute to the delegate on the next line, so it applies to
    ''' getUserCompletedEventHandler alone; every delegate below repeats the same
    ''' attribute-and-continuation pair.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub getUserCompletedEventHandler(ByVal sender As Object, ByVal e As getUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub getUserNoFormCompletedEventHandler(ByVal sender As Object, ByVal e As getUserNoFormCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetFormFieldsCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormFieldsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetLastKeyValCompletedEventHandler(ByVal sender As Object, ByVal e As GetLastKeyValCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DataTrackValExistsCompletedEventHandler(ByVal sender As Object, ByVal e As DataTrackValExistsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetSigImageCompletedEventHandler(ByVal sender As Object, ByVal e As GetSigImageCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ValidateDigitalSigCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateDigitalSigCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SetUserSigCompletedEventHandler(ByVal sender As Object, ByVal e As SetUserSigCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetWordSigCompletedEventHandler(ByVal sender As Object, ByVal e As GetWordSigCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetWordPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As GetWordPasswordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub RemoveDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveDocumentCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetDigitalSigImageCompletedEventHandler(ByVal sender As Object, ByVal e As GetDigitalSigImageCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetDataTrackValuesCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataTrackValuesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub CanIApproveCompletedEventHandler(ByVal sender As Object, ByVal e As CanIApproveCompletedEventArgs)
    
    ''' <summary>
    ''' As in every delegate here, sender is typed Object, so a handler must cast it before calling
    ''' any member on the object that raised the event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ApproveFormCompletedEventHandler(ByVal sender As Object, ByVal e As ApproveFormCompletedEventArgs)
    
End Namespace
