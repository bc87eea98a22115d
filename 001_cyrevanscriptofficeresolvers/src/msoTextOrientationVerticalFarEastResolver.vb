' Resolves msoTextOrientationVerticalFarEast on an OfficeMsoTextOrientationType value to the
' integer 4. One action is registered with the Constant flag. The engine checks CanHandle, which
' accepts only an access with no parameters, and then calls Execute to put an IntegerType result
' on the accessor and mark it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export lets a composition container discover this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextOrientationVerticalFarEastResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Constant flag; the returned number does not depend on scope or context.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTextOrientationVerticalFarEast"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is OfficeMsoTextOrientationType, which msoTextOrientationVertical also
            ' uses.
            Return OfficeMsoTextOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The orientation type id followed by this lowercased name.
            Return "office.msotextorientation.msotextorientationverticalfareast"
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
            ' These ids must match SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoTextOrientationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 4. msoTextOrientationVertical, under the same subject, returns 5.
            Dim result As common.Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
