' Exposes the pivot table's AddFields call to scripts as an element resolver named AddFields,
' published through the Export attribute under the IElementResolver contract. InitializeMetadata
' registers one action that declares four Id-typed parameters. The action's CanHandle accepts an
' access only when the previous element in the chain produced a pivot-table result. Execute then
' calls AddFields on that object with however many arguments were supplied, from zero to four. It
' wraps the return as a generic object result and marks the access resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' http://msdn.microsoft.com/en-us/library/office/ff193124(v=office.15).aspx
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class AddFieldsResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '''<method name="pivottable.addfields.?.?1">
        Dim action1 As New action_pivottable_addfields(0)
        ' The order of these Add calls must match param1 to param4 in Execute, because arguments
        ' are passed by position: RowFields is the first argument and AddToTable the fourth.
        Dim param0_0 = New ElementResolverParameter("RowFields", ObjectType.Id, False)
        action1.Add(param0_0)
        Dim param0_1 = New ElementResolverParameter("ColumnFields", ObjectType.Id, False)
        action1.Add(param0_1)
        Dim param0_2 = New ElementResolverParameter("PageFields", ObjectType.Id, False)
        action1.Add(param0_2)
        Dim param0_3 = New ElementResolverParameter("AddToTable", ObjectType.Id, False)
        action1.Add(param0_3)
        ' The action is built with attributes value 0 and appended to the inherited _actions list
        ' only after all four parameters are attached.
        _actions.Add(action1)

    End Sub



    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddFields"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is shared, so other code can refer to this resolver without an instance; TypeId
            ' returns the same value.
            Return "excel.addfields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addfields"
        End Get
    End Property

    Class action_pivottable_addfields
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Dispatch depends only on the type id of the previous element's result; the arguments are
        ''' not inspected, so an access with any number of them reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Has0Params to Has4Params checks choose the AddFields call by argument count. For
            ' example, two arguments pass only p1 and p2 and leave the later ones out. If no check
            ' matches, as with five or more arguments, no branch runs, resolved is not set, and
            ' whatever accessor.result already holds is returned.
            If accessor.Has0Params Then
                Dim ppivottable = accessor.prev.result.Obj
                Dim ret = ppivottable.AddFields()
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim ppivottable = accessor.prev.result.Obj
                ' ParseAccessorParam turns each raw script argument into the value handed to
                ' AddFields; each argument is parsed on its own.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = ppivottable.AddFields(p1)
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim ppivottable = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = ppivottable.AddFields(p1, p2)
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim ppivottable = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = ppivottable.AddFields(p1, p2, p3)
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim ppivottable = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = ppivottable.AddFields(p1, p2, p3, p4)
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
