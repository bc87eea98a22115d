' Adds new members to spreadsheet collections for the script engine, with one nested action per
' collection kind: sheets, smart tags, sort fields, styles, table styles and trendlines. The
' resolver first asks an action's CanHandle whether the previous element in the accessor chain
' produced that collection's type id. Execute then takes the collection object from
' accessor.prev.result, converts each script parameter with ScriptUtils.ParseAccessorParam, and
' calls Add on it through late binding. The new member is wrapped by the matching result type and
' stored in accessor.result, and accessor.resolved is set to True, so the next element in the
' chain can continue from it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.officeapp

Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles "add" on a sheets collection; the created object is wrapped with ObjectType rather
    ''' than a sheet-specific wrapper, unlike the other actions here.
    ''' </summary>
    Public Class action_sheets_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last type id pairs with the wrapper Execute uses for its result, here
            ' ObjectType, matching the ObjectType.Result calls below.
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching uses only the previous result's type id; the parameter count is not checked
            ' here, so a call with a count that Execute has no branch for still passes this test.
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            End If
            Return False
        End Function

        'add、add( before、after?, count)
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Branches on the parameter count from zero to four and forwards exactly that many
            ' arguments to Add, in order; for example, two script arguments become obj.Add(param1,
            ' param2), so their positions follow the Add signature in the comment above.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' obj is typed Object, so Add is bound at run time; a wrong argument count or type
                ' fails there, not at compile time.
                Dim obj2 As Object = obj.Add()
                accessor.result = ObjectType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj2 As Object = obj.Add(param1)
                accessor.result = ObjectType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj2 As Object = obj.Add(param1, param2)
                accessor.result = ObjectType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim obj2 As Object = obj.Add(param1, param2, param3)
                accessor.result = ObjectType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim obj2 As Object = obj.Add(param1, param2, param3, param4)
                accessor.result = ObjectType.Result(obj2)
                accessor.resolved = True
            End If
            ' With five or more parameters no branch runs, so resolved is left untouched and
            ' whatever accessor.result already held is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles "add" on a smart tags collection and wraps the new tag as ExcelSmartTagType.
    ''' </summary>
    Public Class action_smarttags_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttags", attributes, ExcelSmartTagsType.Id, ExcelSmartTagType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSmartTagsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Only param1 is read, whatever number of parameters the script supplied; there is no
            ' count check, so any further arguments are not passed to Add.
            Dim param As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj2 As Object = obj.Add(param)
            accessor.result = ExcelSmartTagType.Result(obj2)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles "add" on a sort fields collection and wraps the new field as ExcelSortFieldType.
    ''' </summary>
    Public Class action_sortfields_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sortfields", attributes, ExcelSortFieldsType.Id, ExcelSortFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSortFieldsType.Id Then
                Return True
            End If
            Return False
        End Function

        'Add(Key, [SortOn], [Order], [DataOption], [CustomOrder])
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branches cover one to five parameters, and there is no zero-parameter branch.
            ' With three arguments, for example a key, a sort-on value and an order, the call is
            ' obj.Add(param1, param2, param3), and the later positions are simply not passed.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj2 As Object = obj.Add(param1)
                accessor.result = ExcelSortFieldType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj2 As Object = obj.Add(param1, param2)
                accessor.result = ExcelSortFieldType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim obj2 As Object = obj.Add(param1, param2, param3)
                accessor.result = ExcelSortFieldType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim obj2 As Object = obj.Add(param1, param2, param3, param4)
                accessor.result = ExcelSortFieldType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim obj2 As Object = obj.Add(param1, param2, param3, param4, param5)
                accessor.result = ExcelSortFieldType.Result(obj2)
                accessor.resolved = True
            End If
            ' With zero or more than five parameters no branch matches, so resolved stays as it
            ' was and the prior accessor.result is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles "add" on a styles collection and wraps the new style as ExcelStyleType.
    ''' </summary>
    Public Class action_styles_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("styles", attributes, ExcelStylesType.Id, ExcelStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStylesType.Id Then
                Return True
            End If
            Return False
        End Function

        'Add(Name, [BasedOn])
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only one or two parameters are forwarded; one argument gives obj.Add(name) and two
            ' give obj.Add(name, basedOn), in that order.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj2 As Object = obj.Add(param1)
                accessor.result = ExcelStyleType.Result(obj2)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj2 As Object = obj.Add(param1, param2)
                accessor.result = ExcelStyleType.Result(obj2)
                accessor.resolved = True
            End If
            ' Zero or three-plus parameters reach here without any branch running, so resolved is
            ' not set by this call.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles "add" on a table styles collection and wraps the result as ExcelTableStyleType.
    ''' </summary>
    Public Class action_tablestyles_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyles", attributes, ExcelTableStylesType.Id, ExcelTableStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTableStylesType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Like the smart tags action, this passes only param1 to Add and does not check how many
        ''' parameters were given.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim param As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj2 As Object = obj.Add(param)
            accessor.result = ExcelTableStyleType.Result(obj2)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_trendlines_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the "trendlines" action with the trendlines collection type id and the
        ''' single-trendline type id as its pair.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendlines", attributes, ExcelTrendlinesType.Id, ExcelTrendlineType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only when the previous result is a trendlines collection, using the
        ''' same type-id test as the other actions here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTrendlinesType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class

End Class
