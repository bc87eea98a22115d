' Gives scripts read and write access to an axis's BaseUnitIsAuto flag through a single action
' exported with MEF as an IElementResolver. The action matches when the previous result carries
' the axis type id. Reads wrap the flag as a BooleanType result. Writes take the value's
' BooleanVal, pass it through UndoubleQuotes and assign it, then return the axis result unchanged.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class BaseUnitIsAutoResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is registered, so axis results are the only subject handled.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_axis_baseunitisauto = New action_axis_baseunitisauto(0)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BaseUnitIsAuto"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declared as BooleanType, and the read path wraps its value the same way.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.baseunitisauto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "baseunitisauto"
        End Get
    End Property

    Public Class action_axis_baseunitisauto : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests solely on the previous result's type id matching the axis type.
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' Unlike the sibling resolvers, which read AnyVal, this takes BooleanVal from the
                ' script value before the UndoubleQuotes call. The string result is what gets
                ' assigned to the property.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim container = accessor.prev.result.Obj
                container.BaseUnitIsAuto = v
                ' Returning the previous result keeps a chained expression on the same axis after
                ' the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BaseUnitIsAuto
                ' The flag is wrapped as a BooleanType result so later steps treat it as a
                ' boolean.
                accessor.result = BooleanType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
