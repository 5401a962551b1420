Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
Public Delegate Sub VerificaLicenzaCompletedEventHandler(ByVal sender As Object, ByVal e As VerificaLicenzaCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class VerificaLicenzaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Raw values from the completed web service call; only element zero is read, as the String
    ''' result.
    ''' </summary>
    Private results() As Object

    ''' <summary>
    ''' Error, cancellation flag and caller state go to the base class; only the results array is
    ''' kept here.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    '''<remarks/>
    Public ReadOnly Property Result() As String
        Get
            ' Throws if the call failed or was cancelled, so a missing or faulted result is never
            ' returned as a value.
            Me.RaiseExceptionIfNecessary
            ' Element zero is cast to String.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class
