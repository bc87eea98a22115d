' Lets scripts read or set whether a chart trendline shows its R-squared value, as a Boolean. A
' single nested action is registered in InitializeMetadata and becomes active when the preceding
' element resolved to a trendline. Execute branches on whether the accessor is assigning: on
' assignment it writes the flag and keeps the trendline as the result, and otherwise it returns
' the flag. The descriptive properties name the trendline type as the subject and Boolean as the
' result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Trendline.DisplayRSquared
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayRSquaredResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                     TRENDLINE                                      '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_trendline_displayrsquared = New action_trendline_displayrsquared(0)
        _actions.Add(action_trendline_displayrsquared)
    End Sub

    Public Class action_trendline_displayrsquared
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Element name "trendline". Subject ExcelTrendlineType, result BooleanType.
            MyBase.New("trendline", attributes, excel.ExcelTrendlineType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for a previous result typed as a trendline. Every other subject
            ' type falls through to False.
            If accessor.prev.result.TypeId = excel.ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned Boolean is first passed through ScriptUtils.UndoubleQuotes. It is
                ' then set on the trendline object from the previous step.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim trendline = accessor.prev.result.Obj
                trendline.DisplayRSquared = value
                ' Handing back the trendline result lets a following step keep working on the same
                ' trendline after the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim trendline = accessor.prev.result.Obj
                Dim value = trendline.DisplayRSquared
                ' The read value is wrapped by BooleanType.Result, giving the step a Boolean type
                ' id.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayRSquared"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The trendline type is the single accepted subject.
            Return ExcelTrendlineType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displayrsquared"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayrsquared"
        End Get
    End Property
End Class
