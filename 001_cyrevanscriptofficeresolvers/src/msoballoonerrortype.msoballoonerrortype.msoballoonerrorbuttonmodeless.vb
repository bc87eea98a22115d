' Maps msoBalloonErrorButtonModeless to the integer 7 when it is referenced without arguments on
' the balloon-error-type subject. The metadata properties describe the element for lookup. The
' nested action, registered once in InitializeMetadata, checks for zero arguments and returns the
' constant through the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Marked with MEF's Export attribute, the class is supplied to a composition container under the
''' IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBalloonErrorButtonModelessResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorButtonModeless"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonErrorTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id joins the error-type prefix and the lowercased name, and TypeId returns it
    ''' unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonerrortype.msoballoonerrorbuttonmodeless"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' The value is fixed, so repeated evaluation always gives 7.
            _result = IntegerType.Result(7)

            ' Storing the result on the accessor, flagging it resolved and returning the stored
            ' value keep the accessor and the caller consistent.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
