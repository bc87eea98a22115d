' Lets scripts read or set the InterceptIsAuto flag of an Excel trendline object as a Boolean.
' InitializeMetadata registers one action that applies only when the previous step yielded a value
' with the trendline type id. That action's Execute either writes the property or reads it,
' late-bound on the underlying object. The other properties give the name, the trendline subject
' id, the Boolean result id and the excel.interceptisauto lookup id.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' Converter = InterceptIsAuto
''' Result = Boolean
''' Type ID = excel.interceptisauto
<Export(GetType(IElementResolver))> _
Public Class InterceptIsAutoResolver
    Inherits AbstractExcelResolver

#Region "Constants"
    ''' <summary>
    ''' The value 0 is given to the single action's constructor.
    ''' </summary>
    Const ATTRS_ACTION_TRENDLINE_INTERCEPTISAUTO As ResolverActionAttributes = 0
#End Region

#Region "Overrides"
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 As New action_trendline_interceptisauto(ATTRS_ACTION_TRENDLINE_INTERCEPTISAUTO)
        Me._actions.Add(Action1)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "InterceptIsAuto"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTrendlineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.interceptisauto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so both the instance and the static path report
            ' excel.interceptisauto.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "interceptisauto"
        End Get
    End Property

#End Region

    Public Class action_trendline_interceptisauto
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Acceptance rests solely on the previous result's type id matching the trendline id.
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean becomes text via CStr, for example True becomes "True". It is then
                ' run through ScriptUtils.UndoubleQuotes, so the late-bound property is assigned a
                ' string.
                Dim v = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim instance = accessor.prev.result.Obj
                instance.InterceptIsAuto = v
                ' A set returns the trendline value as the step's result rather than the new flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim instance = accessor.prev.result.Obj
                Dim resultObj = instance.InterceptIsAuto
                ' A read wraps the property value with BooleanType.Result.
                accessor.result = BooleanType.Result(resultObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
