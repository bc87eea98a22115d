' Provides script-level "Add" actions for five Excel collections: query tables, recent files,
' scenarios, series collections and server viewable items. Each action first checks in CanHandle
' that the previous accessor in the chain produced the matching collection wrapper. Its Execute
' then takes the wrapped collection from that previous result and runs each raw parameter through
' ScriptUtils.ParseAccessorParam. It calls Add with those values and wraps the return value with
' the item type's Result. The wrapped result is stored on the accessor, which is flagged as
' resolved so the next accessor in the chain can build on it.
Imports cyrevan.script.common

#Region "AddResolver(new)"

Partial Public Class AddResolver
    Inherits AbstractExcelResolver


    ' QueryTables.Add
    ' QueryTables.Add(Connection, Destination)
    Public Class action_querytables_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base receives the action name, the type id of the collection this action works on,
        ''' and the type id that Execute wraps its result as, in that order; the last two must stay
        ''' in step with CanHandle and Execute below.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytables", attributes, ExcelQueryTablesType.Id, ExcelQueryTableType.Id)
        End Sub

        ''' <summary>
        ''' Only the type of the preceding result is checked, not the argument count, so a call with
        ''' an unsupported number of arguments still passes here and is then left unresolved by
        ''' Execute.
        ''' </summary>
        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTablesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only the two- and three-argument forms are handled; any other count skips both
            ' branches, leaving accessor.result as it was and resolved unset, and that prior value
            ' is what gets returned.
            If accessor.Has2Params Then
                Dim instance = accessor.prev.result.Obj
                ' Arguments are converted with ParseAccessorParam before the call, so Add receives
                ' parsed values rather than the raw accessor parameters.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim r = instance.Add(param1, param2)
                ' Wrapping as the query table type lets a following accessor in the chain match on
                ' ExcelQueryTableType.Id, and setting resolved marks this step as done.
                accessor.result = ExcelQueryTableType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The third argument is passed positionally, so its meaning is whatever the
                ' collection's Add takes in third place.
                Dim r = instance.Add(param1, param2, param3)
                accessor.result = ExcelQueryTableType.Result(r)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ' RecentFiles.Add
    '   Function Add(ByVal Name As String, Optional ByVal LocalOnly As Boolean = False, Optional ByVal pinned As Boolean = False) As Microsoft.Office.Interop.Excel.RecentFile
    Public Class action_recentfiles_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("recentfiles", attributes, ExcelRecentFilesType.Id, ExcelRecentFileType.Id)
        End Sub

        ''' <summary>
        ''' The match is made on the previous result's type id alone, just as for query tables.
        ''' </summary>
        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRecentFilesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no arity check here: only param1 is read and passed, so any further script
            ' arguments are ignored and LocalOnly and pinned always take the collection's
            ' defaults.
            Dim instance = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r = instance.Add(param1)
            ' The new entry is wrapped as a recent file so later accessors can operate on it by
            ' type id.
            accessor.result = ExcelRecentFileType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ' Scenarios.Add
    '   Function Add(ByVal Name As String, ByVal ChangingCells As Object, Optional ByVal Values As Object = Nothing, Optional ByVal Comment As String = "", Optional ByVal Locked As Boolean = True, Optional ByVal Hidden As Boolean = False) As Microsoft.Office.Interop.Excel.Scenario
    Public Class action_scenarios_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenarios", attributes, ExcelScenariosType.Id, ExcelScenarioType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenariosType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Forms with two to six arguments are handled, matching the signature above in which Name
        ''' and ChangingCells are required; a one-argument call fits no branch and returns
        ''' accessor.result unresolved.
        ''' </summary>
        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has2Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim r = instance.Add(param1, param2)
                accessor.result = ExcelScenarioType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim r = instance.Add(param1, param2, param3)
                accessor.result = ExcelScenarioType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' For example, a script call with four arguments reaches this branch and becomes
                ' Add(Name, ChangingCells, Values, Comment), so Locked and Hidden keep their
                ' defaults.
                Dim r = instance.Add(param1, param2, param3, param4)
                accessor.result = ExcelScenarioType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim r = instance.Add(param1, param2, param3, param4, param5)
                accessor.result = ExcelScenarioType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' All six arguments are passed here, which covers every parameter in the signature
                ' above.
                Dim r = instance.Add(param1, param2, param3, param4, param5, param6)
                accessor.result = ExcelScenarioType.Result(r)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ' SeriesCollection.Add
    '   Function Add(ByVal Source As Object, Optional ByVal rowcol As Object = Nothing, Optional ByVal SeriesLabels As Object = Nothing, Optional ByVal CategoryLabels As Object = Nothing, Optional ByVal Replace As Object = Nothing) As Microsoft.Office.Interop.Excel.Series
    Public Class action_seriescollection_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, ExcelSeriesType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' One to five arguments are accepted, covering Source alone up to Replace; the
        ''' one-argument form is tested last, after the longer forms, and any count outside one to
        ''' five leaves the accessor unresolved.
        ''' </summary>
        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has2Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim r = instance.Add(param1, param2)
                accessor.result = ExcelSeriesType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim r = instance.Add(param1, param2, param3)
                accessor.result = ExcelSeriesType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim r = instance.Add(param1, param2, param3, param4)
                accessor.result = ExcelSeriesType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim r = instance.Add(param1, param2, param3, param4, param5)
                accessor.result = ExcelSeriesType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With one argument, only Source is given and rowcol, SeriesLabels, CategoryLabels
                ' and Replace are left to the collection's defaults.
                Dim r = instance.Add(param1)
                accessor.result = ExcelSeriesType.Result(r)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ' ServerViewableItems.Add
    Public Class action_serverviewableitems_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result is registered as the generic object type rather than a specific Excel
            ' item type, so later accessors cannot select an action by a server-viewable-item type
            ' id.
            MyBase.New("serverviewableitems", attributes, ExcelServerViewableItemsType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelServerViewableItemsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' As with recent files, only param1 is read whatever the argument count, and the return
        ''' value of Add is wrapped as a plain object.
        ''' </summary>
        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim instance = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r = instance.Add(param1)
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region
