' Gives the Open member of the command-bar button hyperlink type the integer value 1, between None
' at 0 and InsertPicture at 2 in this document. The action accepts only a parameterless use on a
' subject of the hyperlink type. It stores an IntegerType result on the accessor and returns that
' same object. MEF picks the class up through its IElementResolver export.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class msoCommandBarButtonHyperlinkOpenResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is flagged Constant because its outcome never depends on input.
        Dim a0 = New action_noparam(ResolverActionAttributes.Constant) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCommandBarButtonHyperlinkOpen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCommandBarButtonHyperlinkTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id takes a dotted form: the hyperlink type's Id plus the lowercased member name.
            Return "office.msocommandbarbuttonhyperlinktype.msocommandbarbuttonhyperlinkopen"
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

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoCommandBarButtonHyperlinkTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The scope and context arguments play no part, so every accepted call yields 1.
            Dim result = IntegerType.Result(1)
            accessor.Result = result
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
