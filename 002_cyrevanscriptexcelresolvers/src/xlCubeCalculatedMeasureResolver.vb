' Resolves the constant xlCubeCalculatedMeasure, in the cube-field-subtype group, to the integer
' 5. The class is exported through MEF and adds a single Constant action. That action accepts only
' argument-free uses. When accepted, it wraps the literal in an IntegerType result, records it on
' the accessor and flags the accessor resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "xlCubeCalculatedMeasure"
<Export(GetType(IElementResolver))>
Public Class xlCubeCalculatedMeasureResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the lone action with the Constant flag.
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCubeCalculatedMeasure"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' IntegerType is written without the cyrevan.script.common prefix that sibling files
            ' use, relying on the Imports at the top of the file.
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
            ' Same id prefix as xlCubeAttribute; only the final segment differs.
            Return "excel.xlcubefieldsubtype.xlcubecalculatedmeasure"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids repeat SubjectTypeIds and ResultTypeIds and must change with
            ' them.
            MyBase.New("noparam", attributes, ExcelXlCubeFieldSubTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Yields 5, distinct from the 4 of xlCubeAttribute in the same group.
            Dim Value As Integer = 5

            res = IntegerType.Result(Value)
            accessor.result = res
            ' Flagged resolved only after the result is in place.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
#End Region
