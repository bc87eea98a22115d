' Maps the Validation property of an Excel range result to a script value of the Excel validation
' type. MEF exports the class as an IElementResolver, and InitializeMetadata registers one nested
' action. That action handles an element only when the previous result is a range. It then reads
' the property from the wrapped range and returns the wrapped validation object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ValidationResolver
    Inherits AbstractExcelResolver

    Public Class action_range_validation
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The range and validation type ids here must stay consistent with SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("range", attributes _
                       , ExcelRangeType.Id _
                       , ExcelValidationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute ignores accessor.isSettingValue, so this action only ever reads the
            ' property.
            Dim target = accessor.prev.result.Obj
            Dim v = target.Validation

            ' The value is wrapped with ExcelValidationType.Result rather than as a plain object,
            ' matching ResultTypeIds.
            accessor.result = ExcelValidationType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Validation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelValidationType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the inherited Id, and TypeId returns this same string.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.validation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "validation"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_range_validation(0)
        _actions.Add(a1)
    End Sub

End Class
