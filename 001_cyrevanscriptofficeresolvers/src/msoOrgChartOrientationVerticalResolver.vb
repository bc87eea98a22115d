' Gives the integer 1 for a parameterless use on an OfficeMsoOrgChartOrientationType subject. The
' class becomes an IElementResolver through its MEF export. InitializeMetadata adds one Modifier
' action, whose CanHandle accepts only zero parameters and whose Execute stores
' IntegerType.Result(1) on the accessor, marks it resolved and returns the same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoOrgChartOrientationVerticalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoOrgChartOrientationVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoOrgChartOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefixed with "office.msoorgchartorientation", the Id of the parent type resolver,
            ' and followed by the lowercase constant name.
            Return "office.msoorgchartorientation.msoorgchartorientationvertical"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoOrgChartOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A call with any parameters is declined here, so the constant cannot be invoked with
            ' arguments.
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, applied to an org chart orientation subject with no arguments, this
            ' sets accessor.result to IntegerType.Result(1) and accessor.resolved to True.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
