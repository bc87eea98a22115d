' Resolves msoReflectionTypeMixed, used without arguments on a MsoReflectionType-typed subject, to
' the integer -2. That subject type is the one MsoReflectionTypeResolver produces, so this
' constant is reached through that type name. MEF finds the class through its IElementResolver
' export. The single action added in InitializeMetadata runs only when CanHandle sees no
' parameters, and Execute then sets and returns the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoReflectionTypeMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoReflectionTypeMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoReflectionTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Parent id office.msoreflectiontype, a dot, and this name in lowercase.
            Return "office.msoreflectiontype.msoreflectiontypemixed"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids mirror the outer SubjectTypeIds and ResultTypeIds; keep them in step.
            MyBase.New("noparam", attributes, OfficeMsoReflectionTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at -2, the only negative value among these constants; msoReflectionTypeNone
            ' gives 0.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(-2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
