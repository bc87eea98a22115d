' Resolves msoScaleFromTopLeft, used without arguments on a MsoScaleFrom-typed subject, to the
' integer 0. MsoScaleFromResolver produces that subject type, so the constant is reached through
' that type name. The class is exported to MEF as an IElementResolver. InitializeMetadata adds the
' single action, whose CanHandle requires zero parameters before Execute sets the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoScaleFromTopLeftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoScaleFromTopLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScaleFromType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Parent id office.msoscalefrom, a dot, and this name in lowercase.
            Return "office.msoscalefrom.msoscalefromtopleft"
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
            ' These ids mirror the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoScaleFromType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 0, the first of the three; msoScaleFromMiddle is 1 and
            ' msoScaleFromBottomRight is 2.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
