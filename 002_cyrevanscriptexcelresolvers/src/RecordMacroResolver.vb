' Lets a script start macro recording on an Excel application value. The resolver is exported to
' MEF under the IElementResolver contract and registers one action in InitializeMetadata. That
' action's CanHandle accepts only elements whose previous result carries the application type id.
' Execute then calls RecordMacro on the wrapped object with zero, one or two parsed arguments and
' hands the application result on as its own.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' 宏记录
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RecordMacroResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' BasicCode is declared before XlmCode, the same order in which Execute reads param1 and
        ' param2, so the two must be kept in step if either list is changed.
        Dim action_application_recordmacro As action_application_recordmacro = New action_application_recordmacro(0)
        Dim param1 As ElementResolverParameter = New ElementResolverParameter("BasicCode", ObjectType.Id, False)
        action_application_recordmacro.Add(param1)
        Dim param2 As ElementResolverParameter = New ElementResolverParameter("XlmCode", ObjectType.Id, False)
        action_application_recordmacro.Add(param2)
        Me._actions.Add(action_application_recordmacro)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RecordMacro"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.recordmacro"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "recordmacro"
        End Get
    End Property

    Public Class action_application_recordmacro
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the same two type ids that the outer class reports as SubjectTypeIds and
            ' ResultTypeIds, so the action and its resolver describe the same subject and result.
            MyBase.New("application", attributes, cyrevan.script.excel.ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching is by exact type id string: a previous result of any other type, even
            ' another Excel object, makes CanHandle return False.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The branch is picked by argument count; with three or more arguments none runs,
            ' resolved is not set here and whatever accessor.result already held is returned.
            If accessor.Has0Params Then
                Dim o = accessor.prev.result.Obj
                o.RecordMacro()
                ' The previous result, not an empty value, becomes this element's result, so a
                ' following element still works on the application object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim o = accessor.prev.result.Obj
                ' Each script argument goes through ScriptUtils.ParseAccessorParam before it
                ' reaches RecordMacro, in both the one-argument and two-argument branches.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                o.RecordMacro(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim o = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                o.RecordMacro(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
