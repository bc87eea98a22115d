' Defines script actions that turn an "add" call in an accessor chain into an Add call on the
' collection object produced by the previous step. Each Execute reads that earlier result,
' converts each raw parameter with ParseAccessorParam, and calls Add late-bound with exactly as
' many arguments as the accessor carries. It then wraps the returned object in a result and marks
' the accessor resolved. Execute relies on accessor.prev already holding a result, and CanHandle,
' where present, checks that result's type id first. A parameter count matched by no branch leaves
' the accessor unchanged.
Imports cyrevan.script.common

Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_hyperlinks_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' Accepts only 2 to 5 parameters; with 0, 1 or more than 5, nothing is called, resolved
        ''' keeps its old value and the existing accessor.result is returned. The return value is
        ''' wrapped with ObjectType rather than a collection-specific type, so later steps see it as
        ''' a general object.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has2Params Then
                ' prev is typed As Object, so the Add call below is bound at run time and fails
                ' there, not at compile time, if the object has no matching Add.
                Dim prev As Object = accessor.prev.result.Obj
                ' Parameters are converted in order, param1 before param2, so their positions in
                ' the script map directly onto Add's argument positions.
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                ' Which Add overload runs is decided at run time from the number and types of the
                ' parsed arguments.
                Dim result As Object = prev.Add(p1, p2)
                accessor.result = ObjectType.Result(result)
                ' Setting resolved only after result is stored means a failing Add call leaves the
                ' accessor unresolved.
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim result As Object = prev.Add(p1, p2, p3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)
                Dim result As Object = prev.Add(p1, p2, p3, p4)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ParseAccessorParam(accessor.param5)
                Dim result As Object = prev.Add(p1, p2, p3, p4, p5)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            ' For a matched count this is the newly wrapped result; otherwise it is whatever the
            ' accessor already held.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles "add" on list-column collections and always yields a list-column result.
    ''' </summary>
    Public Class action_listcolumns_add
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The base receives the action name, the previous-result type this action expects, and
            ' the type it produces; the produced id matches the ExcelListColumnType wrapper used
            ' in Execute.
            MyBase.New("listcolumns", attributes, ExcelListColumnsType.Id, ExcelListColumnType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged ExcelListColumnsType qualifies; every other type id
            ' returns False, so this action never sees other collections.
            If accessor.prev.result.TypeId = ExcelListColumnsType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Supports 0 or 1 parameters; any other count falls through without calling Add.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim prev As Object = accessor.prev.result.Obj
                ' With no parameters the collection's own default Add is used.
                Dim result As Object = prev.Add()
                accessor.result = ExcelListColumnType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim result As Object = prev.Add(p1)
                accessor.result = ExcelListColumnType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles "add" on list-object collections, mapping the previous ExcelListObjectsType result
    ''' to an ExcelListObjectType result.
    ''' </summary>
    Public Class action_listobjects_add
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The input and output type ids here must match the check in CanHandle and the wrapper
            ' in Execute, or the chain would receive a result type it does not expect.
            MyBase.New("listobjects", attributes, ExcelListObjectsType.Id, ExcelListObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any previous result not tagged ExcelListObjectsType is rejected here.
            If accessor.prev.result.TypeId = ExcelListObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Covers 0 through 6 parameters, the widest range in this file; a call with 7 or more
        ''' returns the old accessor.result unresolved. Example: a script call with three parameters
        ''' takes the Has3Params branch, runs prev.Add(p1, p2, p3) and stores the object as an
        ''' ExcelListObjectType result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim prev As Object = accessor.prev.result.Obj
                ' No-argument form relies on Add's own defaults.
                Dim result As Object = prev.Add()
                accessor.result = ExcelListObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim result As Object = prev.Add(p1)
                accessor.result = ExcelListObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim result As Object = prev.Add(p1, p2)
                accessor.result = ExcelListObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim result As Object = prev.Add(p1, p2, p3)
                accessor.result = ExcelListObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)
                Dim result As Object = prev.Add(p1, p2, p3, p4)
                accessor.result = ExcelListObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ParseAccessorParam(accessor.param5)
                Dim result As Object = prev.Add(p1, p2, p3, p4, p5)
                accessor.result = ExcelListObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ParseAccessorParam(accessor.param5)
                Dim p6 As Object = ParseAccessorParam(accessor.param6)
                ' All six parsed values are passed positionally; a parameter the script leaves out
                ' cannot be skipped, only shortened from the end.
                Dim result As Object = prev.Add(p1, p2, p3, p4, p5, p6)
                accessor.result = ExcelListObjectType.Result(result)
                accessor.resolved = True
            End If
            ' Unmatched counts return the unchanged previous accessor.result.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles "add" on list-row collections, producing an ExcelListRowType result.
    ''' </summary>
    Public Class action_listrows_add
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listrows", attributes, ExcelListRowsType.Id, ExcelListRowType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an ExcelListRowsType previous result is accepted; other types return False.
            If accessor.prev.result.TypeId = ExcelListRowsType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Supports 0 to 2 parameters; anything else leaves the accessor untouched.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim result As Object = prev.Add()
                accessor.result = ExcelListRowType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim result As Object = prev.Add(p1)
                accessor.result = ExcelListRowType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim prev As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                ' Two parsed values go to Add in script order.
                Dim result As Object = prev.Add(p1, p2)
                accessor.result = ExcelListRowType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Partial Public Class action_names_add
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers under "names", expecting an ExcelNamesType previous result and declaring
        ''' ExcelNameType as its output type.
        ''' </summary>
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("names", attributes, ExcelNamesType.Id, ExcelNameType.Id)
        End Sub

    End Class
End Class
