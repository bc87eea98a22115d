' Exposes the workbook-collection method OpenDatabase to the script engine as the element
' "OpenDatabase" with type id "excel.opendatabase". InitializeMetadata builds one action that
' accepts a workbooks value and declares up to five parameters for it. When a script applies the
' element, CanHandle checks that the previous accessor produced a workbooks value. Execute then
' forwards between one and five parsed arguments to a late-bound OpenDatabase call and wraps the
' returned object as a workbook, so later elements in the chain can act on it.
Imports System.Diagnostics.Contracts
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container find this class as an IElementResolver
''' without any explicit registration.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class OpenDatabaseResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The parameters are added in the same order in which Execute passes param1 to param5, so a
    ''' call with two arguments fills Filename and then CommandText.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' 把定义好的Actions加入到meta中
        Dim action_2 As New action_workbooks_opendatabase(Nothing)

        ' Only Filename is declared as a string. The other four are declared as ObjectType, so any
        ' script value can be supplied for them.
        Dim param As IElementResolverParameter = New ElementResolverParameter("Filename", StringType.Id, False)
        action_2.Add(param)

        param = New ElementResolverParameter("CommandText", ObjectType.Id, False)
        action_2.Add(param)

        param = New ElementResolverParameter("CommandType", ObjectType.Id, False)
        action_2.Add(param)

        param = New ElementResolverParameter("BackgroundQuery", ObjectType.Id, False)
        action_2.Add(param)

        param = New ElementResolverParameter("ImportDataAs", ObjectType.Id, False)
        action_2.Add(param)

        ' The action is reachable only after it is added to _actions; building it alone does not
        ' register it.
        Me._actions.Add(action_2)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OpenDatabase"
        End Get
    End Property

    ''' <summary>
    ''' The subject is the workbooks collection and the result is a single workbook, which matches
    ''' the input and output type ids that the action passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbooksType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets other code refer to this resolver without creating an instance; TypeId
    ''' returns the same string for each instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.opendatabase"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return OpenDatabaseResolver.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "opendatabase"
        End Get
    End Property

    '-----------------------------------------------
    ' Actions
    '-----------------------------------------------
    Public Class action_workbooks_opendatabase
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the label "workbooks" together with the input type id
            ' and the output type id.
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, ExcelWorkbookType.Id)

        End Sub

        ''' <summary>
        ''' The action accepts only a chain whose previous accessor's result carries the workbooks
        ''' type id. It reads accessor.prev directly, so it expects a preceding element to exist.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then
                Return True

            End If
            Return False
        End Function

        ''' <summary>
        ''' The Has1Params to Has5Params checks are tested in order, and only the first branch that
        ''' matches runs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim object1 As Object = accessor.prev.result.Obj

                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' object1 is typed as Object, so OpenDatabase is bound at run time on whatever
                ' object the previous result holds.
                Dim result = object1.OpenDatabase(p1)
                ' Wrapping the return value with ExcelWorkbookType.Result gives the next element a
                ' result whose TypeId it can test in its own CanHandle.
                accessor.result = ExcelWorkbookType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim object1 As Object = accessor.prev.result.Obj

                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = object1.OpenDatabase(p1, p2)
                accessor.result = ExcelWorkbookType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                Dim object1 As Object = accessor.prev.result.Obj

                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = object1.OpenDatabase(p1, p2, p3)
                accessor.result = ExcelWorkbookType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has4Params Then
                Dim object1 As Object = accessor.prev.result.Obj

                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim result = object1.OpenDatabase(p1, p2, p3, p4)
                accessor.result = ExcelWorkbookType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has5Params Then
                Dim object1 As Object = accessor.prev.result.Obj

                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim result = object1.OpenDatabase(p1, p2, p3, p4, p5)
                accessor.result = ExcelWorkbookType.Result(result)
                accessor.resolved = True
            End If
            ' When no branch matched, this returns whatever accessor.result held before the call.
            Return accessor.result
        End Function

    End Class

End Class
