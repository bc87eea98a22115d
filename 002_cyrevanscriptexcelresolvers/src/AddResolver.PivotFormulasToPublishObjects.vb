' Implements script "add" actions for pivot formula, pivot item, pivot table and publish object
' collections. Each action takes the collection held in the previous accessor's result and parses
' the accessor's parameters with ScriptUtils.ParseAccessorParam. It passes them in order to that
' object's late-bound Add method, wraps the returned object in a typed result and marks the
' accessor resolved. Each CanHandle shown accepts only a previous result whose type id matches the
' collection its Execute reads from prev.result.Obj. A parameter count that no branch matches
' leaves accessor.result and resolved as they were.
Imports cyrevan.script.common

Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_pivotformulas_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' Picks the Add overload by parameter count: one parameter calls Add(formula), two call
        ''' Add(formula, arg). Any other count runs no branch, so nothing is added and the existing
        ''' accessor.result is returned with resolved unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                ' The receiver comes from the preceding accessor in the chain and is typed Object,
                ' so Add below is bound at run time; a missing member or an unsuitable argument
                ' shows up as a run-time exception, not a compile error.
                Dim formulas As Object = accessor.prev.result.Obj
                ' Script parameters arrive in raw form; ParseAccessorParam turns each one into the
                ' value handed to Add.
                Dim formula As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim result As Object = formulas.Add(formula)
                ' Wrapping the new object in ExcelPivotFormulaType gives it that type's id, so any
                ' action that tests prev.result.TypeId, as the CanHandle methods here do, can
                ' recognise it.
                accessor.result = ExcelPivotFormulaType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim formulas As Object = accessor.prev.result.Obj
                Dim formula As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                Dim result As Object = formulas.Add(formula, arg)
                accessor.result = ExcelPivotFormulaType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Adds one parsed value to a pivot items collection and, unlike the other actions here, yields
    ''' no value: its result is always an EmptyType.
    ''' </summary>
    Public Class action_pivotitems_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two type ids match what this class uses elsewhere: CanHandle tests for the pivot
            ' items id, and Execute wraps its result as an EmptyType.
            MyBase.New("pivotitems", attributes, ExcelPivotItemsType.Id, EmptyType.Id)
        End Sub

        ' check handle
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = ExcelPivotItemsType.Id)
        End Function

        ' handle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does not branch on parameter count: it always parses param1 alone and passes
            ' it as Add's only argument.
            Dim items As Object = accessor.prev.result.Obj
            Dim rng As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Call discards any value Add returns, which fits the EmptyType result set next.
            Call items.Add(rng)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivottables_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids match this class's own checks: CanHandle tests for the pivot tables id, and
            ' Execute wraps Add's return value as a pivot table.
            MyBase.New("pivottables", attributes, ExcelPivotTablesType.Id, ExcelPivotTableType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = ExcelPivotTablesType.Id)
        End Function

        ''' <summary>
        ''' Accepts two to five parameters, each count a longer prefix of the positional list
        ''' sourceData, tableDestination, tableName, readData, defaultVersion. For example, three
        ''' script parameters reach Add as (sourceData, tableDestination, tableName), and the new
        ''' table comes back as an ExcelPivotTableType result. With one parameter, or more than
        ''' five, no branch runs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has2Params Then
                ' Each branch re-reads the collection and re-parses the leading parameters it
                ' shares with the other branches, so a change to how one parameter is handled has
                ' to be repeated in every branch.
                Dim pivottables As Object = accessor.prev.result.Obj
                Dim sourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim tableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                Dim result As Object = pivottables.Add(sourceData, tableDestination)
                accessor.result = ExcelPivotTableType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim pivottables As Object = accessor.prev.result.Obj
                Dim sourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim tableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim tableName As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                Dim result As Object = pivottables.Add(sourceData, tableDestination, tableName)
                accessor.result = ExcelPivotTableType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim pivottables As Object = accessor.prev.result.Obj
                Dim sourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim tableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim tableName As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim readData As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                Dim result As Object = pivottables.Add(sourceData, tableDestination, tableName, readData)
                accessor.result = ExcelPivotTableType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim pivottables As Object = accessor.prev.result.Obj
                Dim sourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim tableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim tableName As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim readData As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim defaultVersion As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

                Dim result As Object = pivottables.Add(sourceData, tableDestination, tableName, readData, defaultVersion)
                accessor.result = ExcelPivotTableType.Result(result)
                accessor.resolved = True
            End If
            ' If no branch ran, this returns whatever accessor.result held before Execute was
            ' called.
            Return accessor.result
        End Function
    End Class

    Public Class action_publishobjects_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids match this class's own checks: CanHandle tests for the publish objects id,
            ' and Execute wraps Add's return value as a single publish object.
            MyBase.New("publishobjects", attributes, ExcelPublishObjectsType.Id, ExcelPublishObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = ExcelPublishObjectsType.Id)
        End Function

        ''' <summary>
        ''' Accepts two to seven parameters. From three parameters up, each count extends the list
        ''' fileName, rangeAddress, sheet, name, sheetName, publishDateAndTime, isRichText by one
        ''' value. The two-parameter form passes fileName and then the value named sheet, so sheet
        ''' sits in the second position, where the longer forms pass rangeAddress.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has2Params Then
                Dim publishobjects As Object = accessor.prev.result.Obj
                Dim fileName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim sheet As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' Arguments are bound by position, not by local name, so the second parsed value
                ' goes to Add's second parameter.
                Dim result As Object = publishobjects.Add(fileName, sheet)
                accessor.result = ExcelPublishObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim publishobjects As Object = accessor.prev.result.Obj
                Dim fileName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim rangeAddress As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim sheet As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' Three parameters map one to one onto (fileName, rangeAddress, sheet); every
                ' longer form keeps this prefix and appends one value at a time.
                Dim result As Object = publishobjects.Add(fileName, rangeAddress, sheet)
                accessor.result = ExcelPublishObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim publishobjects As Object = accessor.prev.result.Obj
                Dim fileName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim rangeAddress As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim sheet As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim name As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                Dim result As Object = publishobjects.Add(fileName, rangeAddress, sheet, name)
                accessor.result = ExcelPublishObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim publishobjects As Object = accessor.prev.result.Obj
                Dim fileName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim rangeAddress As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim sheet As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim name As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim sheetName As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

                Dim result As Object = publishobjects.Add(fileName, rangeAddress, sheet, name, sheetName)
                accessor.result = ExcelPublishObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim publishobjects As Object = accessor.prev.result.Obj
                Dim fileName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim rangeAddress As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim sheet As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim name As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim sheetName As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim publishDateAndTime As Object = ScriptUtils.ParseAccessorParam(accessor.param6)

                Dim result As Object = publishobjects.Add(fileName, rangeAddress, sheet, name, sheetName, publishDateAndTime)
                accessor.result = ExcelPublishObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim publishobjects As Object = accessor.prev.result.Obj
                Dim fileName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim rangeAddress As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim sheet As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim name As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim sheetName As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim publishDateAndTime As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim isRichText As Object = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' Seven is the longest form handled; eight or more parameters match no branch and
                ' leave the accessor unchanged.
                Dim result As Object = publishobjects.Add(fileName, rangeAddress, sheet, name, sheetName, publishDateAndTime, isRichText)
                accessor.result = ExcelPublishObjectType.Result(result)
                accessor.resolved = True
            End If
            ' As in the other actions, an unmatched parameter count returns the prior
            ' accessor.result without calling Add.
            Return accessor.result
        End Function
    End Class
End Class
