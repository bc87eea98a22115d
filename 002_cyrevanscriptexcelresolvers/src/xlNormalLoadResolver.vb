' Resolves the constant xlNormalLoad, in the corrupt-load group, to the integer 0, alongside
' xlRepairFile (1) and xlExtractData (2). The class is exported through MEF and adds one Constant
' action. That action accepts only argument-free uses. When accepted, it wraps the literal in an
' IntegerType result, stores it on the accessor and marks the accessor resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class xlNormalLoadResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the only action, flagged Constant.
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNormalLoad"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the corrupt-load subject type with xlRepairFile and xlExtractData, so all
            ' three are resolved within the XlCorruptLoad group.
            Return ExcelXlCorruptLoadType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is excel.xlcorruptload plus the lowercased name.
            Return "excel.xlcorruptload.xlnormalload"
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
            MyBase.New("noparam", attributes, ExcelXlCorruptLoadType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only accessor.Has0Params lets the action run.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Yields 0, the lowest value in the corrupt-load group.
            Dim Value As Integer = 0

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            ' The result is stored first, then the accessor is flagged resolved, and the stored
            ' object is returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
