' Carries the outcome of an asynchronous trial-licence web service call to its completion handler,
' keeping the raw result array beside the error, cancellation flag and caller state held by the
' base class.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Licence
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Class GetTtrialLicenceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Kept as passed in; only element 0 is ever read, as a FingerPrint.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As FingerPrint
            Get
                ' Throws for a failed or cancelled call before the array is indexed or cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),FingerPrint)
            End Get
        End Property
    End Class
    
End Namespace
