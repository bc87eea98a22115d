' Exports a read-only constant resolver that answers a parameterless access on an
' OfficeMsoBalloonTypeType.Id subject with the integer 2. InitializeMetadata adds one
' action_noparam flagged Readonly. CanHandle accepts only when accessor.Has0Params, and Execute
' records the integer Result on the accessor and marks it resolved. MsoBalloonTypeResolver
' produces the subject type this resolver needs, so it is reached after an Office value has been
' resolved to that type.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoBalloonTypeNumbersResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonTypeNumbers"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This Id extends office.msoballoontype with the lowercase Name.
            Return "office.msoballoontype.msoballoontypenumbers"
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
            ' The subject and result ids must agree with SubjectTypeIds and ResultTypeIds, or the
            ' action and resolver would describe different types.
            MyBase.New("noparam", attributes, OfficeMsoBalloonTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Any access with parameters is rejected by returning False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 2 is also returned by msoBalloonErrorTooBig and msoBarRight; only the
            ' subject type id distinguishes them.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
