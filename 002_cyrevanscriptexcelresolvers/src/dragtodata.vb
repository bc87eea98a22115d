' Gives scripts get and set access to the DragToData boolean of Excel cube fields and pivot
' fields. Two parameterless nested actions are registered, one for each subject type.
' SubjectTypeIds reports both type ids in a single comma-joined string. An action's CanHandle
' accepts an accessor only when the previous result carries that action's type id. A set then
' writes accessor.value to the subject and returns the subject, and a get reads the property and
' returns it wrapped as a boolean.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))> _
    Public Class DragToDataResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Neither action declares parameters, because the value for a set travels on
        ' accessor.value and not in the parameter slots.
        Dim action As New action_cubefield_dragtodata(False)


        _actions.Add(action)


        Dim action1 As New action_pivotfield_dragtodata(False)


        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "DragToData"
        End Get
    End Property

    'Returns the subject type of the resolver.
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Concatenation puts the cube field first, then the pivot field: ids c and p give
            ' "c,p", the same order in which the actions are registered.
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
            Return "excel.dragtodata"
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
            Return "dragtodata"
        End Get
    End Property


    Public Class action_cubefield_dragtodata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, BooleanType.Id)
        End Sub


        'Detects if the action can handle the type of subject on the 
        'given scope and context with the parameters provided
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id on the previous step's result is compared; scope, context and the
            ' resolver argument play no part.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue picks exactly one branch per call, either assignment or read.
            If accessor.isSettingValue Then
                Dim str = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim xsubject = accessor.prev.result.Obj
                xsubject.DragToData = str
                ' On a set the accessor's result becomes the previous result, so the expression
                ' evaluates to the cube field itself.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xsubject = accessor.prev.result.Obj
                Dim result_obj = xsubject.DragToData
                ' On a get the property value is wrapped by BooleanType.Result, consistent with
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_pivotfield_dragtodata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub


        'Detects if the action can handle the type of subject on the 
        'given scope and context with the parameters provided
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only pivot-field subjects are accepted; the Execute that follows is identical to the
            ' cube-field version.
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
                ' The value written is accessor.value.BooleanVal after ScriptUtils.UndoubleQuotes,
                ' assigned without further conversion.
                xsubject.DragToData = str
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xsubject = accessor.prev.result.Obj
                Dim result_obj = xsubject.DragToData
                accessor.result = BooleanType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
