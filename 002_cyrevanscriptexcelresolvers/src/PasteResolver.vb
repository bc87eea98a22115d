' Exposes a Paste verb to scripts for Excel charts, floors, points, series, series collections,
' walls and worksheets, all through one resolver that MEF exports. InitializeMetadata registers
' one nested action per subject type and attaches descriptors for the optional arguments that the
' chart, series-collection and worksheet actions accept. When a script applies the verb, each
' action's CanHandle compares the type id of the previous accessor's result with its own subject
' type. Execute then calls Paste on that previous result's underlying object. Finally it stores
' the outcome in accessor.result, sets accessor.resolved and returns the same result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute lets MEF composition discover this class through the IElementResolver
''' contract without any direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PasteResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions collection with seven actions, one for each type listed in
    ''' SubjectTypeIds; every action is built with Nothing as its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        With _actions
            Dim chartPaste As New action_chart_paste(Nothing)
            ' The chart action documents one optional argument, and its Execute reads it from
            ' param1.
            chartPaste.Add(New ElementResolverParameter("Type", ObjectType.Id, False))
            .Add(chartPaste)
            .Add(New action_floor_paste(Nothing))
            .Add(New action_point_paste(Nothing))
            .Add(New action_series_paste(Nothing))
            Dim seriesCollectionPaste As New action_seriescollection_paste(Nothing)
            ' These five descriptors follow the positional order in which
            ' action_seriescollection_paste passes arguments to Paste, so adding or reordering one
            ' here must be matched in that Execute.
            seriesCollectionPaste.Add(New ElementResolverParameter("Rowcol", ExcelXlRowColType.Id, False))
            seriesCollectionPaste.Add(New ElementResolverParameter("SeriesLabels", ObjectType.Id, False))
            seriesCollectionPaste.Add(New ElementResolverParameter("CategoryLabels", ObjectType.Id, False))
            seriesCollectionPaste.Add(New ElementResolverParameter("Replace", ObjectType.Id, False))
            seriesCollectionPaste.Add(New ElementResolverParameter("NewSeries", ObjectType.Id, False))
            .Add(seriesCollectionPaste)
            .Add(New action_walls_paste(Nothing))
            Dim worksheetPaste As New action_worksheet_paste(Nothing)
            ' Destination and Link are read from param1 and param2 in
            ' action_worksheet_paste.Execute, in this order.
            worksheetPaste.Add(New ElementResolverParameter("Destination", ObjectType.Id, False))
            worksheetPaste.Add(New ElementResolverParameter("Link", ObjectType.Id, False))
            .Add(worksheetPaste)
        End With
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Paste"
        End Get
    End Property

    ''' <summary>
    ''' Joins the seven subject type ids with commas, in the same order in which the actions are
    ''' registered, giving a single string of the form chartId,floorId,...,worksheetId.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id + "," + ExcelFloorType.Id + "," + ExcelPointType.Id + "," + _
                ExcelSeriesType.Id + "," + ExcelSeriesCollectionType.Id + "," + ExcelWallsType.Id + "," _
                + ExcelWorksheetType.Id
        End Get
    End Property

    ''' <summary>
    ''' The resolver as a whole advertises only the generic object type, although several actions
    ''' declare EmptyType as their own result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.paste"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so an instance and the class report the same "excel.paste"
    ''' identifier.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "paste"
        End Get
    End Property

    ''' <summary>
    ''' Handles Paste on a chart, with either no arguments or one argument.
    ''' </summary>
    Public Class action_chart_paste
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, the attributes, the subject type id
            ' and the result type id, in that order.
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only the type id of the previous accessor's result decides whether the action
            ' applies; the parameter count is not checked here.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' With no parameters, Paste is called with no arguments. With one parameter, the
            ' parsed param1 is passed as the single argument.
            If accessor.Has0Params Then
                With accessor.prev.result.Obj
                    .Paste()
                End With
                ' Hands back the same chart result that the verb was applied to, rather than any
                ' value from Paste.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                With accessor.prev.result.Obj
                    Dim Type = ScriptUtils.ParseAccessorParam(accessor.param1)
                    .Paste(Type)
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' With two or more parameters, neither branch runs, so the action neither sets result
            ' nor marks the accessor resolved; the returned value is whatever accessor.result
            ' already held.
            Return accessor.result
        End Function
    End Class

    Public Class action_floor_paste
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("floor", attributes, ExcelFloorType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFloorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Parameters are never inspected, so Paste is always called without arguments,
            ' whatever the script supplied.
            With accessor.prev.result.Obj
                .Paste()
            End With
            ' Whatever Paste does, the accessor resolves to the empty result.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_point_paste
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            With accessor.prev.result.Obj
                ' Unlike the floor and walls actions, the value that Paste returns is kept and
                ' wrapped as a generic object result.
                Dim Value = .Paste()
                accessor.result = ObjectType.Result(Value)
                accessor.resolved = True
            End With
            Return accessor.result
        End Function
    End Class

    Public Class action_series_paste
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            With accessor.prev.result.Obj
                ' Behaves the same way as the point action: any parameters are ignored, and the
                ' return value of Paste is wrapped with ObjectType.Result.
                Dim Value = .Paste()
                accessor.result = ObjectType.Result(Value)
                accessor.resolved = True
            End With
            Return accessor.result
        End Function
    End Class

    Public Class action_seriescollection_paste
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Supports zero to five parameters, and each branch passes the first n parsed
            ' parameters positionally. For example, three parameters give Paste(Rowcol,
            ' SeriesLabels, CategoryLabels), while Replace and NewSeries are left out.
            If accessor.Has0Params Then
                With accessor.prev.result.Obj
                    Dim Value = .Paste()
                    accessor.result = ObjectType.Result(Value)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has1Params Then
                With accessor.prev.result.Obj

                    ' Each script argument goes through ScriptUtils.ParseAccessorParam before it
                    ' reaches Paste.
                    Dim Rowcol = ScriptUtils.ParseAccessorParam(accessor.param1)

                    Dim Value = .Paste(Rowcol)

                    accessor.result = ObjectType.Result(Value)
                    accessor.resolved = True

                End With
            ElseIf accessor.Has2Params Then
                With accessor.prev.result.Obj
                    Dim Rowcol = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim SeriesLabels = ScriptUtils.ParseAccessorParam(accessor.param2)

                    Dim Value = .Paste(Rowcol, SeriesLabels)

                    accessor.result = ObjectType.Result(Value)
                    accessor.resolved = True

                End With
            ElseIf accessor.Has3Params Then
                With accessor.prev.result.Obj
                    Dim Rowcol = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim SeriesLabels = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim CategoryLabels = ScriptUtils.ParseAccessorParam(accessor.param3)

                    ' Because arguments are positional, a script cannot give CategoryLabels
                    ' without also giving Rowcol and SeriesLabels before it.
                    Dim Value = .Paste(Rowcol, SeriesLabels, CategoryLabels)

                    accessor.result = ObjectType.Result(Value)
                    accessor.resolved = True

                End With
            ElseIf accessor.Has4Params Then
                With accessor.prev.result.Obj
                    Dim Rowcol = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim SeriesLabels = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim CategoryLabels = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim Replace = ScriptUtils.ParseAccessorParam(accessor.param4)

                    Dim Value = .Paste(Rowcol, SeriesLabels, CategoryLabels, Replace)

                    accessor.result = ObjectType.Result(Value)
                    accessor.resolved = True

                End With
            ElseIf accessor.Has5Params Then
                With accessor.prev.result.Obj

                    Dim Rowcol = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim SeriesLabels = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim CategoryLabels = ScriptUtils.ParseAccessorParam(accessor.param3)
                    Dim Replace = ScriptUtils.ParseAccessorParam(accessor.param4)
                    Dim NewSeries = ScriptUtils.ParseAccessorParam(accessor.param5)

                    Dim Value = .Paste(Rowcol, SeriesLabels, CategoryLabels, Replace, NewSeries)

                    accessor.result = ObjectType.Result(Value)
                    accessor.resolved = True
                End With
            End If
            ' With more than five parameters, no branch matches, and accessor.result and
            ' accessor.resolved keep their earlier values.
            Return accessor.result
        End Function
    End Class

    Public Class action_walls_paste
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("walls", attributes, ExcelWallsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWallsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Like the floor action, it ignores parameters and resolves to the empty result after
            ' calling Paste.
            With accessor.prev.result.Obj
                .Paste()
            End With
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_paste
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Dispatches on a parameter count of zero, one or two; the parsed values are passed as
            ' Destination and then Link.
            If accessor.Has0Params Then
                With accessor.prev.result.Obj
                    .Paste()
                End With
                ' Each branch returns the worksheet result itself, so the value of Paste is
                ' discarded.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                With accessor.prev.result.Obj
                    Dim Destination = ScriptUtils.ParseAccessorParam(accessor.param1)

                    .Paste(Destination)
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                With accessor.prev.result.Obj
                    Dim Destination = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim Link = ScriptUtils.ParseAccessorParam(accessor.param2)

                    .Paste(Destination, Link)
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' With three or more parameters, the action neither sets result nor marks the accessor
            ' resolved, so this returns the existing accessor.result unchanged.
            Return accessor.result
        End Function
    End Class

End Class
