' Lets scripts read or assign the SecondaryPlot property of an Excel chart point. The exported
' resolver registers one action without parameter descriptions. Its getters report the name and
' type ids that tie the member to a point subject and a boolean result. Execute checks the
' accessor's isSettingValue flag to decide whether to write the property or read it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SecondaryPlotResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' point.SecondaryPlot [ = bool ]
        _actions.Add(New action_point_secondaryplot(ResolverActionAttributes.none))
    End Sub

    ''' <summary>
    ''' Gets the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SecondaryPlot"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPointType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.secondaryplot"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "secondaryplot"
        End Get
    End Property

    Public Class action_point_secondaryplot
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The point subject id and boolean result id passed here repeat what SubjectTypeIds
            ' and ResultTypeIds return.
            MyBase.New("point", attributes, ExcelPointType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on whether the preceding step produced a point, judged by its
            ' type id.
            If (accessor.prev.result.TypeId = ExcelPointType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' On assignment, the BooleanVal of the accessor's value, taken through
            ' ScriptUtils.UndoubleQuotes, is written to the point. The accessor's result becomes
            ' the previous step's result, the point, not the assigned boolean.
            If (accessor.isSettingValue = True) Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.SecondaryPlot = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' When reading, the property value is wrapped by BooleanType.Result, in line with
                ' the declared boolean result type.
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.SecondaryPlot
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
