' Lets scripts read and assign MinimumScaleIsAuto on an Excel chart axis. The MEF Export attribute
' publishes the class as an IElementResolver, and it registers one action with the axis type as
' subject and the Boolean type as result. Execute picks a branch from accessor.isSettingValue. An
' assignment converts the script's Boolean to text, writes it to the wrapped axis and returns the
' axis so the step's result stays the receiver. A read wraps the current value as a Boolean
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MinimumScaleIsAutoResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action passes ExcelAxisType.Id and BooleanType.Id, the same ids the outer
        ' properties report.
        Dim action = New action_axis_minimumscaleisauto(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MinimumScaleIsAuto"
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
            Return "excel.minimumscaleisauto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "minimumscaleisauto"
        End Get
    End Property


    Public Class action_axis_minimumscaleisauto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any result carrying the axis type id is accepted; scope and context are ignored.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' for assign value to a member, ex: workbook.title = "test"
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))

                ' CStr gives the Boolean's text form, so True becomes "True" and False becomes
                ' "False"; that string, after UndoubleQuotes, is what the axis receives.
                accessor.prev.result.Obj.MinimumScaleIsAuto = val
                ' After an assignment the axis stays the result, so a script continues on the
                ' receiver rather than the value.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim res = (accessor.prev.result.Obj).MinimumScaleIsAuto
                ' BooleanType.Result wraps whatever the property returns, matching ResultTypeIds.
                accessor.result = BooleanType.Result(res)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class
End Class
