' Lets scripts read and assign the CalcFor setting on two kinds of object: above-average objects
' and top-10 objects. Each kind gets its own action, and InitializeMetadata registers both. Each
' CanHandle accepts only its own subject type id, so at most one of the two matches a given step.
' Both Execute methods have the same shape: assignment writes the value and passes the subject on,
' while reading wraps the value as an XlCalcFor result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalcForResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_aboveaverage_calcfor = New action_aboveaverage_calcfor(Nothing)
        _actions.Add(action_aboveaverage_calcfor)

        Dim action_top10_calcfor = New action_top10_calcfor(Nothing)
        _actions.Add(action_top10_calcfor)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalcFor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of subjects, one per registered action; with the two ids it yields
            ' "<aboveaverage id>,<top10 id>".
            Return ExcelAboveAverageType.Id + "," + ExcelTop10Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCalcForType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calcfor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calcfor"
        End Get
    End Property
    ''' <summary>
    ''' Handles CalcFor when the previous step produced an above-average object; it is registered
    ''' with Nothing for its attributes.
    ''' </summary>
    Public Class action_aboveaverage_calcfor
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ExcelXlCalcForType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is read here rather than a typed accessor such as IntegerVal or
                ' BooleanVal, so this code chooses no conversion before the value reaches CalcFor.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.CalcFor = value
                ' Returning the subject rather than the new value keeps chained access on the
                ' above-average object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim [object] = accessor.prev.result.Obj
                Dim calcFor = [object].CalcFor
                accessor.result = ExcelXlCalcForType.Result(calcFor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same logic as the above-average action but keyed to top-10 subjects; a change to one Execute
    ''' usually needs the same change in the other.
    ''' </summary>
    Public Class action_top10_calcfor
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelXlCalcForType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.CalcFor = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Reading wraps whatever CalcFor holds as an XlCalcFor result, so later steps see
                ' it under that type id.
                Dim [object] = accessor.prev.result.Obj
                Dim calcFor = [object].CalcFor
                accessor.result = ExcelXlCalcForType.Result(calcFor)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
