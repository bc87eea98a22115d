' Exposes a list object's ShowTableStyleFirstColumn flag to scripts for reading and assignment.
' The resolver is exported as an IElementResolver and registers one action. That action accepts a
' step only when the preceding result is typed as a list object. Execute branches on
' isSettingValue: a write assigns the converted value and keeps the list object as the result, and
' a read wraps the property value in a Boolean result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice
Imports namei = cyrevan.core.Name

''' <summary>
''' 设置或返回指定是否将表格样式中的第一列的格式应用于 ListObject 中的第一数据列的 Boolean 值。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowTableStyleFirstColumnResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single list object action is registered with attributes 0, matching the one id in
        ' SubjectTypeIds.
        Dim action_listobject = New action_listobject_showtablestylefirstcolumn(0)
        _actions.Add(action_listobject)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowTableStyleFirstColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showtablestylefirstcolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Delegates to the shared Id, so the instance and type-level identifiers cannot drift
            ' apart.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showtablestylefirstcolumn"
        End Get
    End Property

    ''' <summary>
    ''' 呈现为文字的 ShowTableStyleFirstColumn 。
    ''' </summary>
    Public Class action_listobject_showtablestylefirstcolumn
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' Any type id other than the list object id, pivot tables included, leads CanHandle to
            ' return False.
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
                ' The script value is turned into a String through BooleanVal and
                ' ScriptUtils.UndoubleQuotes before it is written to ShowTableStyleFirstColumn.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal())
                Dim xvalue = accessor.prev.result.Obj
                xvalue.ShowTableStyleFirstColumn = value
                ' Leaving the previous result in place lets an expression continue on the same
                ' list object after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xvalue = accessor.prev.result.Obj
                Dim r = xvalue.ShowTableStyleFirstColumn
                ' A read produces a Boolean-typed result, so a property value of True becomes
                ' BooleanType.Result(True).
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
