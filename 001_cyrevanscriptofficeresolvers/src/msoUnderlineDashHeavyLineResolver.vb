' Resolves msoUnderlineDashHeavyLine on an OfficeMsoTextUnderlineTypeType value to the integer 8.
' One Constant-flagged action is registered in InitializeMetadata. The engine consults CanHandle,
' which is true only for an access with no parameters, and then Execute places an IntegerType
' result on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export makes this class discoverable as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoUnderlineDashHeavyLineResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Constant flag, like msoNoUnderline under the same subject.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoUnderlineDashHeavyLine"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the type that MsoTextUnderlineTypeResolver produces.
            Return OfficeMsoTextUnderlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The underline type id, a dot and this lowercased name.
            Return "office.msotextunderlinetype.msounderlinedashheavyline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Sub New(attributes As ResolverActionAttributes)
            ' These ids repeat the resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoTextUnderlineTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 8. msoNoUnderline, under the same subject, returns 0.
            Dim result As common.Result = IntegerType.Result(8)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
