' Exposes a read/write DragToColumn boolean to scripts on both Excel cube fields and pivot fields.
' InitializeMetadata registers two parameterless actions, one per subject type, and SubjectTypeIds
' joins the two type ids with a comma. Each action's CanHandle compares the previous result's type
' id with its own. Its Execute then assigns the supplied value when accessor.isSettingValue is
' set, or otherwise reads the property and wraps it as a boolean.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))> _
    Public Class DragToColumnResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Neither action declares parameters: a set takes its value from accessor.value, and a get
        ' needs no input.
        Dim action As New action_cubefield_dragtocolumn(False)


        _actions.Add(action)


        Dim action1 As New action_pivotfield_dragtocolumn(False)


        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "DragToColumn"
        End Get
    End Property

    'Returns the subject type of the resolver.
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The string is built as the cube-field id, a comma, then the pivot-field id, so ids c
            ' and p give "c,p".
            Dim result = ExcelCubeFieldType.Id
            result = result + "," + ExcelPivotFieldType.Id

            Return result
        End Get
    End Property

    'Returns the result type of the resolver.
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    '''<Summary>
    ''' Gets a value that identify this resolver
    '''</Summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dragtocolumn"
        End Get
    End Property

    'Gets the type info of this resolver
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dragtocolumn"
        End Get
    End Property


    Public Class action_cubefield_dragtocolumn
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, BooleanType.Id)
        End Sub


        'Detects if the action can handle the type of subject on the 
        'given scope and context with the parameters provided
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only results tagged with the cube-field type id are accepted; pivot fields are
            ' handled by the second action.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is accessor.value.BooleanVal passed through
                ' ScriptUtils.UndoubleQuotes, written directly to the subject's DragToColumn.
                Dim str = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim xsubject = accessor.prev.result.Obj
                xsubject.DragToColumn = str
                ' A set yields the subject itself as the result, so the assignment evaluates to
                ' the cube field rather than the boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xsubject = accessor.prev.result.Obj
                Dim result_obj = xsubject.DragToColumn
                ' A get wraps the current DragToColumn value with BooleanType.Result, matching the
                ' resolver's declared result type.
                accessor.result = BooleanType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_pivotfield_dragtocolumn
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub


        'Detects if the action can handle the type of subject on the 
        'given scope and context with the parameters provided
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only pivot-field subjects are accepted; the body below mirrors the cube-field action
            ' line for line.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim str = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim xsubject = accessor.prev.result.Obj
                xsubject.DragToColumn = str
                ' As in the cube-field action, a set returns the previous result unchanged, which
                ' here is the pivot field.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xsubject = accessor.prev.result.Obj
                Dim result_obj = xsubject.DragToColumn
                accessor.result = BooleanType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
