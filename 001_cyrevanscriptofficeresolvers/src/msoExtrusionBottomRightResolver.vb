' Resolves msoExtrusionBottomRight, a member of OfficeMsoPresetExtrusionDirectionType.Id values,
' to the integer 1, the lowest of the direction numbers in this document. InitializeMetadata adds
' one action_noparam flagged _constant. Its CanHandle accepts only parameterless access. Its
' Execute returns IntegerType.Result(1) after storing it on the accessor and setting resolved.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container collect this class among the
''' IElementResolver exports.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoExtrusionBottomRightResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes._constant)
        Me._actions.Add(action)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "msoExtrusionBottomRight"
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPresetExtrusionDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msopresetextrusiondirection.msoextrusionbottomright"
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
            ' The ids passed here repeat SubjectTypeIds and ResultTypeIds, with the subject first
            ' and the result second.
            MyBase.New("noparam", attributes, OfficeMsoPresetExtrusionDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params alone decides; the resolver, scope and context are not consulted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No parameters are read, so the value is 1 for every access that reaches Execute.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
