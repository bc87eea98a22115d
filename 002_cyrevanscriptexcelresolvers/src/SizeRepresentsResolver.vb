' Exposes the SizeRepresents setting of an Excel chart group for reading and writing. One action
' is registered, and it accepts a step whose previous result is a chart group. Depending on
' isSettingValue, it either assigns the unquoted script value to the property or returns the
' current setting wrapped as the XlSizeRepresents type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SizeRepresentsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()


        Dim action_chartgroup_sizerepresents = New action_chartgroup_sizerepresents(0)

        _actions.Add(action_chartgroup_sizerepresents)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SizeRepresents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Reads carry ExcelXlSizeRepresentsType's id forward rather than a plain number type.
            Return ExcelXlSizeRepresentsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sizerepresents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sizerepresents"
        End Get
    End Property


    Public Class action_chartgroup_sizerepresents
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelXlSizeRepresentsType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.prev.result.TypeId = ExcelChartGroupType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then


                ' Any value kind is taken and unquoted into a String, and the property receives
                ' that string.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim this = accessor.prev.result.Obj

                this.SizeRepresents = value

                ' After a write, the chart group itself stays the current result, so further
                ' members can be set on it in the same chain.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else


                Dim this = accessor.prev.result.Obj

                Dim result_raw = this.SizeRepresents
                ' Only the read path produces an XlSizeRepresents-typed result.
                accessor.result = ExcelXlSizeRepresentsType.Result(result_raw)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function


    End Class ' action_chartgroup_sizerepresents

End Class ' SizeRepresentsResovler
