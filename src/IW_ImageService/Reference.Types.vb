' Holds the XML-serializable data shapes exchanged with an image web service, plus the completion
' arguments for its asynchronous calls. The three data classes are userinfo, DataTrackInfo and
' LastKeyVal, and userinfo nests a DataTrackInfo through dtInfo. Each of their public properties
' only reads or writes a private backing field. Every completion-arguments class stores the object
' array produced when a call finishes, along with any error, the cancelled flag and the caller's
' state. Its Result property unpacks element 0 into a typed value, so results should be read from
' the completion event after the call has ended.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace IW_ImageService
    
    ''' <summary>
    ''' The XmlType namespace binds this class to the service's XML namespace, so XmlSerializer
    ''' matches incoming elements only when they carry that namespace. Serializable also permits
    ''' runtime serialization, and DebuggerStepThrough makes the debugger step over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://203.0.113.10/")>  _
    Public Class userinfo
        
        ''' <summary>
        ''' Backing store for strName. XmlSerializer works on the public properties rather than
        ''' these private fields, so the element name on the wire is the property name. Renaming a
        ''' property changes the XML contract, while renaming a field does not.
        ''' </summary>
        Private strNameField As String
        
        ''' <summary>
        ''' Integer fields start at 0 and Boolean fields at False. A userinfo built locally, or read
        ''' from XML that lacks these elements, therefore reports those defaults rather than an
        ''' absent value.
        ''' </summary>
        Private nIDField As Integer
        
        Private nOwnerField As Integer
        
        Private nFormIDField As Integer
        
        Private bFormBelongsToOwnerField As Boolean
        
        Private bSaveWordField As Boolean
        
        ''' <summary>
        ''' Reference to the nested DataTrackInfo, which stays Nothing until assigned. XmlSerializer
        ''' leaves a Nothing reference out of the output, so code reading dtInfo must check for
        ''' Nothing before reaching its members.
        ''' </summary>
        Private dtInfoField As DataTrackInfo
        
        '''<remarks/>
        Public Property strName() As String
            Get
                ' Returns the stored reference unchanged, so a Nothing string stays Nothing rather
                ' than becoming an empty string.
                Return Me.strNameField
            End Get
            Set
                ' No validation or trimming is applied; any value, including Nothing, is stored as
                ' given.
                Me.strNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nID() As Integer
            Get
                Return Me.nIDField
            End Get
            Set
                Me.nIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nOwner() As Integer
            Get
                Return Me.nOwnerField
            End Get
            Set
                Me.nOwnerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nFormID() As Integer
            Get
                Return Me.nFormIDField
            End Get
            Set
                Me.nFormIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bFormBelongsToOwner() As Boolean
            Get
                Return Me.bFormBelongsToOwnerField
            End Get
            Set
                Me.bFormBelongsToOwnerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bSaveWord() As Boolean
            Get
                Return Me.bSaveWordField
            End Get
            Set
                Me.bSaveWordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dtInfo() As DataTrackInfo
            Get
                ' Returns the held instance itself rather than a copy, so changes made through the
                ' returned object are visible through this userinfo as well.
                Return Me.dtInfoField
            End Get
            Set
                ' Assigning replaces the reference, so two userinfo objects given the same
                ' DataTrackInfo share it.
                Me.dtInfoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://203.0.113.10/")>  _
    Public Class DataTrackInfo
        
        ''' <summary>
        ''' The class enforces no rule between its fields. For example, bEnsureDataTrack can be True
        ''' while both key strings are Nothing, so any consistency between them must be checked by
        ''' the code that fills or reads it.
        ''' </summary>
        Private bEnsureDataTrackField As Boolean
        
        Private strKeyFieldField As String
        
        Private strKeyFieldNameField As String
        
        '''<remarks/>
        Public Property bEnsureDataTrack() As Boolean
            Get
                Return Me.bEnsureDataTrackField
            End Get
            Set
                Me.bEnsureDataTrackField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property strKeyField() As String
            Get
                Return Me.strKeyFieldField
            End Get
            Set
                Me.strKeyFieldField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property strKeyFieldName() As String
            Get
                Return Me.strKeyFieldNameField
            End Get
            Set
                Me.strKeyFieldNameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://203.0.113.10/")>  _
    Public Class LastKeyVal
        
        ''' <summary>
        ''' nFieldID defaults to 0 and the two strings default to Nothing. A LastKeyVal deserialized
        ''' without these elements therefore looks the same, through these properties, as one sent
        ''' with 0 and no strings.
        ''' </summary>
        Private nFieldIDField As Integer
        
        Private strDataFieldField As String
        
        Private strKeyValField As String
        
        '''<remarks/>
        Public Property nFieldID() As Integer
            Get
                Return Me.nFieldIDField
            End Get
            Set
                Me.nFieldIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property strDataField() As String
            Get
                Return Me.strDataFieldField
            End Get
            Set
                Me.strDataFieldField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property strKeyVal() As String
            Get
                Return Me.strKeyValField
            End Get
            Set
                Me.strKeyValField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDigitalSigImageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the values unpacked from the service response. The array is kept as passed, not
        ''' copied, and only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to code in the same assembly. The exception, cancelled flag
        ''' and userState go to AsyncCompletedEventArgs, which exposes them as Error, Cancelled and
        ''' UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' Error is not Nothing, or an InvalidOperationException when Cancelled is True. A
                ' failed or cancelled call therefore throws here instead of returning data, so
                ' check Error and Cancelled first to avoid the throw.
                Me.RaiseExceptionIfNecessary
                ' The cast expects element 0 to hold a Byte array, and a Nothing element gives
                ' Nothing. A Nothing results array throws NullReferenceException, an empty one
                ' throws IndexOutOfRangeException, and any other element type throws
                ' InvalidCastException.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSigImageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Each read returns the same array reference, so changes made to its bytes are
                ' seen by later reads of Result.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidateDigitalSigCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to String on a Nothing element yields Nothing, so a call that completed
                ' with no value returns Nothing here, not an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetWordPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off, an element holding a non-string value may be converted
                ' rather than rejected. Numeric 5 would come back as "5".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As userinfo
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the userinfo held in element 0. Its dtInfo may still be Nothing, so
                ' check it before use.
                Return CType(Me.results(0),userinfo)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getUserNoFormCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As userinfo
            Get
                Me.RaiseExceptionIfNecessary
                ' Yields the same userinfo type as getUserCompletedEventArgs, so code that
                ' consumes the unpacked object can serve both completions.
                Return CType(Me.results(0),userinfo)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormFieldsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The DataSet is returned by reference, not copied. Its tables and rows can be
                ' empty, and this property does not check for that.
                Return CType(Me.results(0),DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDataTrackValuesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Same unpacking as GetFormFieldsCompletedEventArgs. A Nothing element returns
                ' Nothing rather than an empty DataSet.
                Return CType(Me.results(0),DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DataTrackValExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' For Boolean, CType on a Nothing element returns False instead of throwing, so a
                ' missing value reads the same as a real False. For example, results holding
                ' {Nothing} gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SetUserSigCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The string is passed through as received, and no check is made here on its
                ' content or length.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetWordSigCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A DataSet result again, returned by reference, so edits to its rows affect every
                ' holder of this result.
                Return CType(Me.results(0),DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLastKeyValCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As LastKeyVal
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the LastKeyVal from element 0, or Nothing when that element is Nothing.
                ' Its properties may still hold the defaults noted on that class.
                Return CType(Me.results(0),LastKeyVal)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CanIApproveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' As with DataTrackValExistsCompletedEventArgs, a Nothing element converts to
                ' False here rather than raising an error.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ApproveFormCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' RaiseExceptionIfNecessary runs before the cast, so a failed call surfaces its
                ' error here rather than returning a partial string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RemoveDocumentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Same unpacking as the other string results: element 0 is cast to String, and
                ' Nothing stays Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
