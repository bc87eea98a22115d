' Exports a read-only constant resolver: a parameterless access on a subject typed
' OfficeMsoBalloonErrorTypeType.Id resolves to the integer 3. InitializeMetadata adds one
' action_noparam marked Readonly. CanHandle admits only accesses where accessor.Has0Params is
' True. Execute builds the integer Result and records it on the accessor. The subject type is the
' result type of MsoBalloonErrorTypeResolver, so the path runs from an Office value, through the
' balloon error type element, to this constant.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoBalloonErrorOutOfMemoryResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorOutOfMemory"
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

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is the parent type's Id, office.msoballoonerrortype, then a dot, then this
            ' Name in lowercase.
            Return "office.msoballoonerrortype.msoballoonerroroutofmemory"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every constant resolver here uses the image key constant, while the type resolvers
            ' use their own lowercase name.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids mirror SubjectTypeIds and ResultTypeIds, so the two
            ' declarations must change together.
            MyBase.New("noparam", attributes, OfficeMsoBalloonErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value is fixed at 3. The resolver, scope and context arguments are not
            ' consulted, so every call gives a Result for 3.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
