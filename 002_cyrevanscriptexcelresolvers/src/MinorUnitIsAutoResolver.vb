' Lets scripts read and assign MinorUnitIsAuto on an Excel chart axis. The MEF Export attribute
' publishes the class as an IElementResolver, and it registers one action whose subject is the
' axis type and whose result is the Boolean type. Execute branches on accessor.isSettingValue. An
' assignment turns the script's Boolean into text, writes it to the wrapped axis and returns the
' axis as the step's result. A read wraps the current value in a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MinorUnitIsAutoResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only this one action is registered; its constructor repeats ExcelAxisType.Id and
        ' BooleanType.Id from the properties below.
        Dim action = New action_axis_minorunitisauto(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MinorUnitIsAuto"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.minorunitisauto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "minorunitisauto"
        End Get
    End Property


    Public Class action_axis_minorunitisauto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any axis result is accepted, judged solely by its type id.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' for assign value to a member, ex: workbook.title = "test"
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))

                ' CStr produces VB's text for the Boolean, for example False becomes "False"; that
                ' string, after UndoubleQuotes, is assigned to the axis.
                accessor.prev.result.Obj.MinorUnitIsAuto = val
                ' The receiver, not the assigned value, is kept as the result, so later chain
                ' steps still act on the axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim res = (accessor.prev.result.Obj).MinorUnitIsAuto
                ' BooleanType.Result wraps the property value, in line with ResultTypeIds.
                accessor.result = BooleanType.Result(res)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class
End Class
