' Lets a script print an Excel object through PrintOutResolver, using two nested action classes.
' action_sheets_printout takes the object produced by the previous accessor in the chain and
' parses between zero and nine script parameters with ScriptUtils.ParseAccessorParam. It calls
' PrintOut on that object with exactly that many positional arguments, then hands the previous
' result on unchanged. action_window_printout passes the "window" name and two type ids to its
' base constructor, and accepts an accessor only when the previous step produced an Excel window.
' Both actions depend on the prior accessor having already stored a result before they run.
Imports System.ComponentModel.Composition
Imports UIAOffice.office.excel
Imports cyrevan.script.common
Imports UIACore.exception
Imports cyrevan.script.definition

Partial Public Class PrintOutResolver

          Inherits AbstractExcelResolver

          Partial Public Class action_sheets_printout
              Inherits ElementResolverAction

              ''' <summary>
              ''' Picks a branch from the parameter count the accessor reports, and only the first
              ''' matching HasNParams check runs. Every branch has the same shape: read the previous
              ''' object, parse the parameters in order, call PrintOut, then copy the previous
              ''' result forward. If no check matches, for example with ten parameters, nothing is
              ''' printed, resolved is not touched, and whatever accessor.result already held is
              ''' returned.
              ''' </summary>
              Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

                  ' Declared as Object, so PrintOut is bound late at run time. Any object from the
                  ' previous step that exposes a PrintOut accepting these positional arguments
                  ' will work; one that does not fails only when the call runs.
                  Dim sheets As Object
                  ' With no parameters, PrintOut is called bare, so every one of its optional
                  ' arguments keeps its own default.
                  If (accessor.Has0Params) Then

                      ' Reads the object held by the previous accessor's result, so accessor.prev
                      ' and its result must already be set when Execute runs.
                      sheets = accessor.prev.result.Obj

                      'execute immediately
                      sheets.PrintOut()

                      ' Printing is only a side effect here. Passing the same result forward lets
                      ' a later accessor in the chain keep working on the same object.
                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has1Params) Then

                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      ' Each script parameter is parsed on its own before it is passed, so
                      ' PrintOut receives the parsed value rather than the raw accessor text.
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      'execute immediately
                      sheets.PrintOut(from)

                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has2Params) Then

                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      Dim [to] As Object
                      ' The brackets are needed because To is a reserved word in Visual Basic.
                      [to] = ScriptUtils.ParseAccessorParam(accessor.param2)

                      'execute immediately
                      sheets.PrintOut(from, [to])

                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has3Params) Then

                      ' Arguments are positional, so a script giving 1, 2, 3 becomes PrintOut(1,
                      ' 2, 3): from = 1, to = 2, copies = 3. Any later arguments are left out, not
                      ' passed as Nothing.
                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      Dim [to] As Object
                      [to] = ScriptUtils.ParseAccessorParam(accessor.param2)

                      Dim copies As Object
                      copies = ScriptUtils.ParseAccessorParam(accessor.param3)

                      'execute immediately
                      sheets.PrintOut(from, [to], copies)

                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has4Params) Then

                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      Dim [to] As Object
                      [to] = ScriptUtils.ParseAccessorParam(accessor.param2)

                      Dim copies As Object
                      copies = ScriptUtils.ParseAccessorParam(accessor.param3)

                      Dim preview As Object
                      preview = ScriptUtils.ParseAccessorParam(accessor.param4)

                      'execute immediately
                      sheets.PrintOut(from, [to], copies, preview)

                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has5Params) Then

                      ' The fifth parameter fills the activePrinter position. A script that wants
                      ' to set only this one must still supply the four parameters before it.
                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      Dim [to] As Object
                      [to] = ScriptUtils.ParseAccessorParam(accessor.param2)

                      Dim copies As Object
                      copies = ScriptUtils.ParseAccessorParam(accessor.param3)

                      Dim preview As Object
                      preview = ScriptUtils.ParseAccessorParam(accessor.param4)

                      Dim activePrinter As Object
                      activePrinter = ScriptUtils.ParseAccessorParam(accessor.param5)

                      'execute immediately
                      sheets.PrintOut(from, [to], copies, preview, activePrinter)

                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has6Params) Then

                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      Dim [to] As Object
                      [to] = ScriptUtils.ParseAccessorParam(accessor.param2)

                      Dim copies As Object
                      copies = ScriptUtils.ParseAccessorParam(accessor.param3)

                      Dim preview As Object
                      preview = ScriptUtils.ParseAccessorParam(accessor.param4)

                      Dim activePrinter As Object
                      activePrinter = ScriptUtils.ParseAccessorParam(accessor.param5)

                      ' The sixth parameter lands in the printToFile position; all positions up to
                      ' it come from param1 through param5 in order.
                      Dim printToFile As Object
                      printToFile = ScriptUtils.ParseAccessorParam(accessor.param6)

                      'execute immediately
                      sheets.PrintOut(from, [to], copies, preview, activePrinter, printToFile)

                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has7Params) Then

                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      Dim [to] As Object
                      [to] = ScriptUtils.ParseAccessorParam(accessor.param2)

                      Dim copies As Object
                      copies = ScriptUtils.ParseAccessorParam(accessor.param3)

                      Dim preview As Object
                      preview = ScriptUtils.ParseAccessorParam(accessor.param4)

                      Dim activePrinter As Object
                      activePrinter = ScriptUtils.ParseAccessorParam(accessor.param5)

                      Dim printToFile As Object
                      printToFile = ScriptUtils.ParseAccessorParam(accessor.param6)

                      ' The seventh script parameter is passed seventh and the eighth is passed
                      ' eighth. Changing the order of these variables in the call changes which
                      ' PrintOut argument each script value reaches.
                      Dim prToFileName As Object
                      prToFileName = ScriptUtils.ParseAccessorParam(accessor.param7)

                      'execute immediately
                      sheets.PrintOut(from, [to], copies, preview, activePrinter, printToFile, prToFileName)

                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has8Params) Then

                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      Dim [to] As Object
                      [to] = ScriptUtils.ParseAccessorParam(accessor.param2)

                      Dim copies As Object
                      copies = ScriptUtils.ParseAccessorParam(accessor.param3)

                      Dim preview As Object
                      preview = ScriptUtils.ParseAccessorParam(accessor.param4)

                      Dim activePrinter As Object
                      activePrinter = ScriptUtils.ParseAccessorParam(accessor.param5)

                      Dim printToFile As Object
                      printToFile = ScriptUtils.ParseAccessorParam(accessor.param6)

                      Dim prToFileName As Object
                      prToFileName = ScriptUtils.ParseAccessorParam(accessor.param7)

                      Dim collate As Object
                      collate = ScriptUtils.ParseAccessorParam(accessor.param8)

                      'execute immediately
                      sheets.PrintOut(from, [to], copies, preview, activePrinter, printToFile, prToFileName, collate)

                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  ElseIf (accessor.Has9Params) Then

                      ' This is the widest form the action supports: nine parameters, mapped one
                      ' to one onto the nine PrintOut positions in the order the variables are
                      ' declared.
                      sheets = accessor.prev.result.Obj

                      Dim from As Object
                      from = ScriptUtils.ParseAccessorParam(accessor.param1)

                      Dim [to] As Object
                      [to] = ScriptUtils.ParseAccessorParam(accessor.param2)

                      Dim copies As Object
                      copies = ScriptUtils.ParseAccessorParam(accessor.param3)

                      Dim preview As Object
                      preview = ScriptUtils.ParseAccessorParam(accessor.param4)

                      Dim activePrinter As Object
                      activePrinter = ScriptUtils.ParseAccessorParam(accessor.param5)

                      Dim printToFile As Object
                      printToFile = ScriptUtils.ParseAccessorParam(accessor.param6)

                      Dim prToFileName As Object
                      prToFileName = ScriptUtils.ParseAccessorParam(accessor.param7)

                      Dim collate As Object
                      collate = ScriptUtils.ParseAccessorParam(accessor.param8)

                      Dim background As Object
                      background = ScriptUtils.ParseAccessorParam(accessor.param9)

                      'execute immediately
                      sheets.PrintOut(from, [to], copies, preview, activePrinter, printToFile, prToFileName, collate, background)

                      ' Like every other branch, it sets resolved to True only after PrintOut
                      ' returns. If PrintOut throws, the accessor stays unresolved and the
                      ' exception passes up to the caller.
                      accessor.result = accessor.prev.result
                      accessor.resolved = True
                  End If

                  ' Returns whatever accessor.result holds. After a matched branch this is the
                  ' previous accessor's result, not anything returned by PrintOut.
                  Return accessor.result

              End Function
          End Class

          Partial Public Class action_window_printout
              Inherits ElementResolverAction

              ''' <summary>
              ''' Passes the name "window", the attributes, ExcelWindowType.Id and ObjectType.Id to
              ''' the ElementResolverAction constructor.
              ''' </summary>
              Sub New(ByVal attributes As ResolverActionAttributes)
                  MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
              End Sub

              ''' <summary>
              ''' Decides from the previous accessor's result type alone; the parameters and the
              ''' scope are not examined.
              ''' </summary>
              Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
                  ' Returns True only when the previous result's type id equals
                  ' ExcelWindowType.Id, and False for any other id.
                  If (accessor.prev.result.TypeId = ExcelWindowType.Id) Then
                      Return True
                  End If
                  Return False
              End Function
          End Class

End Class
