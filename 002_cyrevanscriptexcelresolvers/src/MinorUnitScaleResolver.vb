' Lets scripts read and assign MinorUnitScale on an Excel chart axis. The MEF Export attribute
' publishes the class as an IElementResolver, and it registers one action with the axis type as
' subject and ExcelXlTimeUnitType as result. Execute branches on accessor.isSettingValue. An
' assignment converts the script value to text, writes it to the wrapped axis and returns the axis
' as the result. A read wraps the current value as an ExcelXlTimeUnitType result, so the next step
' sees that type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MinorUnitScaleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action's constructor uses the same subject and result ids as SubjectTypeIds
        ' and ResultTypeIds.
        Dim action = New action_axis_minorunitscale(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MinorUnitScale"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTimeUnitType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.minorunitscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "minorunitscale"
        End Get
    End Property


    Public Class action_axis_minorunitscale
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelXlTimeUnitType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides; scope and context are unused.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' for assign value to a member, ex: workbook.title = "test"
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))

                ' The value comes through AnyVal, becomes a string via CStr and passes through
                ' UndoubleQuotes; the axis is given that string rather than a typed time unit
                ' value.
                accessor.prev.result.Obj.MinorUnitScale = val
                ' After an assignment the axis stays the result, so a script keeps working on the
                ' receiver.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim res = (accessor.prev.result.Obj).MinorUnitScale
                ' Reads are typed as ExcelXlTimeUnitType, matching ResultTypeIds, so a following
                ' step can match on that id.
                accessor.result = ExcelXlTimeUnitType.Result(res)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class
End Class
