' Exposes two Office line-dash-style names as script constants, each through a resolver that MEF
' discovers via its IElementResolver export. Each resolver registers one parameterless action in
' InitializeMetadata, and that action does the actual work. The action accepts only an access with
' no parameters on an OfficeMsoLineDashStyleType subject. It then writes a fixed integer into the
' accessor and marks the accessor resolved. The two classes differ only in their name, id and
' returned number.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Without this export attribute, composition would not find the class, and the name
''' msoLineDashDotDot would not resolve.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoLineDashDotDotResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The single action is registered with the Method attribute, so this constant is offered in
    ''' method form with an empty argument list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_20 As New action_noparam(ResolverActionAttributes.Method)
        _actions.Add(action_noparam_20)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLineDashDotDot"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLineDashStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' TypeId returns this same string, so the shared Id and the instance TypeId always
            ' match.
            Return "office.msolinedashstyle.msolinedashdotdot"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same as SubjectTypeIds and
            ' ResultTypeIds, which keeps the action consistent with its resolver.
            MyBase.New("noparam", attributes, OfficeMsoLineDashStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument at all makes this action decline, so msoLineDashDotDot(1) is not
            ' handled here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The result is 6 whatever the scope or context, because no input is read.
            Dim retVal As Object = 6

            ' The result is stored before resolved is set, and the same object is returned, so
            ' callers can read either the accessor or the return value.
            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class msoLineDashDotResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam_21 As New action_noparam(ResolverActionAttributes.Method)
        ' As in the resolver above, this one action is the only one registered.
        _actions.Add(action_noparam_21)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoLineDashDot"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLineDashStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolinedashstyle.msolinedashdot"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLineDashStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This constant returns 5, the only behavioural difference from the resolver above.
            Dim retVal As Object = 5

            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
