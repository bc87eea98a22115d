' Handles a script "printout" call on an Excel workbook or worksheet by passing it to the target
' object's PrintOut method. The workbook action's Execute counts the accessor's parameters (zero
' to nine), converts each one with ScriptUtils.ParseAccessorParam and passes them by position. It
' then hands back the previous accessor's result unchanged and marks the accessor resolved, so the
' next step of the chain works on the same object. The worksheet action passes its key and type
' ids to the base class, and its CanHandle accepts a call only when the previous result carries
' the Excel worksheet type id. Both actions are nested, partial classes inside PrintOutResolver.
Imports cyrevan.script.common

Partial Public Class PrintOutResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_workbook_printout
        Inherits ElementResolverAction


        ''' <summary>
        ''' Picks one branch by parameter count. The branches differ only in how many arguments they
        ''' forward, so supporting another argument means adding another branch. It needs
        ''' accessor.prev.result and its Obj to be non-null. If the count matches none of Has0Params
        ''' through Has9Params, no call is made, resolved stays as it was, and whatever
        ''' accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With no parameters, PrintOut is called without arguments, so the target object falls
            ' back on its own defaults for every option.
            If accessor.Has0Params Then
                accessor.prev.result.Obj.PrintOut()
                ' The step's value is the previous result, not PrintOut's return value, so a
                ' following accessor still works on the same object.
                accessor.result = accessor.prev.result
                ' Setting resolved tells the caller that this accessor has been handled and its
                ' result can be used.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim Copies As Object
                ' Each raw script parameter goes through ParseAccessorParam before being passed
                ' on. The same conversion is applied to every parameter, one at a time in order.
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                accessor.prev.result.Obj.PrintOut(Copies)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim Copies As Object, Preview As Object
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                Preview = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Arguments are passed by position only: param1 fills the first slot, param2 the
                ' second, and so on. For example, with two parameters only the first two slots get
                ' values, and the remaining slots are left to the callee's defaults.
                accessor.prev.result.Obj.PrintOut(Copies, Preview)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim Copies As Object, Preview As Object, ActivePrinter As Object
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                Preview = ScriptUtils.ParseAccessorParam(accessor.param2)
                ActivePrinter = ScriptUtils.ParseAccessorParam(accessor.param3)
                accessor.prev.result.Obj.PrintOut(Copies, Preview, ActivePrinter)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim Copies As Object, Preview As Object, ActivePrinter As Object, PrintToFile As Object
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                Preview = ScriptUtils.ParseAccessorParam(accessor.param2)
                ActivePrinter = ScriptUtils.ParseAccessorParam(accessor.param3)
                PrintToFile = ScriptUtils.ParseAccessorParam(accessor.param4)
                accessor.prev.result.Obj.PrintOut(Copies, Preview, ActivePrinter, PrintToFile)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim Copies As Object, Preview As Object, ActivePrinter As Object, PrintToFile As Object, Collate As Object
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                Preview = ScriptUtils.ParseAccessorParam(accessor.param2)
                ActivePrinter = ScriptUtils.ParseAccessorParam(accessor.param3)
                PrintToFile = ScriptUtils.ParseAccessorParam(accessor.param4)
                Collate = ScriptUtils.ParseAccessorParam(accessor.param5)
                accessor.prev.result.Obj.PrintOut(Copies, Preview, ActivePrinter, PrintToFile, Collate)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim Copies As Object, Preview As Object, ActivePrinter As Object, PrintToFile As Object, Collate As Object, Background As Object
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                Preview = ScriptUtils.ParseAccessorParam(accessor.param2)
                ActivePrinter = ScriptUtils.ParseAccessorParam(accessor.param3)
                PrintToFile = ScriptUtils.ParseAccessorParam(accessor.param4)
                Collate = ScriptUtils.ParseAccessorParam(accessor.param5)
                Background = ScriptUtils.ParseAccessorParam(accessor.param6)
                accessor.prev.result.Obj.PrintOut(Copies, Preview, ActivePrinter, PrintToFile, Collate, Background)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim Copies As Object, Preview As Object, ActivePrinter As Object, PrintToFile As Object, Collate As Object, Background As Object, PrToFileName As Object
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                Preview = ScriptUtils.ParseAccessorParam(accessor.param2)
                ActivePrinter = ScriptUtils.ParseAccessorParam(accessor.param3)
                PrintToFile = ScriptUtils.ParseAccessorParam(accessor.param4)
                Collate = ScriptUtils.ParseAccessorParam(accessor.param5)
                Background = ScriptUtils.ParseAccessorParam(accessor.param6)
                PrToFileName = ScriptUtils.ParseAccessorParam(accessor.param7)
                accessor.prev.result.Obj.PrintOut(Copies, Preview, ActivePrinter, PrintToFile, Collate, Background, PrToFileName)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim Copies As Object, Preview As Object, ActivePrinter As Object, PrintToFile As Object, Collate As Object, Background As Object, PrToFileName As Object, IgnorePrintAreas As Object
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                Preview = ScriptUtils.ParseAccessorParam(accessor.param2)
                ActivePrinter = ScriptUtils.ParseAccessorParam(accessor.param3)
                PrintToFile = ScriptUtils.ParseAccessorParam(accessor.param4)
                Collate = ScriptUtils.ParseAccessorParam(accessor.param5)
                Background = ScriptUtils.ParseAccessorParam(accessor.param6)
                PrToFileName = ScriptUtils.ParseAccessorParam(accessor.param7)
                IgnorePrintAreas = ScriptUtils.ParseAccessorParam(accessor.param8)
                accessor.prev.result.Obj.PrintOut(Copies, Preview, ActivePrinter, PrintToFile, Collate, Background, PrToFileName, IgnorePrintAreas)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim Copies As Object, Preview As Object, ActivePrinter As Object, PrintToFile As Object, Collate As Object, Background As Object, PrToFileName As Object, IgnorePrintAreas As Object, Multithread As Object
                Copies = ScriptUtils.ParseAccessorParam(accessor.param1)
                Preview = ScriptUtils.ParseAccessorParam(accessor.param2)
                ActivePrinter = ScriptUtils.ParseAccessorParam(accessor.param3)
                PrintToFile = ScriptUtils.ParseAccessorParam(accessor.param4)
                Collate = ScriptUtils.ParseAccessorParam(accessor.param5)
                Background = ScriptUtils.ParseAccessorParam(accessor.param6)
                PrToFileName = ScriptUtils.ParseAccessorParam(accessor.param7)
                IgnorePrintAreas = ScriptUtils.ParseAccessorParam(accessor.param8)
                Multithread = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' This is the largest arity handled. It follows the same pattern as the other
                ' branches: convert all nine parameters, call PrintOut, then pass the previous
                ' result through.
                accessor.prev.result.Obj.PrintOut(Copies, Preview, ActivePrinter, PrintToFile, Collate, Background, PrToFileName, IgnorePrintAreas, Multithread)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' After a successful branch this is the same object as accessor.prev.result.
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_worksheet_printout
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the "worksheet" key, the caller's attributes, ExcelWorksheetType.Id and
        ''' EmptyType.Id to the base constructor, in that order.
        ''' </summary>
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Decides only by the type id of the previous result, so the action applies only after a
        ''' step that produced a worksheet. Any other type id returns False. accessor.prev.result
        ''' must be non-null for the check to run.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

End Class
