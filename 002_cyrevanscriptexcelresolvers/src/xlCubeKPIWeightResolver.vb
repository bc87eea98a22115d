' Declares xlCubeKPIWeight, a constant of the XlCubeFieldSubType type that resolves to the integer
' 10 when accessed with no arguments. InitializeMetadata creates its single action with Property
' and Tree flags; CanHandle answers True only for a zero-parameter accessor, and Execute sets
' accessor.result, sets accessor.resolved to True and returns the result. At 10 it is the largest
' of the XlCubeFieldSubType constants in this group.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlCubeKPIWeightResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property Or ResolverActionAttributes.Tree)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCubeKPIWeight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCubeFieldSubTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted Id reads parent type, then constant name, both lower case.
            Return "excel.xlcubefieldsubtype.xlcubekpiweight"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCubeFieldSubTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' When Has0Params is False, for any argument at all, the action declines.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' The value is the literal 10; changing it changes what every script reading
            ' xlCubeKPIWeight receives.
            result = IntegerType.Result(10)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
