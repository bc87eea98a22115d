' Registers a script resolver that lets a pivot-field value call AddPageItem with an item and an
' optional clear-list argument. InitializeMetadata builds one action with two declared parameters
' and stores it in _actions, and the MEF export makes the class discoverable as an
' IElementResolver. At run time CanHandle accepts the step only when the preceding result is a
' pivot field. Execute then forwards the parsed arguments to that field's object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AddPageItemResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameter order here sets positions: Execute reads Item from param1 and ClearList from
    ''' param2.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_pivotfield_addpageitem As New action_pivotfield_addpageitem(0)

        Dim prop_Item As New ElementResolverParameter("Item", StringType.Id, False)
        action_pivotfield_addpageitem.Add(prop_Item)

        Dim prop_ClearList As New ElementResolverParameter("ClearList", ObjectType.Id, False)
        action_pivotfield_addpageitem.Add(prop_ClearList)

        Me._actions.Add(action_pivotfield_addpageitem)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddPageItem"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addpageitem"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance and type-level identifiers are the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addpageitem"
        End Get
    End Property

    Class action_pivotfield_addpageitem
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type of the previous step's result is checked here; the argument count is
            ' checked later in Execute.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Chooses the call by argument count: one argument calls AddPageItem(Item), and two
            ' also pass ClearList. With any other count no branch runs, resolved is left as it
            ' was, and the existing accessor.result is returned.
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Item = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.AddPageItem(Item)
                ' The incoming pivot-field result is passed through unchanged rather than wrapped
                ' as a new value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim Item = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ClearList = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.AddPageItem(Item, ClearList)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
