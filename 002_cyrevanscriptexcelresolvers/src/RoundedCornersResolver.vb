' Lets a script read or set RoundedCorners on an Excel chart object. MEF discovers the resolver,
' and InitializeMetadata registers a single action. That action accepts a step whose previous
' result is a chart object and then either assigns the property through late binding or reads it.
' A set returns the chart object, and a get returns a BooleanType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.ui.components
Imports cyrevan.ui.utils

''' <summary>
''' Exported under IElementResolver for MEF discovery, and the empty constructor is what the
''' container uses to create it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RoundedCornersResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_chartobject_roundedcorners = New action_chartobject_roundedcorners(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RoundedCorners"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' BooleanType matches the result id declared by the action's base constructor call.
            Return BooleanType.Id
        End Get
    End Property

#Region "IElementResolver Interface"
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.roundedcorners"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "roundedcorners"
        End Get
    End Property
#End Region

#Region "Actions"
    Class action_chartobject_roundedcorners
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a chart object is accepted.
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The input is taken as BooleanVal and run through ScriptUtils.UndoubleQuotes into
                ' a String, which is then assigned through late binding.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                obj.RoundedCorners = value

                ' After a set the chart object remains the result, so the subject is returned
                ' rather than the flag.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim result As Object = obj.RoundedCorners

                ' The late-bound getter's value is wrapped as a BooleanType result.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

#End Region
End Class
