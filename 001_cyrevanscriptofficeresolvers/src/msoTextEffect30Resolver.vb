' Exposes msoTextEffect30 as an integer constant under the preset text effect type, and a use with
' no arguments evaluates to 29. The class is exported through MEF as an IElementResolver. Its
' metadata holds one Constant action, which accepts only calls without arguments. When run, that
' action puts IntegerType.Result(29) on the accessor, sets resolved, and returns the same object.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoTextEffect30Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action exists, so calls that pass arguments are not handled by this resolver.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return ("msoTextEffect30")
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return (IntegerType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return (OfficeMsoPresetTextEffectType.Id)
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The shared Id is the single source for TypeId, so renaming the element means editing
            ' only this string.
            Return ("office.msopresettexteffect.msotexteffect30")
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("constant")
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params decides acceptance: it returns True for an empty argument list and False
            ' for anything else.
            If accessor.Has0Params Then
                Return (True)
            End If
            Return (False)
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As Result
            ' The returned value is 29, which is one less than the number in the name; copy it
            ' exactly when editing.
            result = IntegerType.Result(29)
            accessor.result = result
            accessor.resolved = True
            Return (accessor.result)
        End Function
    End Class
End Class
