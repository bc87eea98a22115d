' Exposes an axis's BaseUnit property to scripts through one nested action, exported with MEF as
' an IElementResolver. The action takes over only when the previous result's type id is the axis
' type. Reads return the property wrapped as an ExcelXlTimeUnitType result, so later steps see a
' time-unit value. Writes store the unquoted script value and return the axis result itself.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class BaseUnitResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' The single registered action limits this resolver to axis subjects.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_axis_baseunit = New action_axis_baseunit(0)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BaseUnit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared result type is ExcelXlTimeUnitType, which is also the type the read path wraps
    ''' its value in.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTimeUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.baseunit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "baseunit"
        End Get
    End Property

    Public Class action_axis_baseunit : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelXlTimeUnitType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching depends only on the previous step's result type id.
            If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The script value is passed through UndoubleQuotes and assigned as a string. The axis
            ' result is handed back so that chained access stays on the same axis.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BaseUnit = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BaseUnit
                ' The raw BaseUnit value is wrapped as ExcelXlTimeUnitType, so the next step can
                ' match on that type id.
                accessor.result = ExcelXlTimeUnitType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
