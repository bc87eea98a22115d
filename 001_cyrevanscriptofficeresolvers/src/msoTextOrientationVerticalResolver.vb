' Resolves msoTextOrientationVertical on an OfficeMsoTextOrientationType value to the integer 5.
' Its single action is registered with the Constant flag. CanHandle accepts only the bare name
' without parameters, and Execute wraps the number as an IntegerType result, stores it on the
' accessor, flags it resolved and returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Exported through MEF so a container loads it as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextOrientationVerticalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Constant, since Execute always yields the same 5.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextOrientationVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares this subject with msoTextOrientationVerticalFarEast.
            Return OfficeMsoTextOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The orientation type id plus the lowercased name.
            Return "office.msotextorientation.msotextorientationvertical"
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
            ' Keep these in step with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoTextOrientationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' 5 here versus 4 for msoTextOrientationVerticalFarEast under the same subject.
            Dim result As common.Result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
