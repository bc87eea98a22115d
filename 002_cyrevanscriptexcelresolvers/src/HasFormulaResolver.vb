' Exposes the HasFormula property of an Excel range to scripts as a value that can only be read.
' The exported resolver registers one action. Its CanHandle accepts only a previous result typed
' as a range. Its Execute reads the property and wraps it with ObjectType rather than BooleanType,
' so the result type stays general.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class HasFormulaResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasFormula"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The only subject is a range. The result id declared below is ObjectType, not a
            ' Boolean type.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasformula"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasformula"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Registers a single action, which matches the one subject id declared above.
        Dim action_range_hasformula As New action_range_hasformula(0)
        _actions.Add(action_range_hasformula)
    End Sub

    Public Class action_range_hasformula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                            accessor As ElementAccessor) As Boolean
            ' Compares the previous result's TypeId with the range type id; other types are
            ' declined.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, _
                                          accessor As ElementAccessor) As Object
            ' Reads HasFormula without checking isSettingValue and wraps whatever value is
            ' returned with ObjectType.Result, which fits the ObjectType id declared as the result
            ' type.
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.HasFormula
            accessor.result = ObjectType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
