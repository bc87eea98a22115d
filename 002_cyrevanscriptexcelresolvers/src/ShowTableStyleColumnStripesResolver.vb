' Lets scripts read or set ShowTableStyleColumnStripes on either a list object or a pivot table.
' The exported resolver registers two actions, one for each subject type, and each action claims a
' step only when the previous result has its own type id. Both actions run the same logic. When
' isSettingValue is set, the converted script value is written and the subject object remains the
' result. Otherwise the property is read and returned as a Boolean result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice
Imports namei = cyrevan.core.Name

''' <summary>
''' 获取或设置一个值，这个值指定是否将表格样式中的交替列条纹的格式应用于 ListObject。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowTableStyleColumnStripesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The list object action is added first and the pivot table action second, and both are
        ' created with attributes 0.
        Dim action_listobject = New action_listobject_showtablestylecolumnstripes(0)
        _actions.Add(action_listobject)
        Dim action_pivottable = New action_pivottable_showtablestylecolumnstripes(0)
        _actions.Add(action_pivottable)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowTableStyleColumnStripes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The result joins the list object id and the pivot table id with a single comma and
            ' no spaces, in the same order the actions are registered.
            Return ExcelListObjectType.Id & "," & ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showtablestylecolumnstripes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showtablestylecolumnstripes"
        End Get
    End Property

    ''' <summary>
    ''' 呈现为文字的 ShowTableStyleColumnStripes 。
    ''' </summary>
    Public Class action_listobject_showtablestylecolumnstripes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' A pivot table result does not match here, and the other action handles it.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As ElementContext,
                                        ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The value is produced by BooleanVal, passed through ScriptUtils.UndoubleQuotes
                ' and assigned as a String to the list object's property.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal())
                Dim xvalue = accessor.prev.result.Obj
                xvalue.ShowTableStyleColumnStripes = value
                ' Because the previous result is kept, a later step in the chain still sees the
                ' list object and not a Boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xvalue = accessor.prev.result.Obj
                Dim r = xvalue.ShowTableStyleColumnStripes
                ' A read returns the property wrapped with BooleanType, so a value of True comes
                ' back as BooleanType.Result(True).
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' 呈现为文字的 ShowTableStyleColumnStripes 。
    ''' </summary>
    Public Class action_pivottable_showtablestylecolumnstripes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only pivot table results, the counterpart of the list object check above.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As ElementContext,
                                        ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' This uses the same conversion as the list object action, so both subjects
                ' receive a value built the same way.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal())
                Dim xvalue = accessor.prev.result.Obj
                xvalue.ShowTableStyleColumnStripes = value
                ' The pivot table remains the current result after the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xvalue = accessor.prev.result.Obj
                Dim r = xvalue.ShowTableStyleColumnStripes
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
