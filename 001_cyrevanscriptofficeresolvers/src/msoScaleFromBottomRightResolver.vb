' Resolves msoScaleFromBottomRight, used without arguments on a MsoScaleFrom-typed subject, to the
' integer 2. MsoScaleFromResolver produces that subject type, so a script names it first and then
' this constant. The class is exported to MEF as an IElementResolver. Its single action,
' registered in InitializeMetadata, is gated by a zero-parameter check in CanHandle before Execute
' builds the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoScaleFromBottomRightResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoScaleFromBottomRight"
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
            ' Parent id office.msoscalefrom plus this name in lowercase.
            Return "office.msoscalefrom.msoscalefrombottomright"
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
            ' The ids passed match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoScaleFromType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 2, after msoScaleFromTopLeft at 0 and msoScaleFromMiddle at 1.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
