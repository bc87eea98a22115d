Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Resolves "creator" on an ExcelModuleViewType element. The classes below repeat this
    ''' pattern with one element type each. Only the name string and the input type Id differ,
    ''' so the notes here apply to all of them.
    ''' </summary>
    Public Class action_moduleview_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Each action is built from four values: a name string, the attributes passed through
        ''' unchanged, the input type Id and the result type Id. The name string is the input type
        ''' name in lower case without the Excel prefix and the Type suffix, so ExcelModuleViewType
        ''' gives "moduleview". Every action in this class follows that rule.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The third argument is the type Id that CanHandle tests. The fourth is the type
            ' Execute wraps its result in (ExcelXlCreatorType). Keep both in step with those
            ' two methods.
            MyBase.New("moduleview", attributes, ExcelModuleViewType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Decides from the previous result's TypeId alone. The resolver, scope and context
        ''' parameters exist only to match the overridden signature, and neither this method nor
        ''' Execute reads them.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' accessor.prev.result is used without a null check, so this action needs a
            ' preceding element that already holds a result. A chain that starts here throws
            ' NullReferenceException. The TypeId tested must stay equal to the input type Id
            ' given to MyBase.New, or the action is registered for one type but accepts
            ' another.
            If accessor.prev.result.TypeId = ExcelModuleViewType.Id Then
                ' True means Execute may take the previous result's Obj and ask it for Creator.
                Return True
            Else
                ' Any other TypeId returns False without throwing. That includes
                ' ExcelXlCreatorType.Id, so this action never accepts the kind of result it
                ' produces.
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute does not repeat the TypeId test. If it is called without CanHandle first
        ''' returning True, the only type guard is skipped. Its whole input is accessor.prev.result,
        ''' and its only effects are on accessor.result and accessor.resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is the object inside the previous result wrapper. Only the wrapper's TypeId was
            ' checked, never the run-time class of this object. If Obj is Nothing, the late-bound
            ' access below throws instead of giving a null result.
            Dim ____source As Object = accessor.prev.result.Obj
            ' This is a late-bound call. ____source is typed Object, so Creator is looked up
            ' at run time, which needs Option Strict Off. An object with no Creator member
            ' throws MissingMemberException here, not at compile time. The TypeId match in
            ' CanHandle is the only guard that the member exists.
            Dim ____return As Object = ____source.Creator

            ' The result is wrapped with ExcelXlCreatorType so its TypeId matches the result
            ' type declared in the constructor. A following element's CanHandle dispatches on
            ' accessor.prev.result.TypeId.
            accessor.result = ExcelXlCreatorType.Result(____return)
            ' resolved is set only after the result is stored. If the Creator lookup or
            ' ExcelXlCreatorType.Result throws, the accessor is not marked resolved.
            accessor.resolved = True
            ' Returns the same wrapped value stored on the accessor, so callers reading either
            ' the return value or accessor.result get one object.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelMultiThreadedCalculationType elements.
    ''' </summary>
    Public Class action_multithreadedcalculation_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Built the same way as the module view action. Only the name string and the input Id
        ''' change, and both must name the same element type.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("multithreadedcalculation", attributes, ExcelMultiThreadedCalculationType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Uses the same exact-equality test as the module view action, here against
        ''' ExcelMultiThreadedCalculationType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: a previous result with TypeId ExcelMultiThreadedCalculationType.Id
            ' makes this return True, while action_moduleview_creator returns False for the same
            ' accessor, because each action compares against a single Id.
            If accessor.prev.result.TypeId = ExcelMultiThreadedCalculationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The body is identical to the module view Execute, so the same failure cases apply, and
        ''' the result is still stored before resolved is set.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            ' Late-bound as in the other actions, so a missing Creator member fails only at
            ' run time.
            Dim ____return As Object = ____source.Creator

            ' The Creator value is passed to ExcelXlCreatorType.Result as it is, with no
            ' conversion and no null check in this method.
            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            ' The caller receives the wrapped result, not the raw Creator value held in
            ' ____return.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelNameType elements.
    ''' </summary>
    Public Class action_name_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Action for a single name element. The action below handles the names collection with its
        ''' own name string and input Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for ExcelNameType.Id, so an ExcelNamesType result is left to
        ''' action_names_creator.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            ' Creator is bound by name at run time, so any object with a readable Creator member
            ' passes here, whatever its class, once CanHandle has accepted its TypeId.
            Dim ____return As Object = ____source.Creator

            ' The wrapper's TypeId is ExcelXlCreatorType.Id, which matches the result Id passed to
            ' MyBase.New in this action's constructor.
            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelNamesType elements. It is a separate action because CanHandle
    ''' compares TypeId exactly, so ExcelNameType and ExcelNamesType never share a handler.
    ''' </summary>
    Public Class action_names_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Constructor for the collection form. "names" and ExcelNamesType.Id must stay paired, or
        ''' the registered input type and the type CanHandle accepts drift apart.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("names", attributes, ExcelNamesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: a result with TypeId ExcelNameType.Id gives False here and True in
            ' action_name_creator. With ExcelNamesType.Id it is the reverse.
            If accessor.prev.result.TypeId = ExcelNamesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            ' The collection object itself is asked for Creator, not any item inside it.
            Dim ____return As Object = ____source.Creator

            ' ExcelXlCreatorType.Result is given only the Creator value, not the input TypeId.
            ' Later steps that dispatch on TypeId therefore see ExcelXlCreatorType.Id whether the
            ' source was a name or a names element.
            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelODBCConnectionType elements.
    ''' </summary>
    Public Class action_odbcconnection_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' ODBC connection action. The name string "odbcconnection" follows the lower-case rule,
        ''' with the capital letters of ODBC flattened.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an exact ExcelODBCConnectionType.Id match counts. The ODBC error Ids handled by
            ' the next two actions are compared separately and are declined here.
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelODBCErrorType elements.
    ''' </summary>
    Public Class action_odbcerror_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' The name string "odbcerror" and ExcelODBCErrorType.Id describe one error object. The
        ''' plural form uses "odbcerrors" and ExcelODBCErrorsType.Id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcerror", attributes, ExcelODBCErrorType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: an ExcelODBCErrorType result is accepted here. An
            ' ExcelODBCConnectionType result is declined here and accepted by
            ' action_odbcconnection_creator.
            If accessor.prev.result.TypeId = ExcelODBCErrorType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            ' The error object itself supplies Creator. No other property of it is read.
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelODBCErrorsType elements, kept apart from the single-error action
    ''' by the exact TypeId check.
    ''' </summary>
    Public Class action_odbcerrors_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Input ExcelODBCErrorsType.Id, output ExcelXlCreatorType.Id. Swapping the two would make
        ''' the registered input type and the Id tested in CanHandle disagree.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcerrors", attributes, ExcelODBCErrorsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCErrorsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            ' As with the names collection, Creator is asked of the collection object, not of its
            ' items.
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelOLEDBConnectionType elements.
    ''' </summary>
    Public Class action_oledbconnection_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' OLE DB connection counterpart of the ODBC connection action. Only the name string and
        ''' the input Id differ between the two.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' ExcelOLEDBConnectionType.Id and ExcelODBCConnectionType.Id are tested in different
            ' actions, so a result tagged with one never reaches the other's action.
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelOLEDBErrorType elements.
    ''' </summary>
    Public Class action_oledberror_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Mirrors action_odbcerror_creator for the OLE DB error type, with the name string
        ''' "oledberror".
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledberror", attributes, ExcelOLEDBErrorType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBErrorType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelOLEDBErrorsType elements.
    ''' </summary>
    Public Class action_oledberrors_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Collection counterpart of action_oledberror_creator, told apart only by the Id compared
        ''' in CanHandle.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledberrors", attributes, ExcelOLEDBErrorsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBErrorsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelOLEFormatType elements.
    ''' </summary>
    Public Class action_oleformat_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Input ExcelOLEFormatType.Id. The OLE object and OLE objects actions below test other
        ''' Ids, so an OLE format result reaches only this action.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleformat", attributes, ExcelOLEFormatType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute reads nothing from resolver, scope or context. Given the same accessor, it
        ''' yields an ExcelXlCreatorType wrapper whatever the surrounding scope.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelOLEObjectType elements.
    ''' </summary>
    Public Class action_oleobject_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Action for a single OLE object. action_oleobjects_creator handles the collection.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: TypeId ExcelOLEObjectType.Id returns True here. ExcelOLEObjectsType.Id
            ' and ExcelOLEFormatType.Id both return False.
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelOLEObjectsType elements.
    ''' </summary>
    Public Class action_oleobjects_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Collection form of the OLE object action. The name string "oleobjects" and the input
        ''' ExcelOLEObjectsType.Id are kept in step with the Id tested in CanHandle.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelOutlineType elements.
    ''' </summary>
    Public Class action_outline_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("outline", attributes, ExcelOutlineType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOutlineType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            ' The right-hand side runs first. If ExcelXlCreatorType.Result throws, accessor.result
            ' keeps its earlier value, because the assignment never completes.
            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelPageSetupType elements.
    ''' </summary>
    Public Class action_pagesetup_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            ' An exception from the Creator read propagates out of Execute unhandled, since no
            ' action in this class wraps the read in a Try block.
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelPaneType elements.
    ''' </summary>
    Public Class action_pane_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Action for a single pane. action_panes_creator takes the collection.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: a pane result gives True here and False in action_panes_creator. The
            ' reverse holds for a panes result.
            If accessor.prev.result.TypeId = ExcelPaneType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute keeps no state of its own and the class declares no fields, so everything it
        ''' changes lives on the accessor passed in.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelPanesType elements.
    ''' </summary>
    Public Class action_panes_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Collection form of the pane action. "panes" and ExcelPanesType.Id are the only values
        ''' that differ from action_pane_creator.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("panes", attributes, ExcelPanesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPanesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelParameterType elements.
    ''' </summary>
    Public Class action_parameter_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("parameter", attributes, ExcelParameterType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test is exact equality, so ExcelParametersType.Id is declined here even though
            ' the two type names share a stem.
            If accessor.prev.result.TypeId = ExcelParameterType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            ' Creator is read once per Execute call and nothing caches it, so a second call
            ' queries the object again.
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelParametersType elements.
    ''' </summary>
    Public Class action_parameters_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Parameters collection. Only the name string and the input Id differ from
        ''' action_parameter_creator.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("parameters", attributes, ExcelParametersType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelParametersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelPhoneticType elements.
    ''' </summary>
    Public Class action_phonetic_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("phonetic", attributes, ExcelPhoneticType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Worked case: a phonetic result returns True here, and a phonetics result is declined
            ' and left to action_phonetics_creator.
            If accessor.prev.result.TypeId = ExcelPhoneticType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            ' accessor.result is overwritten, not merged, so whatever the accessor held before
            ' this step is replaced by the creator wrapper.
            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ExcelPhoneticsType elements.
    ''' </summary>
    Public Class action_phonetics_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the collection Id, and the Creator read in Execute is then made on the
        ''' collection object.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ____source As Object = accessor.prev.result.Obj
            Dim ____return As Object = ____source.Creator

            accessor.result = ExcelXlCreatorType.Result(____return)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_pictureformat_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Unlike every other action in this class, the declared result type here is
        ''' IntegerType.Id, not ExcelXlCreatorType.Id. Anything dispatching on this action's
        ''' result type sees an integer type.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The input ExcelPictureFormatType.Id follows the sibling rule, and only the result Id
            ' departs from the pattern. A sibling's Execute copied here unchanged would produce a
            ' result whose TypeId, ExcelXlCreatorType.Id, disagrees with the IntegerType.Id
            ' declared here.
            MyBase.New("pictureformat", attributes, ExcelPictureFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This check has the same precondition as the other actions: accessor.prev must
            ' hold a result, and only an exact ExcelPictureFormatType match is accepted.
            If accessor.prev.result.TypeId = ExcelPictureFormatType.Id Then
                ' True depends only on the input Id. The differing result Id plays no part in the
                ' check.
                Return True
            Else
                ' Any other TypeId is declined, including IntegerType.Id, the type this action
                ' declares as its result.
                Return False
            End If
        End Function

    End Class

End Class
